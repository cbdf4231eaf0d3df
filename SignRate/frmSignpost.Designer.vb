Partial Class frmSignpost
    Inherits SignRate.frmInventoryMilePost

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpGIS As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents tpDescription As System.Windows.Forms.TabPage
    Friend WithEvents tpMaintenance As System.Windows.Forms.TabPage
    Friend WithEvents txtInspectionInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblInspectionInterval As System.Windows.Forms.Label
    Friend WithEvents lblLastInspection As System.Windows.Forms.Label
    Friend WithEvents cboSignPostTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignpostTypeID As System.Windows.Forms.Label
    Friend WithEvents lblDateInstalled As System.Windows.Forms.Label
    Friend WithEvents txtNumberOfPosts As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberOfPosts As System.Windows.Forms.Label
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents txtPostLength As System.Windows.Forms.TextBox
    Friend WithEvents lblPostLength As System.Windows.Forms.Label
    Friend WithEvents txtDistanceRequirement As System.Windows.Forms.TextBox
    Friend WithEvents lblDistanceRequirement As System.Windows.Forms.Label
    Friend WithEvents lblConditionPost As System.Windows.Forms.Label
    Friend WithEvents lblSideOfRoad As System.Windows.Forms.Label
    Friend WithEvents cCboConditionPost As SignRateControlLib.ConditionsCombo
    Friend WithEvents dgSignplates As System.Windows.Forms.DataGrid
    Friend WithEvents sCboSideOfRoad As SignRateControlLib.SideOfRoadCombo
    Friend WithEvents tabCtlSignpost As System.Windows.Forms.TabControl
    Friend WithEvents lblSignPostTreatmentTypeID As System.Windows.Forms.Label
    Friend WithEvents cboSignPostTreatmentTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents mdpDateInstalled As SignRateControlLib.MyDatePicker
    Friend WithEvents mdpLastInspection As SignRateControlLib.MyDatePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstMaintCategory As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents dgMActivity As SignRate.DataGridMaintenanceActivity
    Friend WithEvents dgMRequest As SignRate.DataGridMaintenanceRequest
    Friend WithEvents _delayTimer As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignpost))
        Me.tpDescription = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.dgSignplates = New System.Windows.Forms.DataGrid
        Me.lblComment = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cboSignPostTypeID = New System.Windows.Forms.ComboBox
        Me.lblSignpostTypeID = New System.Windows.Forms.Label
        Me.mdpDateInstalled = New SignRateControlLib.MyDatePicker
        Me.lblDateInstalled = New System.Windows.Forms.Label
        Me.cboSignPostTreatmentTypeID = New System.Windows.Forms.ComboBox
        Me.lblNumberOfPosts = New System.Windows.Forms.Label
        Me.lblSignPostTreatmentTypeID = New System.Windows.Forms.Label
        Me.txtNumberOfPosts = New System.Windows.Forms.TextBox
        Me.sCboSideOfRoad = New SignRateControlLib.SideOfRoadCombo
        Me.lblOffset = New System.Windows.Forms.Label
        Me.lblSideOfRoad = New System.Windows.Forms.Label
        Me.txtOffset = New System.Windows.Forms.TextBox
        Me.lblPostLength = New System.Windows.Forms.Label
        Me.cCboConditionPost = New SignRateControlLib.ConditionsCombo
        Me.txtPostLength = New System.Windows.Forms.TextBox
        Me.lblConditionPost = New System.Windows.Forms.Label
        Me.lblDistanceRequirement = New System.Windows.Forms.Label
        Me.txtDistanceRequirement = New System.Windows.Forms.TextBox
        Me.tpMaintenance = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.dgMActivity = New SignRate.DataGridMaintenanceActivity
        Me.dgMRequest = New SignRate.DataGridMaintenanceRequest
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lstMaintCategory = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtInspectionInterval = New System.Windows.Forms.TextBox
        Me.lblInspectionInterval = New System.Windows.Forms.Label
        Me.lblLastInspection = New System.Windows.Forms.Label
        Me.mdpLastInspection = New SignRateControlLib.MyDatePicker
        Me.tabCtlSignpost = New System.Windows.Forms.TabControl
        Me.tpGIS = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me._delayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.grpReference.SuspendLayout()
        Me.tpDescription.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.dgSignplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.tpMaintenance.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgMActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.tabCtlSignpost.SuspendLayout()
        Me.tpGIS.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReference
        '
        Me.grpReference.TabIndex = 1
        '
        'txtMilePost
        '
        Me.txtMilePost.ReadOnly = False
        Me.txtMilePost.TabIndex = 1
        '
        'txtRoadNumber
        '
        Me.txtRoadNumber.ReadOnly = False
        Me.txtRoadNumber.TabIndex = 0
        '
        'txtRoadName
        '
        Me.txtRoadName.Text = "ROADNAME UNAVAILABLE"
        '
        'txtLocation
        '
        Me.txtLocation.Text = "LOCATION UNAVAILABLE"
        '
        'tpDescription
        '
        Me.tpDescription.Controls.Add(Me.Panel5)
        Me.tpDescription.Controls.Add(Me.Panel4)
        Me.tpDescription.Location = New System.Drawing.Point(4, 22)
        Me.tpDescription.Name = "tpDescription"
        Me.tpDescription.Size = New System.Drawing.Size(650, 476)
        Me.tpDescription.TabIndex = 0
        Me.tpDescription.Text = "Description"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.dgSignplates)
        Me.Panel5.Controls.Add(Me.lblComment)
        Me.Panel5.Controls.Add(Me.txtComment)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 160)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(650, 316)
        Me.Panel5.TabIndex = 24
        '
        'dgSignplates
        '
        Me.dgSignplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSignplates.CaptionText = "Sign Plates"
        Me.dgSignplates.DataMember = ""
        Me.dgSignplates.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSignplates.Location = New System.Drawing.Point(12, 13)
        Me.dgSignplates.Name = "dgSignplates"
        Me.dgSignplates.ReadOnly = True
        Me.dgSignplates.Size = New System.Drawing.Size(624, 199)
        Me.dgSignplates.TabIndex = 9
        '
        'lblComment
        '
        Me.lblComment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblComment.Location = New System.Drawing.Point(12, 215)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(80, 18)
        Me.lblComment.TabIndex = 22
        Me.lblComment.Text = "Comment:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtComment
        '
        Me.txtComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComment.Location = New System.Drawing.Point(12, 236)
        Me.txtComment.MaxLength = 255
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(624, 63)
        Me.txtComment.TabIndex = 21
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboSignPostTypeID)
        Me.Panel4.Controls.Add(Me.lblSignpostTypeID)
        Me.Panel4.Controls.Add(Me.mdpDateInstalled)
        Me.Panel4.Controls.Add(Me.lblDateInstalled)
        Me.Panel4.Controls.Add(Me.cboSignPostTreatmentTypeID)
        Me.Panel4.Controls.Add(Me.lblNumberOfPosts)
        Me.Panel4.Controls.Add(Me.lblSignPostTreatmentTypeID)
        Me.Panel4.Controls.Add(Me.txtNumberOfPosts)
        Me.Panel4.Controls.Add(Me.sCboSideOfRoad)
        Me.Panel4.Controls.Add(Me.lblOffset)
        Me.Panel4.Controls.Add(Me.lblSideOfRoad)
        Me.Panel4.Controls.Add(Me.txtOffset)
        Me.Panel4.Controls.Add(Me.lblPostLength)
        Me.Panel4.Controls.Add(Me.cCboConditionPost)
        Me.Panel4.Controls.Add(Me.txtPostLength)
        Me.Panel4.Controls.Add(Me.lblConditionPost)
        Me.Panel4.Controls.Add(Me.lblDistanceRequirement)
        Me.Panel4.Controls.Add(Me.txtDistanceRequirement)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(650, 160)
        Me.Panel4.TabIndex = 23
        '
        'cboSignPostTypeID
        '
        Me.cboSignPostTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignPostTypeID.Location = New System.Drawing.Point(121, 51)
        Me.cboSignPostTypeID.Name = "cboSignPostTypeID"
        Me.cboSignPostTypeID.Size = New System.Drawing.Size(160, 21)
        Me.cboSignPostTypeID.TabIndex = 1
        '
        'lblSignpostTypeID
        '
        Me.lblSignpostTypeID.Location = New System.Drawing.Point(33, 51)
        Me.lblSignpostTypeID.Name = "lblSignpostTypeID"
        Me.lblSignpostTypeID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSignpostTypeID.Size = New System.Drawing.Size(80, 18)
        Me.lblSignpostTypeID.TabIndex = 2
        Me.lblSignpostTypeID.Text = "Type:"
        Me.lblSignpostTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mdpDateInstalled
        '
        Me.mdpDateInstalled.Location = New System.Drawing.Point(121, 11)
        Me.mdpDateInstalled.Name = "mdpDateInstalled"
        Me.mdpDateInstalled.Size = New System.Drawing.Size(128, 21)
        Me.mdpDateInstalled.TabIndex = 0
        Me.mdpDateInstalled.Value = ""
        '
        'lblDateInstalled
        '
        Me.lblDateInstalled.Location = New System.Drawing.Point(33, 11)
        Me.lblDateInstalled.Name = "lblDateInstalled"
        Me.lblDateInstalled.Size = New System.Drawing.Size(80, 18)
        Me.lblDateInstalled.TabIndex = 0
        Me.lblDateInstalled.Text = "Date Installed:"
        Me.lblDateInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSignPostTreatmentTypeID
        '
        Me.cboSignPostTreatmentTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignPostTreatmentTypeID.Location = New System.Drawing.Point(121, 123)
        Me.cboSignPostTreatmentTypeID.Name = "cboSignPostTreatmentTypeID"
        Me.cboSignPostTreatmentTypeID.Size = New System.Drawing.Size(121, 21)
        Me.cboSignPostTreatmentTypeID.TabIndex = 4
        '
        'lblNumberOfPosts
        '
        Me.lblNumberOfPosts.Location = New System.Drawing.Point(9, 99)
        Me.lblNumberOfPosts.Name = "lblNumberOfPosts"
        Me.lblNumberOfPosts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumberOfPosts.Size = New System.Drawing.Size(104, 18)
        Me.lblNumberOfPosts.TabIndex = 6
        Me.lblNumberOfPosts.Text = "Number of Posts:"
        Me.lblNumberOfPosts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSignPostTreatmentTypeID
        '
        Me.lblSignPostTreatmentTypeID.Location = New System.Drawing.Point(9, 123)
        Me.lblSignPostTreatmentTypeID.Name = "lblSignPostTreatmentTypeID"
        Me.lblSignPostTreatmentTypeID.Size = New System.Drawing.Size(100, 23)
        Me.lblSignPostTreatmentTypeID.TabIndex = 8
        Me.lblSignPostTreatmentTypeID.Text = "Treatment Type:"
        Me.lblSignPostTreatmentTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumberOfPosts
        '
        Me.txtNumberOfPosts.Location = New System.Drawing.Point(121, 99)
        Me.txtNumberOfPosts.Name = "txtNumberOfPosts"
        Me.txtNumberOfPosts.Size = New System.Drawing.Size(40, 20)
        Me.txtNumberOfPosts.TabIndex = 3
        '
        'sCboSideOfRoad
        '
        Me.sCboSideOfRoad.DisplayMember = "Description"
        Me.sCboSideOfRoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sCboSideOfRoad.DropDownWidth = 100
        Me.sCboSideOfRoad.Location = New System.Drawing.Point(121, 75)
        Me.sCboSideOfRoad.Name = "sCboSideOfRoad"
        Me.sCboSideOfRoad.Size = New System.Drawing.Size(90, 21)
        Me.sCboSideOfRoad.TabIndex = 2
        Me.sCboSideOfRoad.ValueMember = "ID"
        '
        'lblOffset
        '
        Me.lblOffset.Location = New System.Drawing.Point(377, 51)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(56, 18)
        Me.lblOffset.TabIndex = 10
        Me.lblOffset.Text = "Offset:"
        Me.lblOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSideOfRoad
        '
        Me.lblSideOfRoad.Location = New System.Drawing.Point(33, 75)
        Me.lblSideOfRoad.Name = "lblSideOfRoad"
        Me.lblSideOfRoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSideOfRoad.Size = New System.Drawing.Size(80, 18)
        Me.lblSideOfRoad.TabIndex = 4
        Me.lblSideOfRoad.Text = "Side of Road:"
        Me.lblSideOfRoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(441, 51)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(40, 20)
        Me.txtOffset.TabIndex = 5
        '
        'lblPostLength
        '
        Me.lblPostLength.Location = New System.Drawing.Point(353, 75)
        Me.lblPostLength.Name = "lblPostLength"
        Me.lblPostLength.Size = New System.Drawing.Size(80, 18)
        Me.lblPostLength.TabIndex = 12
        Me.lblPostLength.Text = "Post Length:"
        Me.lblPostLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cCboConditionPost
        '
        Me.cCboConditionPost.DisplayMember = "Description"
        Me.cCboConditionPost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboConditionPost.DropDownWidth = 190
        Me.cCboConditionPost.Location = New System.Drawing.Point(441, 123)
        Me.cCboConditionPost.Name = "cCboConditionPost"
        Me.cCboConditionPost.Size = New System.Drawing.Size(150, 21)
        Me.cCboConditionPost.TabIndex = 8
        Me.cCboConditionPost.ValueMember = "ID"
        '
        'txtPostLength
        '
        Me.txtPostLength.Location = New System.Drawing.Point(441, 75)
        Me.txtPostLength.Name = "txtPostLength"
        Me.txtPostLength.Size = New System.Drawing.Size(40, 20)
        Me.txtPostLength.TabIndex = 6
        '
        'lblConditionPost
        '
        Me.lblConditionPost.Location = New System.Drawing.Point(377, 123)
        Me.lblConditionPost.Name = "lblConditionPost"
        Me.lblConditionPost.Size = New System.Drawing.Size(56, 18)
        Me.lblConditionPost.TabIndex = 16
        Me.lblConditionPost.Text = "Condition:"
        Me.lblConditionPost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDistanceRequirement
        '
        Me.lblDistanceRequirement.Location = New System.Drawing.Point(313, 99)
        Me.lblDistanceRequirement.Name = "lblDistanceRequirement"
        Me.lblDistanceRequirement.Size = New System.Drawing.Size(120, 18)
        Me.lblDistanceRequirement.TabIndex = 14
        Me.lblDistanceRequirement.Text = "Distance Requirement:"
        Me.lblDistanceRequirement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDistanceRequirement
        '
        Me.txtDistanceRequirement.Location = New System.Drawing.Point(441, 99)
        Me.txtDistanceRequirement.Name = "txtDistanceRequirement"
        Me.txtDistanceRequirement.Size = New System.Drawing.Size(56, 20)
        Me.txtDistanceRequirement.TabIndex = 7
        '
        'tpMaintenance
        '
        Me.tpMaintenance.Controls.Add(Me.Panel2)
        Me.tpMaintenance.Controls.Add(Me.Panel3)
        Me.tpMaintenance.Location = New System.Drawing.Point(4, 22)
        Me.tpMaintenance.Name = "tpMaintenance"
        Me.tpMaintenance.Size = New System.Drawing.Size(650, 476)
        Me.tpMaintenance.TabIndex = 1
        Me.tpMaintenance.Text = "Maintenance"
        Me.tpMaintenance.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Splitter2)
        Me.Panel2.Controls.Add(Me.dgMActivity)
        Me.Panel2.Controls.Add(Me.dgMRequest)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 96)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(650, 380)
        Me.Panel2.TabIndex = 12
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 105)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(650, 3)
        Me.Splitter2.TabIndex = 12
        Me.Splitter2.TabStop = False
        '
        'dgMActivity
        '
        Me.dgMActivity.AllowDrop = True
        Me.dgMActivity.CaptionText = "Maintenance History"
        Me.dgMActivity.DataMember = ""
        Me.dgMActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMActivity.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMActivity.Location = New System.Drawing.Point(0, 105)
        Me.dgMActivity.Name = "dgMActivity"
        Me.dgMActivity.Size = New System.Drawing.Size(650, 275)
        Me.dgMActivity.TabIndex = 4
        '
        'dgMRequest
        '
        Me.dgMRequest.CaptionText = "Maintenance Requests"
        Me.dgMRequest.DataMember = ""
        Me.dgMRequest.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgMRequest.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMRequest.Location = New System.Drawing.Point(0, 0)
        Me.dgMRequest.Name = "dgMRequest"
        Me.dgMRequest.Size = New System.Drawing.Size(650, 105)
        Me.dgMRequest.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lstMaintCategory)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.txtInspectionInterval)
        Me.Panel3.Controls.Add(Me.lblInspectionInterval)
        Me.Panel3.Controls.Add(Me.lblLastInspection)
        Me.Panel3.Controls.Add(Me.mdpLastInspection)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(650, 96)
        Me.Panel3.TabIndex = 13
        '
        'lstMaintCategory
        '
        Me.lstMaintCategory.Location = New System.Drawing.Point(8, 32)
        Me.lstMaintCategory.Name = "lstMaintCategory"
        Me.lstMaintCategory.Size = New System.Drawing.Size(438, 56)
        Me.lstMaintCategory.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 23)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Select to View Maintenance:"
        '
        'txtInspectionInterval
        '
        Me.txtInspectionInterval.Location = New System.Drawing.Point(577, 58)
        Me.txtInspectionInterval.Name = "txtInspectionInterval"
        Me.txtInspectionInterval.Size = New System.Drawing.Size(32, 20)
        Me.txtInspectionInterval.TabIndex = 2
        '
        'lblInspectionInterval
        '
        Me.lblInspectionInterval.Location = New System.Drawing.Point(449, 58)
        Me.lblInspectionInterval.Name = "lblInspectionInterval"
        Me.lblInspectionInterval.Size = New System.Drawing.Size(128, 21)
        Me.lblInspectionInterval.TabIndex = 2
        Me.lblInspectionInterval.Text = "Inspection Interval (mo):"
        Me.lblInspectionInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastInspection
        '
        Me.lblLastInspection.Location = New System.Drawing.Point(451, 32)
        Me.lblLastInspection.Name = "lblLastInspection"
        Me.lblLastInspection.Size = New System.Drawing.Size(88, 21)
        Me.lblLastInspection.TabIndex = 0
        Me.lblLastInspection.Text = "Last Inspection:"
        Me.lblLastInspection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mdpLastInspection
        '
        Me.mdpLastInspection.BackColor = System.Drawing.SystemColors.Control
        Me.mdpLastInspection.Location = New System.Drawing.Point(539, 32)
        Me.mdpLastInspection.Name = "mdpLastInspection"
        Me.mdpLastInspection.Size = New System.Drawing.Size(104, 20)
        Me.mdpLastInspection.TabIndex = 1
        Me.mdpLastInspection.Value = Nothing
        '
        'tabCtlSignpost
        '
        Me.tabCtlSignpost.Controls.Add(Me.tpDescription)
        Me.tabCtlSignpost.Controls.Add(Me.tpMaintenance)
        Me.tabCtlSignpost.Controls.Add(Me.tpGIS)
        Me.tabCtlSignpost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCtlSignpost.ItemSize = New System.Drawing.Size(65, 18)
        Me.tabCtlSignpost.Location = New System.Drawing.Point(0, 104)
        Me.tabCtlSignpost.Name = "tabCtlSignpost"
        Me.tabCtlSignpost.SelectedIndex = 0
        Me.tabCtlSignpost.Size = New System.Drawing.Size(658, 502)
        Me.tabCtlSignpost.TabIndex = 2
        '
        'tpGIS
        '
        Me.tpGIS.BackColor = System.Drawing.SystemColors.Control
        Me.tpGIS.Controls.Add(Me.Label1)
        Me.tpGIS.Location = New System.Drawing.Point(4, 22)
        Me.tpGIS.Name = "tpGIS"
        Me.tpGIS.Size = New System.Drawing.Size(650, 476)
        Me.tpGIS.TabIndex = 2
        Me.tpGIS.Text = "GIS"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(132, 221)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The GIS control will be set at runtime according to the GIS_View for the user."
        '
        '_delayTimer
        '
        Me._delayTimer.Interval = 1000
        '
        'frmSignpost
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(658, 654)
        Me.Controls.Add(Me.tabCtlSignpost)
        Me.Name = "frmSignpost"
        Me.Controls.SetChildIndex(Me.grpReference, 0)
        Me.Controls.SetChildIndex(Me.tabCtlSignpost, 0)
        Me.grpReference.ResumeLayout(False)
        Me.grpReference.PerformLayout()
        Me.tpDescription.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.dgSignplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.tpMaintenance.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgMActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMRequest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.tabCtlSignpost.ResumeLayout(False)
        Me.tpGIS.ResumeLayout(False)
        Me.tpGIS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
