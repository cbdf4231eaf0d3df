<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMPCalc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtMilepost As System.Windows.Forms.TextBox
    Friend WithEvents txtDistance As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents radFt As System.Windows.Forms.RadioButton
    Friend WithEvents radMile As System.Windows.Forms.RadioButton
    Friend WithEvents btnN As System.Windows.Forms.Button
    Friend WithEvents btnS As System.Windows.Forms.Button
    Friend WithEvents btnW As System.Windows.Forms.Button
    Friend WithEvents btnE As System.Windows.Forms.Button
    Friend WithEvents btnSE As System.Windows.Forms.Button
    Friend WithEvents btnSW As System.Windows.Forms.Button
    Friend WithEvents btnNW As System.Windows.Forms.Button
    Friend WithEvents btnNE As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblRdName As System.Windows.Forms.Label
    Friend WithEvents lblRdNum As System.Windows.Forms.Label
    Friend WithEvents cboAhead As System.Windows.Forms.ComboBox
    Friend WithEvents cboBack As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMPCalc))
        Me.txtMilepost = New System.Windows.Forms.TextBox()
        Me.txtDistance = New System.Windows.Forms.TextBox()
        Me.btnN = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radFt = New System.Windows.Forms.RadioButton()
        Me.radMile = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.btnS = New System.Windows.Forms.Button()
        Me.btnW = New System.Windows.Forms.Button()
        Me.btnE = New System.Windows.Forms.Button()
        Me.btnSE = New System.Windows.Forms.Button()
        Me.btnSW = New System.Windows.Forms.Button()
        Me.btnNW = New System.Windows.Forms.Button()
        Me.btnNE = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblRdName = New System.Windows.Forms.Label()
        Me.lblRdNum = New System.Windows.Forms.Label()
        Me.cboAhead = New System.Windows.Forms.ComboBox()
        Me.cboBack = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMilepost
        '
        Me.txtMilepost.Location = New System.Drawing.Point(8, 40)
        Me.txtMilepost.Name = "txtMilepost"
        Me.txtMilepost.TabIndex = 0
        Me.txtMilepost.Text = ""
        '
        'txtDistance
        '
        Me.txtDistance.Location = New System.Drawing.Point(8, 288)
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.TabIndex = 1
        Me.txtDistance.Text = ""
        '
        'btnN
        '
        Me.btnN.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnN.Location = New System.Drawing.Point(48, 152)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(40, 32)
        Me.btnN.TabIndex = 2
        Me.btnN.Text = "N"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radFt)
        Me.GroupBox1.Controls.Add(Me.radMile)
        Me.GroupBox1.Location = New System.Drawing.Point(128, 264)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 48)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Offset In:"
        '
        'radFt
        '
        Me.radFt.Location = New System.Drawing.Point(8, 16)
        Me.radFt.Name = "radFt"
        Me.radFt.Size = New System.Drawing.Size(56, 24)
        Me.radFt.TabIndex = 1
        Me.radFt.Text = "Feet"
        '
        'radMile
        '
        Me.radMile.Location = New System.Drawing.Point(72, 16)
        Me.radMile.Name = "radMile"
        Me.radMile.Size = New System.Drawing.Size(56, 24)
        Me.radMile.TabIndex = 0
        Me.radMile.Text = "Miles"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Reference Milepost:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Road Direction:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 23)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Offset:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 320)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Calculate"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 352)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Resulting Milepost:"
        '
        'txtResult
        '
        Me.txtResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResult.Location = New System.Drawing.Point(8, 376)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.TabIndex = 10
        Me.txtResult.Text = ""
        '
        'btnS
        '
        Me.btnS.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS.Location = New System.Drawing.Point(48, 216)
        Me.btnS.Name = "btnS"
        Me.btnS.Size = New System.Drawing.Size(40, 32)
        Me.btnS.TabIndex = 11
        Me.btnS.Text = "S"
        '
        'btnW
        '
        Me.btnW.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnW.Location = New System.Drawing.Point(8, 184)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(40, 32)
        Me.btnW.TabIndex = 12
        Me.btnW.Text = "W"
        '
        'btnE
        '
        Me.btnE.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE.Location = New System.Drawing.Point(88, 184)
        Me.btnE.Name = "btnE"
        Me.btnE.Size = New System.Drawing.Size(40, 32)
        Me.btnE.TabIndex = 13
        Me.btnE.Text = "E"
        '
        'btnSE
        '
        Me.btnSE.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSE.Location = New System.Drawing.Point(88, 216)
        Me.btnSE.Name = "btnSE"
        Me.btnSE.Size = New System.Drawing.Size(40, 32)
        Me.btnSE.TabIndex = 14
        Me.btnSE.Text = "SE"
        '
        'btnSW
        '
        Me.btnSW.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSW.Location = New System.Drawing.Point(8, 216)
        Me.btnSW.Name = "btnSW"
        Me.btnSW.Size = New System.Drawing.Size(40, 32)
        Me.btnSW.TabIndex = 15
        Me.btnSW.Text = "SW"
        '
        'btnNW
        '
        Me.btnNW.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnNW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNW.Location = New System.Drawing.Point(8, 152)
        Me.btnNW.Name = "btnNW"
        Me.btnNW.Size = New System.Drawing.Size(40, 32)
        Me.btnNW.TabIndex = 16
        Me.btnNW.Text = "NW"
        '
        'btnNE
        '
        Me.btnNE.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnNE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNE.Location = New System.Drawing.Point(88, 152)
        Me.btnNE.Name = "btnNE"
        Me.btnNE.Size = New System.Drawing.Size(40, 32)
        Me.btnNE.TabIndex = 17
        Me.btnNE.Text = "NE"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Ahead:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Back:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(48, 184)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 23)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Resulting Milepost Direction:"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(208, 376)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 24
        Me.btnClose.Text = "Close"
        '
        'lblRdName
        '
        Me.lblRdName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRdName.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblRdName.Location = New System.Drawing.Point(64, 0)
        Me.lblRdName.Name = "lblRdName"
        Me.lblRdName.Size = New System.Drawing.Size(216, 16)
        Me.lblRdName.TabIndex = 25
        Me.lblRdName.Text = "RdName"
        Me.lblRdName.Visible = False
        '
        'lblRdNum
        '
        Me.lblRdNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRdNum.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblRdNum.Location = New System.Drawing.Point(8, 0)
        Me.lblRdNum.Name = "lblRdNum"
        Me.lblRdNum.Size = New System.Drawing.Size(56, 16)
        Me.lblRdNum.TabIndex = 26
        Me.lblRdNum.Text = "RdNum"
        Me.lblRdNum.Visible = False
        '
        'cboAhead
        '
        Me.cboAhead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAhead.Items.AddRange(New Object() {"E", "N", "NE", "NW", "S", "SE", "SW", "W"})
        Me.cboAhead.Location = New System.Drawing.Point(56, 80)
        Me.cboAhead.Name = "cboAhead"
        Me.cboAhead.Size = New System.Drawing.Size(56, 21)
        Me.cboAhead.TabIndex = 27
        '
        'cboBack
        '
        Me.cboBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBack.Items.AddRange(New Object() {"E", "N", "NE", "NW", "S", "SE", "SW", "W"})
        Me.cboBack.Location = New System.Drawing.Point(56, 104)
        Me.cboBack.Name = "cboBack"
        Me.cboBack.Size = New System.Drawing.Size(56, 21)
        Me.cboBack.TabIndex = 28
        '
        'frmMPCalc
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(290, 406)
        Me.Controls.Add(Me.cboBack)
        Me.Controls.Add(Me.cboAhead)
        Me.Controls.Add(Me.lblRdNum)
        Me.Controls.Add(Me.lblRdName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnNE)
        Me.Controls.Add(Me.btnNW)
        Me.Controls.Add(Me.btnSW)
        Me.Controls.Add(Me.btnSE)
        Me.Controls.Add(Me.btnE)
        Me.Controls.Add(Me.btnW)
        Me.Controls.Add(Me.btnS)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.txtDistance)
        Me.Controls.Add(Me.txtMilepost)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMPCalc"
        Me.Text = "MP Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
