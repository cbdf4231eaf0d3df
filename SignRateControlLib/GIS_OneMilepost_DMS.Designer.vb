<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GIS_OneMilepost_DMS
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSpatialID = New System.Windows.Forms.TextBox()
        Me.txtLatDegrees = New System.Windows.Forms.TextBox()
        Me.txtLatMinutes = New System.Windows.Forms.TextBox()
        Me.txtLatSeconds = New System.Windows.Forms.TextBox()
        Me.txtLongDegrees = New System.Windows.Forms.TextBox()
        Me.txtLongMinutes = New System.Windows.Forms.TextBox()
        Me.txtLongSeconds = New System.Windows.Forms.TextBox()
        Me.txtZ = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSpatialID)
        Me.GroupBox1.Controls.Add(Me.txtLatDegrees)
        Me.GroupBox1.Controls.Add(Me.txtLatMinutes)
        Me.GroupBox1.Controls.Add(Me.txtLatSeconds)
        Me.GroupBox1.Controls.Add(Me.txtLongDegrees)
        Me.GroupBox1.Controls.Add(Me.txtLongMinutes)
        Me.GroupBox1.Controls.Add(Me.txtLongSeconds)
        Me.GroupBox1.Controls.Add(Me.txtZ)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 127)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Spatial data for milepost (Degrees Minutes Seconds)"
        '
        'txtSpatialID
        '
        Me.txtSpatialID.Location = New System.Drawing.Point(73, 19)
        Me.txtSpatialID.Name = "txtSpatialID"
        Me.txtSpatialID.Size = New System.Drawing.Size(215, 20)
        Me.txtSpatialID.TabIndex = 0
        '
        'txtLatDegrees
        '
        Me.txtLatDegrees.Location = New System.Drawing.Point(73, 45)
        Me.txtLatDegrees.Name = "txtLatDegrees"
        Me.txtLatDegrees.Size = New System.Drawing.Size(50, 20)
        Me.txtLatDegrees.TabIndex = 1
        '
        'txtLatMinutes
        '
        Me.txtLatMinutes.Location = New System.Drawing.Point(138, 45)
        Me.txtLatMinutes.Name = "txtLatMinutes"
        Me.txtLatMinutes.Size = New System.Drawing.Size(40, 20)
        Me.txtLatMinutes.TabIndex = 2
        '
        'txtLatSeconds
        '
        Me.txtLatSeconds.Location = New System.Drawing.Point(193, 45)
        Me.txtLatSeconds.Name = "txtLatSeconds"
        Me.txtLatSeconds.Size = New System.Drawing.Size(80, 20)
        Me.txtLatSeconds.TabIndex = 3
        '
        'txtLongDegrees
        '
        Me.txtLongDegrees.Location = New System.Drawing.Point(73, 71)
        Me.txtLongDegrees.Name = "txtLongDegrees"
        Me.txtLongDegrees.Size = New System.Drawing.Size(50, 20)
        Me.txtLongDegrees.TabIndex = 4
        '
        'txtLongMinutes
        '
        Me.txtLongMinutes.Location = New System.Drawing.Point(138, 71)
        Me.txtLongMinutes.Name = "txtLongMinutes"
        Me.txtLongMinutes.Size = New System.Drawing.Size(40, 20)
        Me.txtLongMinutes.TabIndex = 5
        '
        'txtLongSeconds
        '
        Me.txtLongSeconds.Location = New System.Drawing.Point(193, 71)
        Me.txtLongSeconds.Name = "txtLongSeconds"
        Me.txtLongSeconds.Size = New System.Drawing.Size(80, 20)
        Me.txtLongSeconds.TabIndex = 6
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(73, 97)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(215, 20)
        Me.txtZ.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Spatial ID:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Latitude:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Longitude:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Z:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(123, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "°"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(178, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "'"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(273, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 14
        Me.Label7.Text = """"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(123, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "°"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(178, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "'"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(273, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 17
        Me.Label10.Text = """"
        '
        'GIS_OneMilepost_DMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "GIS_OneMilepost_DMS"
        Me.Size = New System.Drawing.Size(295, 127)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSpatialID As System.Windows.Forms.TextBox
    Friend WithEvents txtLatDegrees As System.Windows.Forms.TextBox
    Friend WithEvents txtLatMinutes As System.Windows.Forms.TextBox
    Friend WithEvents txtLatSeconds As System.Windows.Forms.TextBox
    Friend WithEvents txtLongDegrees As System.Windows.Forms.TextBox
    Friend WithEvents txtLongMinutes As System.Windows.Forms.TextBox
    Friend WithEvents txtLongSeconds As System.Windows.Forms.TextBox
    Friend WithEvents txtZ As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
