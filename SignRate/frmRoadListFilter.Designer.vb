<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoadListFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mcboSignPlateType As SignRateControlLib.MultiColumnListBox
    Friend WithEvents mcboSignPlateColor As SignRateControlLib.MultiColumnListBox
    Friend WithEvents mcboMaintDistrict As SignRateControlLib.MultiColumnListBox
    Friend WithEvents lstJur As SignRateControlLib.MultiColumnListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lnkPlateColor As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkPlateType As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMaintDist As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkJur As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radOR As System.Windows.Forms.RadioButton
    Friend WithEvents radAND As System.Windows.Forms.RadioButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoadListFilter))
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.mcboSignPlateColor = New SignRateControlLib.MultiColumnListBox
        Me.mcboSignPlateType = New SignRateControlLib.MultiColumnListBox
        Me.lstJur = New SignRateControlLib.MultiColumnListBox
        Me.mcboMaintDistrict = New SignRateControlLib.MultiColumnListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lnkPlateColor = New System.Windows.Forms.LinkLabel
        Me.lnkPlateType = New System.Windows.Forms.LinkLabel
        Me.lnkMaintDist = New System.Windows.Forms.LinkLabel
        Me.lnkJur = New System.Windows.Forms.LinkLabel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.radOR = New System.Windows.Forms.RadioButton
        Me.radAND = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(497, 8)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(110, 23)
        Me.btnApply.TabIndex = 0
        Me.btnApply.Text = "Apply Filter"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(3, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(613, 8)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(110, 23)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "Clear Filter"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(735, 60)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'mcboSignPlateColor
        '
        Me.mcboSignPlateColor.CodeMember = Nothing
        Me.mcboSignPlateColor.CodeWidth = 60
        Me.mcboSignPlateColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.mcboSignPlateColor.Location = New System.Drawing.Point(12, 293)
        Me.mcboSignPlateColor.Name = "mcboSignPlateColor"
        Me.mcboSignPlateColor.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.mcboSignPlateColor.Size = New System.Drawing.Size(66, 56)
        Me.mcboSignPlateColor.TabIndex = 10
        Me.mcboSignPlateColor.Visible = False
        '
        'mcboSignPlateType
        '
        Me.mcboSignPlateType.CodeMember = Nothing
        Me.mcboSignPlateType.CodeWidth = 60
        Me.mcboSignPlateType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.mcboSignPlateType.Location = New System.Drawing.Point(12, 231)
        Me.mcboSignPlateType.Name = "mcboSignPlateType"
        Me.mcboSignPlateType.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.mcboSignPlateType.Size = New System.Drawing.Size(66, 56)
        Me.mcboSignPlateType.TabIndex = 9
        Me.mcboSignPlateType.Visible = False
        '
        'lstJur
        '
        Me.lstJur.CodeMember = Nothing
        Me.lstJur.CodeWidth = 30
        Me.lstJur.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstJur.HorizontalScrollbar = True
        Me.lstJur.Location = New System.Drawing.Point(12, 107)
        Me.lstJur.Name = "lstJur"
        Me.lstJur.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstJur.Size = New System.Drawing.Size(66, 56)
        Me.lstJur.TabIndex = 7
        Me.lstJur.Visible = False
        '
        'mcboMaintDistrict
        '
        Me.mcboMaintDistrict.CodeMember = Nothing
        Me.mcboMaintDistrict.CodeWidth = 0
        Me.mcboMaintDistrict.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.mcboMaintDistrict.HorizontalScrollbar = True
        Me.mcboMaintDistrict.Location = New System.Drawing.Point(12, 169)
        Me.mcboMaintDistrict.Name = "mcboMaintDistrict"
        Me.mcboMaintDistrict.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.mcboMaintDistrict.Size = New System.Drawing.Size(66, 56)
        Me.mcboMaintDistrict.TabIndex = 8
        Me.mcboMaintDistrict.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lnkPlateColor)
        Me.Panel1.Controls.Add(Me.lnkPlateType)
        Me.Panel1.Controls.Add(Me.lnkMaintDist)
        Me.Panel1.Controls.Add(Me.lnkJur)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(735, 41)
        Me.Panel1.TabIndex = 15
        '
        'lnkPlateColor
        '
        Me.lnkPlateColor.AutoSize = True
        Me.lnkPlateColor.Location = New System.Drawing.Point(480, 10)
        Me.lnkPlateColor.Name = "lnkPlateColor"
        Me.lnkPlateColor.Size = New System.Drawing.Size(107, 14)
        Me.lnkPlateColor.TabIndex = 3
        Me.lnkPlateColor.TabStop = True
        Me.lnkPlateColor.Text = "Sign Plate Color"
        '
        'lnkPlateType
        '
        Me.lnkPlateType.AutoSize = True
        Me.lnkPlateType.Location = New System.Drawing.Point(370, 10)
        Me.lnkPlateType.Name = "lnkPlateType"
        Me.lnkPlateType.Size = New System.Drawing.Size(104, 14)
        Me.lnkPlateType.TabIndex = 2
        Me.lnkPlateType.TabStop = True
        Me.lnkPlateType.Text = "Sign Plate Type"
        '
        'lnkMaintDist
        '
        Me.lnkMaintDist.AutoSize = True
        Me.lnkMaintDist.Location = New System.Drawing.Point(230, 10)
        Me.lnkMaintDist.Name = "lnkMaintDist"
        Me.lnkMaintDist.Size = New System.Drawing.Size(134, 14)
        Me.lnkMaintDist.TabIndex = 1
        Me.lnkMaintDist.TabStop = True
        Me.lnkMaintDist.Text = "Maintenance District"
        '
        'lnkJur
        '
        Me.lnkJur.AutoSize = True
        Me.lnkJur.Location = New System.Drawing.Point(148, 10)
        Me.lnkJur.Name = "lnkJur"
        Me.lnkJur.Size = New System.Drawing.Size(76, 14)
        Me.lnkJur.TabIndex = 0
        Me.lnkJur.TabStop = True
        Me.lnkJur.Text = "Jurisdiction"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.radOR)
        Me.Panel2.Controls.Add(Me.radAND)
        Me.Panel2.Controls.Add(Me.btnClear)
        Me.Panel2.Controls.Add(Me.btnApply)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 350)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(735, 43)
        Me.Panel2.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(323, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Filter as:"
        '
        'radOR
        '
        Me.radOR.AutoSize = True
        Me.radOR.Location = New System.Drawing.Point(448, 10)
        Me.radOR.Name = "radOR"
        Me.radOR.Size = New System.Drawing.Size(43, 18)
        Me.radOR.TabIndex = 6
        Me.radOR.Text = "OR"
        Me.radOR.UseVisualStyleBackColor = True
        '
        'radAND
        '
        Me.radAND.AutoSize = True
        Me.radAND.Checked = True
        Me.radAND.Location = New System.Drawing.Point(391, 10)
        Me.radAND.Name = "radAND"
        Me.radAND.Size = New System.Drawing.Size(51, 18)
        Me.radAND.TabIndex = 5
        Me.radAND.TabStop = True
        Me.radAND.Text = "AND"
        Me.radAND.UseVisualStyleBackColor = True
        '
        'frmRoadListFilter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(735, 393)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.mcboSignPlateColor)
        Me.Controls.Add(Me.mcboSignPlateType)
        Me.Controls.Add(Me.mcboMaintDistrict)
        Me.Controls.Add(Me.lstJur)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoadListFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Road List Filter"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
