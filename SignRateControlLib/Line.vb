Public Class Line

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region " Line Painting Code "

	' drawing 2 lines, 1 gray, 1 white underneath
	Private Sub Line_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		' Gray line at mid-height with a white line one pixel below it; integer division keeps
		' both on whole pixels.
		e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Gray), 0, Me.ClientSize.Height \ 2, Me.ClientSize.Width, Me.ClientSize.Height \ 2)
		e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.White), 0, Me.ClientSize.Height \ 2 + 1, Me.ClientSize.Width, Me.ClientSize.Height \ 2 + 1)
	End Sub

	' for resizing
	Private Sub Line_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' The midpoint moves with the height, so the whole control is repainted.
		Me.Invalidate()
	End Sub

#End Region

End Class
