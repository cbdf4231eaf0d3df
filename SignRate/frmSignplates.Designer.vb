Partial Class frmSignplates
    Inherits SignRate.frmInventoryButtons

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

    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpDesc As System.Windows.Forms.TabPage
    Friend WithEvents tpRetro As System.Windows.Forms.TabPage
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingLife As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblDateInstalled2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblExpectedLife As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents yCboControlSign As SignRateControlLib.YesNoCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRatio As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtScore2 As System.Windows.Forms.TextBox
    Friend WithEvents txtScore1 As System.Windows.Forms.TextBox
    Friend WithEvents txtScore3 As System.Windows.Forms.TextBox
    Friend WithEvents cCboConditionReflectivity As SignRateControlLib.ConditionsCombo
    Friend WithEvents cCboReflectivity2 As SignRateControlLib.ConditionsCombo
    Friend WithEvents mdpDateInstalled As SignRateControlLib.MyDatePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dcboOrientation As SignRateControlLib.DirectionsCombo
    Friend WithEvents txtSignplateBarCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSignPlateBarCode As System.Windows.Forms.Label
    Friend WithEvents lblOrientation As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtMountPosition As System.Windows.Forms.TextBox
    Friend WithEvents lblMountPosition As System.Windows.Forms.Label
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents grpCondition As System.Windows.Forms.GroupBox
    Friend WithEvents cCboConditionPlate As SignRateControlLib.ConditionsCombo
    Friend WithEvents lblConditionPlate As System.Windows.Forms.Label
    Friend WithEvents lblConditionReflectivity As System.Windows.Forms.Label
    Friend WithEvents cCboConditionVisibility As SignRateControlLib.ConditionsCombo
    Friend WithEvents lblConditionVisibility As System.Windows.Forms.Label
    Friend WithEvents cCboConditionOverall As SignRateControlLib.ConditionsCombo
    Friend WithEvents lblConditionOverall As System.Windows.Forms.Label
    Friend WithEvents lblDateInstalled As System.Windows.Forms.Label
    Friend WithEvents grpDescription As System.Windows.Forms.GroupBox
    Friend WithEvents mcboSignColorTypeID As SignRateControlLib.MultiColumnComboBox
    Friend WithEvents cboSheetingMaterialTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents cboPlateMaterialTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignplateTypeID As System.Windows.Forms.Label
    Friend WithEvents lblSheetingMaterialTypeID As System.Windows.Forms.Label
    Friend WithEvents lblPlateMaterialTypeID As System.Windows.Forms.Label
    Friend WithEvents lblSignplateColorTypeID As System.Windows.Forms.Label
    Friend WithEvents lblSignplateSize As System.Windows.Forms.Label
    Friend WithEvents txtLegendDetail As System.Windows.Forms.TextBox
    Friend WithEvents lblLegendDetail As System.Windows.Forms.Label
    Friend WithEvents mcCboSignplateTypeId As SignRateControlLib.MultiColumnComboBox
    Friend WithEvents uCboSignSizeTypeID As SignRateControlLib.UnboundTableCombo

    Friend WithEvents _delayTimer As System.Windows.Forms.Timer

    ' Note: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignplates))
        Me.mdpDateInstalled = New SignRateControlLib.MyDatePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dcboOrientation = New SignRateControlLib.DirectionsCombo()
        Me.txtSignplateBarCode = New System.Windows.Forms.TextBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.txtMountPosition = New System.Windows.Forms.TextBox()
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.lblSignPlateBarCode = New System.Windows.Forms.Label()
        Me.lblOrientation = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblMountPosition = New System.Windows.Forms.Label()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.grpCondition = New System.Windows.Forms.GroupBox()
        Me.cCboConditionReflectivity = New SignRateControlLib.ConditionsCombo()
        Me.cCboConditionPlate = New SignRateControlLib.ConditionsCombo()
        Me.lblConditionPlate = New System.Windows.Forms.Label()
        Me.lblConditionReflectivity = New System.Windows.Forms.Label()
        Me.cCboConditionVisibility = New SignRateControlLib.ConditionsCombo()
        Me.lblConditionVisibility = New System.Windows.Forms.Label()
        Me.cCboConditionOverall = New SignRateControlLib.ConditionsCombo()
        Me.lblConditionOverall = New System.Windows.Forms.Label()
        Me.lblDateInstalled = New System.Windows.Forms.Label()
        Me.grpDescription = New System.Windows.Forms.GroupBox()
        Me.mcboSignColorTypeID = New SignRateControlLib.MultiColumnComboBox()
        Me.cboSheetingMaterialTypeID = New System.Windows.Forms.ComboBox()
        Me.cboPlateMaterialTypeID = New System.Windows.Forms.ComboBox()
        Me.lblSignplateTypeID = New System.Windows.Forms.Label()
        Me.lblSheetingMaterialTypeID = New System.Windows.Forms.Label()
        Me.lblPlateMaterialTypeID = New System.Windows.Forms.Label()
        Me.lblSignplateColorTypeID = New System.Windows.Forms.Label()
        Me.lblSignplateSize = New System.Windows.Forms.Label()
        Me.txtLegendDetail = New System.Windows.Forms.TextBox()
        Me.lblLegendDetail = New System.Windows.Forms.Label()
        Me.mcCboSignplateTypeId = New SignRateControlLib.MultiColumnComboBox()
        Me.uCboSignSizeTypeID = New SignRateControlLib.UnboundTableCombo()
        Me._delayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblComment = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpDesc = New System.Windows.Forms.TabPage()
        Me.tpRetro = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblRemainingLife = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblDateInstalled2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblExpectedLife = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.yCboControlSign = New SignRateControlLib.YesNoCombo()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cCboReflectivity2 = New SignRateControlLib.ConditionsCombo()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRatio = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtScore2 = New System.Windows.Forms.TextBox()
        Me.txtScore1 = New System.Windows.Forms.TextBox()
        Me.txtScore3 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.grpCondition.SuspendLayout()
        Me.grpDescription.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpDesc.SuspendLayout()
        Me.tpRetro.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'mdpDateInstalled
        '
        Me.mdpDateInstalled.BackColor = System.Drawing.SystemColors.Control
        Me.mdpDateInstalled.Location = New System.Drawing.Point(86, 13)
        Me.mdpDateInstalled.Name = "mdpDateInstalled"
        Me.mdpDateInstalled.Size = New System.Drawing.Size(128, 20)
        Me.mdpDateInstalled.TabIndex = 108
        Me.mdpDateInstalled.Value = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dcboOrientation)
        Me.GroupBox1.Controls.Add(Me.txtSignplateBarCode)
        Me.GroupBox1.Controls.Add(Me.txtHeight)
        Me.GroupBox1.Controls.Add(Me.txtMountPosition)
        Me.GroupBox1.Controls.Add(Me.txtSerialNumber)
        Me.GroupBox1.Controls.Add(Me.lblSignPlateBarCode)
        Me.GroupBox1.Controls.Add(Me.lblOrientation)
        Me.GroupBox1.Controls.Add(Me.lblHeight)
        Me.GroupBox1.Controls.Add(Me.lblMountPosition)
        Me.GroupBox1.Controls.Add(Me.lblSerialNumber)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 221)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 152)
        Me.GroupBox1.TabIndex = 106
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Installation"
        '
        'dcboOrientation
        '
        Me.dcboOrientation.DisplayMember = "Description"
        Me.dcboOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dcboOrientation.DropDownWidth = 120
        Me.dcboOrientation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcboOrientation.Location = New System.Drawing.Point(88, 96)
        Me.dcboOrientation.Name = "dcboOrientation"
        Me.dcboOrientation.Size = New System.Drawing.Size(120, 21)
        Me.dcboOrientation.TabIndex = 7
        Me.dcboOrientation.ValueMember = "ID"
        '
        'txtSignplateBarCode
        '
        Me.txtSignplateBarCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSignplateBarCode.Location = New System.Drawing.Point(88, 120)
        Me.txtSignplateBarCode.Name = "txtSignplateBarCode"
        Me.txtSignplateBarCode.Size = New System.Drawing.Size(88, 20)
        Me.txtSignplateBarCode.TabIndex = 9
        '
        'txtHeight
        '
        Me.txtHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeight.Location = New System.Drawing.Point(88, 72)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(88, 20)
        Me.txtHeight.TabIndex = 5
        '
        'txtMountPosition
        '
        Me.txtMountPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMountPosition.Location = New System.Drawing.Point(88, 48)
        Me.txtMountPosition.MaxLength = 3
        Me.txtMountPosition.Name = "txtMountPosition"
        Me.txtMountPosition.Size = New System.Drawing.Size(88, 20)
        Me.txtMountPosition.TabIndex = 3
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialNumber.Location = New System.Drawing.Point(88, 24)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(88, 20)
        Me.txtSerialNumber.TabIndex = 1
        '
        'lblSignPlateBarCode
        '
        Me.lblSignPlateBarCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignPlateBarCode.Location = New System.Drawing.Point(6, 122)
        Me.lblSignPlateBarCode.Name = "lblSignPlateBarCode"
        Me.lblSignPlateBarCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSignPlateBarCode.Size = New System.Drawing.Size(80, 18)
        Me.lblSignPlateBarCode.TabIndex = 8
        Me.lblSignPlateBarCode.Text = "Bar Code:"
        Me.lblSignPlateBarCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOrientation
        '
        Me.lblOrientation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrientation.Location = New System.Drawing.Point(6, 98)
        Me.lblOrientation.Name = "lblOrientation"
        Me.lblOrientation.Size = New System.Drawing.Size(80, 18)
        Me.lblOrientation.TabIndex = 6
        Me.lblOrientation.Text = "Orientation:"
        Me.lblOrientation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHeight
        '
        Me.lblHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeight.Location = New System.Drawing.Point(6, 74)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeight.Size = New System.Drawing.Size(80, 18)
        Me.lblHeight.TabIndex = 4
        Me.lblHeight.Text = "Height:"
        Me.lblHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMountPosition
        '
        Me.lblMountPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMountPosition.Location = New System.Drawing.Point(6, 50)
        Me.lblMountPosition.Name = "lblMountPosition"
        Me.lblMountPosition.Size = New System.Drawing.Size(80, 18)
        Me.lblMountPosition.TabIndex = 2
        Me.lblMountPosition.Text = "Mount Position:"
        Me.lblMountPosition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialNumber.Location = New System.Drawing.Point(6, 26)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(80, 18)
        Me.lblSerialNumber.TabIndex = 0
        Me.lblSerialNumber.Text = "Serial Number:"
        Me.lblSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpCondition
        '
        Me.grpCondition.Controls.Add(Me.cCboConditionReflectivity)
        Me.grpCondition.Controls.Add(Me.cCboConditionPlate)
        Me.grpCondition.Controls.Add(Me.lblConditionPlate)
        Me.grpCondition.Controls.Add(Me.lblConditionReflectivity)
        Me.grpCondition.Controls.Add(Me.cCboConditionVisibility)
        Me.grpCondition.Controls.Add(Me.lblConditionVisibility)
        Me.grpCondition.Controls.Add(Me.cCboConditionOverall)
        Me.grpCondition.Controls.Add(Me.lblConditionOverall)
        Me.grpCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCondition.Location = New System.Drawing.Point(230, 221)
        Me.grpCondition.Name = "grpCondition"
        Me.grpCondition.Size = New System.Drawing.Size(256, 152)
        Me.grpCondition.TabIndex = 107
        Me.grpCondition.TabStop = False
        Me.grpCondition.Text = "Condition"
        '
        'cCboConditionReflectivity
        '
        Me.cCboConditionReflectivity.DisplayMember = "Description"
        Me.cCboConditionReflectivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboConditionReflectivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cCboConditionReflectivity.FormattingEnabled = True
        Me.cCboConditionReflectivity.Location = New System.Drawing.Point(96, 72)
        Me.cCboConditionReflectivity.Name = "cCboConditionReflectivity"
        Me.cCboConditionReflectivity.Size = New System.Drawing.Size(150, 21)
        Me.cCboConditionReflectivity.TabIndex = 8
        Me.cCboConditionReflectivity.ValueMember = "ID"
        '
        'cCboConditionPlate
        '
        Me.cCboConditionPlate.DisplayMember = "Description"
        Me.cCboConditionPlate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboConditionPlate.DropDownWidth = 190
        Me.cCboConditionPlate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cCboConditionPlate.Location = New System.Drawing.Point(96, 24)
        Me.cCboConditionPlate.Name = "cCboConditionPlate"
        Me.cCboConditionPlate.Size = New System.Drawing.Size(150, 21)
        Me.cCboConditionPlate.TabIndex = 1
        Me.cCboConditionPlate.ValueMember = "ID"
        '
        'lblConditionPlate
        '
        Me.lblConditionPlate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConditionPlate.Location = New System.Drawing.Point(16, 24)
        Me.lblConditionPlate.Name = "lblConditionPlate"
        Me.lblConditionPlate.Size = New System.Drawing.Size(72, 18)
        Me.lblConditionPlate.TabIndex = 0
        Me.lblConditionPlate.Text = "Plate:"
        Me.lblConditionPlate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConditionReflectivity
        '
        Me.lblConditionReflectivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConditionReflectivity.Location = New System.Drawing.Point(16, 72)
        Me.lblConditionReflectivity.Name = "lblConditionReflectivity"
        Me.lblConditionReflectivity.Size = New System.Drawing.Size(72, 18)
        Me.lblConditionReflectivity.TabIndex = 4
        Me.lblConditionReflectivity.Text = "Reflectivity:"
        Me.lblConditionReflectivity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cCboConditionVisibility
        '
        Me.cCboConditionVisibility.DisplayMember = "Description"
        Me.cCboConditionVisibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboConditionVisibility.DropDownWidth = 190
        Me.cCboConditionVisibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cCboConditionVisibility.Location = New System.Drawing.Point(96, 48)
        Me.cCboConditionVisibility.Name = "cCboConditionVisibility"
        Me.cCboConditionVisibility.Size = New System.Drawing.Size(150, 21)
        Me.cCboConditionVisibility.TabIndex = 3
        Me.cCboConditionVisibility.ValueMember = "ID"
        '
        'lblConditionVisibility
        '
        Me.lblConditionVisibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConditionVisibility.Location = New System.Drawing.Point(16, 48)
        Me.lblConditionVisibility.Name = "lblConditionVisibility"
        Me.lblConditionVisibility.Size = New System.Drawing.Size(72, 18)
        Me.lblConditionVisibility.TabIndex = 2
        Me.lblConditionVisibility.Text = "Visibility:"
        Me.lblConditionVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cCboConditionOverall
        '
        Me.cCboConditionOverall.DisplayMember = "Description"
        Me.cCboConditionOverall.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboConditionOverall.DropDownWidth = 190
        Me.cCboConditionOverall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cCboConditionOverall.Location = New System.Drawing.Point(96, 96)
        Me.cCboConditionOverall.Name = "cCboConditionOverall"
        Me.cCboConditionOverall.Size = New System.Drawing.Size(150, 21)
        Me.cCboConditionOverall.TabIndex = 7
        Me.cCboConditionOverall.ValueMember = "ID"
        '
        'lblConditionOverall
        '
        Me.lblConditionOverall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConditionOverall.Location = New System.Drawing.Point(16, 96)
        Me.lblConditionOverall.Name = "lblConditionOverall"
        Me.lblConditionOverall.Size = New System.Drawing.Size(72, 18)
        Me.lblConditionOverall.TabIndex = 6
        Me.lblConditionOverall.Text = "Overall:"
        Me.lblConditionOverall.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDateInstalled
        '
        Me.lblDateInstalled.Location = New System.Drawing.Point(6, 13)
        Me.lblDateInstalled.Name = "lblDateInstalled"
        Me.lblDateInstalled.Size = New System.Drawing.Size(80, 18)
        Me.lblDateInstalled.TabIndex = 104
        Me.lblDateInstalled.Text = "Date Installed:"
        Me.lblDateInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDescription
        '
        Me.grpDescription.Controls.Add(Me.mcboSignColorTypeID)
        Me.grpDescription.Controls.Add(Me.cboSheetingMaterialTypeID)
        Me.grpDescription.Controls.Add(Me.cboPlateMaterialTypeID)
        Me.grpDescription.Controls.Add(Me.lblSignplateTypeID)
        Me.grpDescription.Controls.Add(Me.lblSheetingMaterialTypeID)
        Me.grpDescription.Controls.Add(Me.lblPlateMaterialTypeID)
        Me.grpDescription.Controls.Add(Me.lblSignplateColorTypeID)
        Me.grpDescription.Controls.Add(Me.lblSignplateSize)
        Me.grpDescription.Controls.Add(Me.txtLegendDetail)
        Me.grpDescription.Controls.Add(Me.lblLegendDetail)
        Me.grpDescription.Controls.Add(Me.mcCboSignplateTypeId)
        Me.grpDescription.Controls.Add(Me.uCboSignSizeTypeID)
        Me.grpDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDescription.Location = New System.Drawing.Point(6, 53)
        Me.grpDescription.Name = "grpDescription"
        Me.grpDescription.Size = New System.Drawing.Size(480, 144)
        Me.grpDescription.TabIndex = 105
        Me.grpDescription.TabStop = False
        Me.grpDescription.Text = "Description"
        '
        'mcboSignColorTypeID
        '
        Me.mcboSignColorTypeID.CodeMember = Nothing
        Me.mcboSignColorTypeID.CodeWidth = 60
        Me.mcboSignColorTypeID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.mcboSignColorTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mcboSignColorTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mcboSignColorTypeID.Location = New System.Drawing.Point(104, 56)
        Me.mcboSignColorTypeID.Name = "mcboSignColorTypeID"
        Me.mcboSignColorTypeID.Size = New System.Drawing.Size(256, 21)
        Me.mcboSignColorTypeID.TabIndex = 3
        '
        'cboSheetingMaterialTypeID
        '
        Me.cboSheetingMaterialTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSheetingMaterialTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSheetingMaterialTypeID.Location = New System.Drawing.Point(336, 104)
        Me.cboSheetingMaterialTypeID.Name = "cboSheetingMaterialTypeID"
        Me.cboSheetingMaterialTypeID.Size = New System.Drawing.Size(120, 21)
        Me.cboSheetingMaterialTypeID.TabIndex = 11
        '
        'cboPlateMaterialTypeID
        '
        Me.cboPlateMaterialTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlateMaterialTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlateMaterialTypeID.Location = New System.Drawing.Point(336, 80)
        Me.cboPlateMaterialTypeID.Name = "cboPlateMaterialTypeID"
        Me.cboPlateMaterialTypeID.Size = New System.Drawing.Size(120, 21)
        Me.cboPlateMaterialTypeID.TabIndex = 7
        '
        'lblSignplateTypeID
        '
        Me.lblSignplateTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignplateTypeID.Location = New System.Drawing.Point(16, 32)
        Me.lblSignplateTypeID.Name = "lblSignplateTypeID"
        Me.lblSignplateTypeID.Size = New System.Drawing.Size(80, 18)
        Me.lblSignplateTypeID.TabIndex = 0
        Me.lblSignplateTypeID.Text = "Plate Type:"
        Me.lblSignplateTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSheetingMaterialTypeID
        '
        Me.lblSheetingMaterialTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetingMaterialTypeID.Location = New System.Drawing.Point(232, 104)
        Me.lblSheetingMaterialTypeID.Name = "lblSheetingMaterialTypeID"
        Me.lblSheetingMaterialTypeID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSheetingMaterialTypeID.Size = New System.Drawing.Size(96, 18)
        Me.lblSheetingMaterialTypeID.TabIndex = 10
        Me.lblSheetingMaterialTypeID.Text = "Sheeting Material:"
        Me.lblSheetingMaterialTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPlateMaterialTypeID
        '
        Me.lblPlateMaterialTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlateMaterialTypeID.Location = New System.Drawing.Point(232, 80)
        Me.lblPlateMaterialTypeID.Name = "lblPlateMaterialTypeID"
        Me.lblPlateMaterialTypeID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPlateMaterialTypeID.Size = New System.Drawing.Size(96, 18)
        Me.lblPlateMaterialTypeID.TabIndex = 6
        Me.lblPlateMaterialTypeID.Text = "Plate Material:"
        Me.lblPlateMaterialTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSignplateColorTypeID
        '
        Me.lblSignplateColorTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignplateColorTypeID.Location = New System.Drawing.Point(16, 56)
        Me.lblSignplateColorTypeID.Name = "lblSignplateColorTypeID"
        Me.lblSignplateColorTypeID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSignplateColorTypeID.Size = New System.Drawing.Size(80, 18)
        Me.lblSignplateColorTypeID.TabIndex = 2
        Me.lblSignplateColorTypeID.Text = "Color:"
        Me.lblSignplateColorTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSignplateSize
        '
        Me.lblSignplateSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignplateSize.Location = New System.Drawing.Point(16, 104)
        Me.lblSignplateSize.Name = "lblSignplateSize"
        Me.lblSignplateSize.Size = New System.Drawing.Size(80, 18)
        Me.lblSignplateSize.TabIndex = 8
        Me.lblSignplateSize.Text = "Size:"
        Me.lblSignplateSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLegendDetail
        '
        Me.txtLegendDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLegendDetail.Location = New System.Drawing.Point(104, 80)
        Me.txtLegendDetail.MaxLength = 75
        Me.txtLegendDetail.Name = "txtLegendDetail"
        Me.txtLegendDetail.Size = New System.Drawing.Size(120, 20)
        Me.txtLegendDetail.TabIndex = 5
        '
        'lblLegendDetail
        '
        Me.lblLegendDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegendDetail.Location = New System.Drawing.Point(16, 80)
        Me.lblLegendDetail.Name = "lblLegendDetail"
        Me.lblLegendDetail.Size = New System.Drawing.Size(80, 18)
        Me.lblLegendDetail.TabIndex = 4
        Me.lblLegendDetail.Text = "Legend Detail:"
        Me.lblLegendDetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mcCboSignplateTypeId
        '
        Me.mcCboSignplateTypeId.CodeMember = Nothing
        Me.mcCboSignplateTypeId.CodeWidth = 75
        Me.mcCboSignplateTypeId.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.mcCboSignplateTypeId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mcCboSignplateTypeId.Enabled = False
        Me.mcCboSignplateTypeId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mcCboSignplateTypeId.Location = New System.Drawing.Point(104, 32)
        Me.mcCboSignplateTypeId.Name = "mcCboSignplateTypeId"
        Me.mcCboSignplateTypeId.Size = New System.Drawing.Size(352, 21)
        Me.mcCboSignplateTypeId.TabIndex = 1
        '
        'uCboSignSizeTypeID
        '
        Me.uCboSignSizeTypeID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uCboSignSizeTypeID.Location = New System.Drawing.Point(104, 104)
        Me.uCboSignSizeTypeID.MaxLength = 20
        Me.uCboSignSizeTypeID.Name = "uCboSignSizeTypeID"
        Me.uCboSignSizeTypeID.Size = New System.Drawing.Size(88, 21)
        Me.uCboSignSizeTypeID.TabIndex = 9
        Me.uCboSignSizeTypeID.Text = "UnboundTableCombo1"
        '
        '_delayTimer
        '
        Me._delayTimer.Interval = 1000
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(6, 376)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(80, 18)
        Me.lblComment.TabIndex = 112
        Me.lblComment.Text = "Comment:"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(9, 398)
        Me.txtComment.MaxLength = 255
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(477, 47)
        Me.txtComment.TabIndex = 111
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpDesc)
        Me.TabControl1.Controls.Add(Me.tpRetro)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(658, 483)
        Me.TabControl1.TabIndex = 113
        '
        'tpDesc
        '
        Me.tpDesc.BackColor = System.Drawing.SystemColors.Control
        Me.tpDesc.Controls.Add(Me.lblDateInstalled)
        Me.tpDesc.Controls.Add(Me.lblComment)
        Me.tpDesc.Controls.Add(Me.grpDescription)
        Me.tpDesc.Controls.Add(Me.txtComment)
        Me.tpDesc.Controls.Add(Me.grpCondition)
        Me.tpDesc.Controls.Add(Me.mdpDateInstalled)
        Me.tpDesc.Controls.Add(Me.GroupBox1)
        Me.tpDesc.Location = New System.Drawing.Point(4, 22)
        Me.tpDesc.Name = "tpDesc"
        Me.tpDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDesc.Size = New System.Drawing.Size(650, 457)
        Me.tpDesc.TabIndex = 0
        Me.tpDesc.Text = "Description"
        '
        'tpRetro
        '
        Me.tpRetro.BackColor = System.Drawing.SystemColors.Control
        Me.tpRetro.Controls.Add(Me.Label15)
        Me.tpRetro.Controls.Add(Me.Label14)
        Me.tpRetro.Controls.Add(Me.Label13)
        Me.tpRetro.Controls.Add(Me.GroupBox5)
        Me.tpRetro.Controls.Add(Me.GroupBox4)
        Me.tpRetro.Controls.Add(Me.GroupBox3)
        Me.tpRetro.Controls.Add(Me.GroupBox2)
        Me.tpRetro.Location = New System.Drawing.Point(4, 22)
        Me.tpRetro.Name = "tpRetro"
        Me.tpRetro.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRetro.Size = New System.Drawing.Size(650, 457)
        Me.tpRetro.TabIndex = 1
        Me.tpRetro.Text = "Retroreflectivity"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DarkRed
        Me.Label15.Location = New System.Drawing.Point(14, 383)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(624, 33)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "3 - Expected life can be set for each sheeting material type.  This is done using" & _
            " the Lookup editor by a Mobility administrator from the menu ""Admin"" -> ""Lookup " & _
            "Tables...""."
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkRed
        Me.Label14.Location = New System.Drawing.Point(14, 341)
        Me.Label14.Name = "Label14"
        Me.Label14.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Label14.Size = New System.Drawing.Size(624, 36)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "2 - Retroreflectivity condition of this tab (Retroreflectivity) and reflectivity " & _
            "condition on the description tab are the same value.  Changing one changes the o" & _
            "ther."
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkRed
        Me.Label13.Location = New System.Drawing.Point(14, 285)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Label13.Size = New System.Drawing.Size(624, 56)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.lblRemainingLife)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.lblDateInstalled2)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.lblExpectedLife)
        Me.GroupBox5.Location = New System.Drawing.Point(221, 156)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(417, 107)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Expected Sign Life"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(249, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "3"
        '
        'lblRemainingLife
        '
        Me.lblRemainingLife.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblRemainingLife.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRemainingLife.Location = New System.Drawing.Point(208, 76)
        Me.lblRemainingLife.Name = "lblRemainingLife"
        Me.lblRemainingLife.Size = New System.Drawing.Size(75, 23)
        Me.lblRemainingLife.TabIndex = 21
        Me.lblRemainingLife.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(51, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(151, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Estimated Life Remaining (yrs):"
        '
        'lblDateInstalled2
        '
        Me.lblDateInstalled2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblDateInstalled2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDateInstalled2.Location = New System.Drawing.Point(208, 45)
        Me.lblDateInstalled2.Name = "lblDateInstalled2"
        Me.lblDateInstalled2.Size = New System.Drawing.Size(75, 23)
        Me.lblDateInstalled2.TabIndex = 19
        Me.lblDateInstalled2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(100, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Date Plate Installed:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(182, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Sheeting Material Expected Life (yrs):"
        '
        'lblExpectedLife
        '
        Me.lblExpectedLife.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblExpectedLife.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblExpectedLife.Location = New System.Drawing.Point(208, 16)
        Me.lblExpectedLife.Name = "lblExpectedLife"
        Me.lblExpectedLife.Size = New System.Drawing.Size(35, 23)
        Me.lblExpectedLife.TabIndex = 16
        Me.lblExpectedLife.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.yCboControlSign)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 156)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(207, 107)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Control Signs"
        '
        'yCboControlSign
        '
        Me.yCboControlSign.DisplayMember = "Description"
        Me.yCboControlSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.yCboControlSign.DropDownWidth = 190
        Me.yCboControlSign.FormattingEnabled = True
        Me.yCboControlSign.Location = New System.Drawing.Point(9, 64)
        Me.yCboControlSign.Name = "yCboControlSign"
        Me.yCboControlSign.Size = New System.Drawing.Size(75, 21)
        Me.yCboControlSign.TabIndex = 1
        Me.yCboControlSign.ValueMember = "ID"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 45)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Select ""Yes"" if this sign plate has been designated as a control sign for managin" & _
            "g sign retroreflectivity."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cCboReflectivity2)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(221, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(417, 144)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Visual Assesment"
        '
        'cCboReflectivity2
        '
        Me.cCboReflectivity2.DisplayMember = "Description"
        Me.cCboReflectivity2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCboReflectivity2.FormattingEnabled = True
        Me.cCboReflectivity2.Location = New System.Drawing.Point(143, 19)
        Me.cCboReflectivity2.Name = "cCboReflectivity2"
        Me.cCboReflectivity2.Size = New System.Drawing.Size(150, 21)
        Me.cCboReflectivity2.TabIndex = 22
        Me.cCboReflectivity2.ValueMember = "ID"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(348, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "2"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 18)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Retroreflectivity Condition:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblRatio)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtScore2)
        Me.GroupBox2.Controls.Add(Me.txtScore1)
        Me.GroupBox2.Controls.Add(Me.txtScore3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(207, 144)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Retroreflectometer Scores"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(193, 102)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Score 1:"
        '
        'lblRatio
        '
        Me.lblRatio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblRatio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRatio.Location = New System.Drawing.Point(89, 102)
        Me.lblRatio.Name = "lblRatio"
        Me.lblRatio.Size = New System.Drawing.Size(100, 23)
        Me.lblRatio.TabIndex = 15
        Me.lblRatio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Score 3:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Contrast Ratio:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Score 2:"
        '
        'txtScore2
        '
        Me.txtScore2.Location = New System.Drawing.Point(89, 49)
        Me.txtScore2.Name = "txtScore2"
        Me.txtScore2.Size = New System.Drawing.Size(100, 20)
        Me.txtScore2.TabIndex = 1
        '
        'txtScore1
        '
        Me.txtScore1.Location = New System.Drawing.Point(89, 23)
        Me.txtScore1.Name = "txtScore1"
        Me.txtScore1.Size = New System.Drawing.Size(100, 20)
        Me.txtScore1.TabIndex = 0
        '
        'txtScore3
        '
        Me.txtScore3.Location = New System.Drawing.Point(89, 75)
        Me.txtScore3.Name = "txtScore3"
        Me.txtScore3.Size = New System.Drawing.Size(100, 20)
        Me.txtScore3.TabIndex = 2
        '
        'frmSignplates
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(658, 531)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSignplates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Signplate"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpCondition.ResumeLayout(False)
        Me.grpDescription.ResumeLayout(False)
        Me.grpDescription.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpDesc.ResumeLayout(False)
        Me.tpDesc.PerformLayout()
        Me.tpRetro.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
