''' <summary>
''' Takes the picture of the active window for printing.
''' </summary>
Public Class ScreenCapture

    ''' <summary>
    ''' The active form as the screen shows it; the screen copy throws an ExternalException
    ''' (Win32Exception) where the screen cannot be read.
    ''' </summary>
    Public Function GrabActiveWindow() As Bitmap
        Dim window As Form = Form.ActiveForm
        Dim bounds As Rectangle = If(window Is Nothing, Screen.PrimaryScreen.Bounds, window.Bounds)
        Dim picture As New Bitmap(bounds.Width, bounds.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            g.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size)
        End Using
        Return picture
    End Function
End Class
