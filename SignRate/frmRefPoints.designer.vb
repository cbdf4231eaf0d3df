<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRefPoints
    Inherits SignRate.frmInventoryButtons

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
    Friend WithEvents tcRefPoints As System.Windows.Forms.TabControl
    Friend WithEvents tpDesc As System.Windows.Forms.TabPage
    Friend WithEvents tpGIS As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.visRefPoint = New SignRateControlLib.RPCompass
        Me.dgRefPoint = New System.Windows.Forms.DataGrid
        Me.lblName = New System.Windows.Forms.Label
        Me.txtNodeName = New System.Windows.Forms.TextBox
        Me.txtRoadNumber = New System.Windows.Forms.TextBox
        Me.txtRoadName = New System.Windows.Forms.TextBox
        Me.txtMilepost = New System.Windows.Forms.TextBox
        Me.txtDirAhead = New System.Windows.Forms.TextBox
        Me.txtDirBack = New System.Windows.Forms.TextBox
        Me.txtPriority = New System.Windows.Forms.TextBox
        Me.lblRoadNumber = New System.Windows.Forms.Label
        Me.lblRoadName = New System.Windows.Forms.Label
        Me.lblMilepost = New System.Windows.Forms.Label
        Me.lblDirAhead = New System.Windows.Forms.Label
        Me.lblDirBack = New System.Windows.Forms.Label
        Me.lblPriority = New System.Windows.Forms.Label
        Me.lstRoadRefPointNode = New SignRateControlLib.OrderingListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tcRefPoints = New System.Windows.Forms.TabControl
        Me.tpDesc = New System.Windows.Forms.TabPage
        Me.tpGIS = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.dgRefPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.tcRefPoints.SuspendLayout()
        Me.tpDesc.SuspendLayout()
        Me.tpGIS.SuspendLayout()
        Me.SuspendLayout()
        '
        'visRefPoint
        '
        Me.visRefPoint.Location = New System.Drawing.Point(420, 254)
        Me.visRefPoint.Name = "visRefPoint"
        Me.visRefPoint.Size = New System.Drawing.Size(200, 200)
        Me.visRefPoint.TabIndex = 3
        '
        'dgRefPoint
        '
        Me.dgRefPoint.DataMember = ""
        Me.dgRefPoint.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRefPoint.Location = New System.Drawing.Point(20, 6)
        Me.dgRefPoint.Name = "dgRefPoint"
        Me.dgRefPoint.ReadOnly = True
        Me.dgRefPoint.Size = New System.Drawing.Size(600, 203)
        Me.dgRefPoint.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 215)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 24)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Additional Information:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNodeName
        '
        Me.txtNodeName.Location = New System.Drawing.Point(140, 215)
        Me.txtNodeName.Name = "txtNodeName"
        Me.txtNodeName.ReadOnly = True
        Me.txtNodeName.Size = New System.Drawing.Size(480, 20)
        Me.txtNodeName.TabIndex = 2
        '
        'txtRoadNumber
        '
        Me.txtRoadNumber.Location = New System.Drawing.Point(140, 366)
        Me.txtRoadNumber.Name = "txtRoadNumber"
        Me.txtRoadNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtRoadNumber.TabIndex = 103
        Me.txtRoadNumber.Visible = False
        '
        'txtRoadName
        '
        Me.txtRoadName.Location = New System.Drawing.Point(140, 392)
        Me.txtRoadName.Name = "txtRoadName"
        Me.txtRoadName.Size = New System.Drawing.Size(100, 20)
        Me.txtRoadName.TabIndex = 104
        Me.txtRoadName.Visible = False
        '
        'txtMilepost
        '
        Me.txtMilepost.Location = New System.Drawing.Point(140, 418)
        Me.txtMilepost.Name = "txtMilepost"
        Me.txtMilepost.Size = New System.Drawing.Size(100, 20)
        Me.txtMilepost.TabIndex = 105
        Me.txtMilepost.Visible = False
        '
        'txtDirAhead
        '
        Me.txtDirAhead.Location = New System.Drawing.Point(140, 444)
        Me.txtDirAhead.Name = "txtDirAhead"
        Me.txtDirAhead.Size = New System.Drawing.Size(100, 20)
        Me.txtDirAhead.TabIndex = 106
        Me.txtDirAhead.Visible = False
        '
        'txtDirBack
        '
        Me.txtDirBack.Location = New System.Drawing.Point(140, 470)
        Me.txtDirBack.Name = "txtDirBack"
        Me.txtDirBack.Size = New System.Drawing.Size(100, 20)
        Me.txtDirBack.TabIndex = 107
        Me.txtDirBack.Visible = False
        '
        'txtPriority
        '
        Me.txtPriority.Location = New System.Drawing.Point(140, 496)
        Me.txtPriority.Name = "txtPriority"
        Me.txtPriority.Size = New System.Drawing.Size(100, 20)
        Me.txtPriority.TabIndex = 108
        Me.txtPriority.Visible = False
        '
        'lblRoadNumber
        '
        Me.lblRoadNumber.Location = New System.Drawing.Point(20, 364)
        Me.lblRoadNumber.Name = "lblRoadNumber"
        Me.lblRoadNumber.Size = New System.Drawing.Size(100, 23)
        Me.lblRoadNumber.TabIndex = 109
        Me.lblRoadNumber.Text = "Road Number:"
        Me.lblRoadNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRoadNumber.Visible = False
        '
        'lblRoadName
        '
        Me.lblRoadName.Location = New System.Drawing.Point(20, 390)
        Me.lblRoadName.Name = "lblRoadName"
        Me.lblRoadName.Size = New System.Drawing.Size(100, 23)
        Me.lblRoadName.TabIndex = 110
        Me.lblRoadName.Text = "Road Name:"
        Me.lblRoadName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRoadName.Visible = False
        '
        'lblMilepost
        '
        Me.lblMilepost.Location = New System.Drawing.Point(20, 416)
        Me.lblMilepost.Name = "lblMilepost"
        Me.lblMilepost.Size = New System.Drawing.Size(100, 23)
        Me.lblMilepost.TabIndex = 111
        Me.lblMilepost.Text = "Milepost:"
        Me.lblMilepost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMilepost.Visible = False
        '
        'lblDirAhead
        '
        Me.lblDirAhead.Location = New System.Drawing.Point(20, 442)
        Me.lblDirAhead.Name = "lblDirAhead"
        Me.lblDirAhead.Size = New System.Drawing.Size(100, 23)
        Me.lblDirAhead.TabIndex = 112
        Me.lblDirAhead.Text = "Direction Ahead:"
        Me.lblDirAhead.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDirAhead.Visible = False
        '
        'lblDirBack
        '
        Me.lblDirBack.Location = New System.Drawing.Point(20, 468)
        Me.lblDirBack.Name = "lblDirBack"
        Me.lblDirBack.Size = New System.Drawing.Size(100, 23)
        Me.lblDirBack.TabIndex = 113
        Me.lblDirBack.Text = "Direction Back:"
        Me.lblDirBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDirBack.Visible = False
        '
        'lblPriority
        '
        Me.lblPriority.Location = New System.Drawing.Point(20, 494)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(100, 23)
        Me.lblPriority.TabIndex = 114
        Me.lblPriority.Text = "Priority:"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPriority.Visible = False
        '
        'lstRoadRefPointNode
        '
        Me.lstRoadRefPointNode.Location = New System.Drawing.Point(140, 254)
        Me.lstRoadRefPointNode.Name = "lstRoadRefPointNode"
        Me.lstRoadRefPointNode.OrderMember = Nothing
        Me.lstRoadRefPointNode.Size = New System.Drawing.Size(136, 96)
        Me.lstRoadRefPointNode.TabIndex = 115
        Me.lstRoadRefPointNode.Visible = False
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.tcRefPoints)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(658, 606)
        Me.Panel2.TabIndex = 116
        '
        'tcRefPoints
        '
        Me.tcRefPoints.Controls.Add(Me.tpDesc)
        Me.tcRefPoints.Controls.Add(Me.tpGIS)
        Me.tcRefPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcRefPoints.Location = New System.Drawing.Point(0, 0)
        Me.tcRefPoints.Name = "tcRefPoints"
        Me.tcRefPoints.SelectedIndex = 0
        Me.tcRefPoints.Size = New System.Drawing.Size(658, 606)
        Me.tcRefPoints.TabIndex = 116
        '
        'tpDesc
        '
        Me.tpDesc.Controls.Add(Me.lblPriority)
        Me.tpDesc.Controls.Add(Me.txtRoadNumber)
        Me.tpDesc.Controls.Add(Me.txtPriority)
        Me.tpDesc.Controls.Add(Me.lblDirBack)
        Me.tpDesc.Controls.Add(Me.dgRefPoint)
        Me.tpDesc.Controls.Add(Me.lblDirAhead)
        Me.tpDesc.Controls.Add(Me.txtDirBack)
        Me.tpDesc.Controls.Add(Me.lstRoadRefPointNode)
        Me.tpDesc.Controls.Add(Me.lblMilepost)
        Me.tpDesc.Controls.Add(Me.visRefPoint)
        Me.tpDesc.Controls.Add(Me.txtDirAhead)
        Me.tpDesc.Controls.Add(Me.lblRoadName)
        Me.tpDesc.Controls.Add(Me.txtNodeName)
        Me.tpDesc.Controls.Add(Me.lblName)
        Me.tpDesc.Controls.Add(Me.txtMilepost)
        Me.tpDesc.Controls.Add(Me.lblRoadNumber)
        Me.tpDesc.Controls.Add(Me.txtRoadName)
        Me.tpDesc.Location = New System.Drawing.Point(4, 22)
        Me.tpDesc.Name = "tpDesc"
        Me.tpDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDesc.Size = New System.Drawing.Size(650, 580)
        Me.tpDesc.TabIndex = 0
        Me.tpDesc.Text = "Description"
        Me.tpDesc.UseVisualStyleBackColor = True
        '
        'tpGIS
        '
        Me.tpGIS.Controls.Add(Me.Label4)
        Me.tpGIS.Location = New System.Drawing.Point(4, 22)
        Me.tpGIS.Name = "tpGIS"
        Me.tpGIS.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGIS.Size = New System.Drawing.Size(650, 580)
        Me.tpGIS.TabIndex = 1
        Me.tpGIS.Text = "GIS"
        Me.tpGIS.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(141, 284)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(369, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "The GIS control will be set at runtime accroding to the GIS_View for the user."
        '
        'frmRefPoints
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(658, 654)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmRefPoints"
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        CType(Me.dgRefPoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.tcRefPoints.ResumeLayout(False)
        Me.tpDesc.ResumeLayout(False)
        Me.tpDesc.PerformLayout()
        Me.tpGIS.ResumeLayout(False)
        Me.tpGIS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents visRefPoint As SignRateControlLib.RPCompass
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents dgRefPoint As System.Windows.Forms.DataGrid
    Friend WithEvents txtRoadNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtRoadName As System.Windows.Forms.TextBox
    Friend WithEvents txtMilepost As System.Windows.Forms.TextBox
    Friend WithEvents txtDirAhead As System.Windows.Forms.TextBox
    Friend WithEvents txtDirBack As System.Windows.Forms.TextBox
    Friend WithEvents txtPriority As System.Windows.Forms.TextBox
    Friend WithEvents lblRoadNumber As System.Windows.Forms.Label
    Friend WithEvents lblRoadName As System.Windows.Forms.Label
    Friend WithEvents lblMilepost As System.Windows.Forms.Label
    Friend WithEvents lblDirAhead As System.Windows.Forms.Label
    Friend WithEvents lblDirBack As System.Windows.Forms.Label
    Friend WithEvents lblPriority As System.Windows.Forms.Label
    Friend WithEvents lstRoadRefPointNode As SignRateControlLib.OrderingListBox
    Friend WithEvents txtNodeName As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
