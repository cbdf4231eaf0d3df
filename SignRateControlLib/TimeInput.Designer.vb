Partial Class TimeInput
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtHour As System.Windows.Forms.TextBox
    Friend WithEvents txtMin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AM_PM As SignRateControlLib.AM_PM

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtHour = New System.Windows.Forms.TextBox
        Me.txtMin = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.AM_PM = New SignRateControlLib.AM_PM
        CType(Me.AM_PM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtHour
        '
        Me.txtHour.AutoSize = False
        Me.txtHour.Location = New System.Drawing.Point(0, 0)
        Me.txtHour.Name = "txtHour"
        Me.txtHour.Size = New System.Drawing.Size(24, 20)
        Me.txtHour.TabIndex = 0
        Me.txtHour.Text = ""
        Me.txtHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        '
        'txtMin
        '
        Me.txtMin.AutoSize = False
        Me.txtMin.Location = New System.Drawing.Point(32, 0)
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(24, 20)
        Me.txtMin.TabIndex = 1
        Me.txtMin.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = ":"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AM_PM
        '
        Me.AM_PM.Location = New System.Drawing.Point(56, 0)
        Me.AM_PM.Name = "AM_PM"
        Me.AM_PM.Size = New System.Drawing.Size(48, 20)
        Me.AM_PM.TabIndex = 2
        Me.AM_PM.TOD = SignRateControlLib.AM_PM.TimeOfDay.AM
        '
        'TimeInput
        '
        Me.Controls.Add(Me.AM_PM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMin)
        Me.Controls.Add(Me.txtHour)
        Me.Name = "TimeInput"
        Me.Size = New System.Drawing.Size(104, 24)
        CType(Me.AM_PM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
