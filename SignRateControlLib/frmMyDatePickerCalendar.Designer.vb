Partial Public Class frmMyDatePickerCalendar
    Inherits System.Windows.Forms.Form
    Friend WithEvents mcDate As System.Windows.Forms.MonthCalendar

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mcDate = New System.Windows.Forms.MonthCalendar
        Me.SuspendLayout()
        '
        'mcDate
        '
        Me.mcDate.Location = New System.Drawing.Point(0, 0)
        Me.mcDate.Name = "mcDate"
        Me.mcDate.TabIndex = 0
        '
        'frmMyDatePickerCalendar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(184, 156)
        Me.Controls.Add(Me.mcDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMyDatePickerCalendar"
        Me.ShowInTaskbar = False
        Me.Text = "frmMyDatePickerCalendar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoSize = True
        Me.ResumeLayout(False)

    End Sub
End Class
