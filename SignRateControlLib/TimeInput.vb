''' <summary>
''' Shows a time as an hour box, a minute box and an AM/PM control that starts at AM. Setting Time
''' stores the Date and fills the boxes: hours above 12 are reduced by 12, minutes below 10 get a
''' leading zero, and an hour of 12 or later selects PM, so 14:05 shows as 2, 05 and PM. Entering
''' either box selects its text. In the AM/PM control, A and P set the period and mark the key
''' handled, while other keys pass on. Time returns the stored Date, not the text in the boxes.
''' </summary>
Public Class TimeInput

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.AM
    End Sub

    Private _time As Date

    Public Property Time() As Date
        Get
            Return _time
        End Get
        Set(ByVal Value As Date)
            _time = Value
            Me.txtHour.Text = IIf(_time.Hour > 12, _
                                  _time.Hour - 12, _
                                  _time.Hour).ToString
            Me.txtMin.Text = IIf(_time.Minute < 10, _
                                 "0" & _time.Minute.ToString, _
                                 _time.Minute).ToString
            If _time.TimeOfDay.Hours >= 12 Then
                Me.AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.PM
            Else
                Me.AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.AM
            End If
        End Set
    End Property

    Private Sub TextBoxEnter(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles txtHour.Enter, _
                                                                  txtMin.Enter
        Dim txtBox As TextBox = CType(sender, TextBox)
        txtBox.SelectAll()
    End Sub

    Private Sub AM_PM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AM_PM.KeyDown
        Select Case e.KeyCode
            Case Keys.A
                Me.AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.AM
                e.Handled = True
            Case Keys.P
                Me.AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.PM
                e.Handled = True
            Case Else
                e.Handled = False
        End Select
    End Sub
End Class
