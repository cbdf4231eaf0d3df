<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuDatabaseConnection = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuView = New System.Windows.Forms.MenuItem()
        Me.mnuFilter = New System.Windows.Forms.MenuItem()
        Me.mnuFeatureTypes = New System.Windows.Forms.MenuItem()
        Me.mnuSort = New System.Windows.Forms.MenuItem()
        Me.mnuSortNameAscending = New System.Windows.Forms.MenuItem()
        Me.mnuSortNumberAscending = New System.Windows.Forms.MenuItem()
        Me.mnuSortNameDescending = New System.Windows.Forms.MenuItem()
        Me.mnuSortNumberDescending = New System.Windows.Forms.MenuItem()
        Me.mnuInventory = New System.Windows.Forms.MenuItem()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuSync = New System.Windows.Forms.MenuItem()
        Me.mnuDownload = New System.Windows.Forms.MenuItem()
        Me.mnuUpload = New System.Windows.Forms.MenuItem()
        Me.tbrMain = New System.Windows.Forms.ToolBar()
        Me.tbbFilterOn = New System.Windows.Forms.ToolBarButton()
        Me.tbbFilterOff = New System.Windows.Forms.ToolBarButton()
        Me.sbMain = New System.Windows.Forms.StatusBar()
        Me.sbpMessage = New System.Windows.Forms.StatusBarPanel()
        Me.sbpInvType = New System.Windows.Forms.StatusBarPanel()
        Me.sbpValidation = New System.Windows.Forms.StatusBarPanel()
        Me.ilsStatusImages = New System.Windows.Forms.ImageList(Me.components)
        Me.FeatureSelector = New SignRateControlLib.FeatureSelector()
        Me.splMain = New System.Windows.Forms.Splitter()
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpInvType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuView, Me.mnuInventory, Me.mnuSync})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDatabaseConnection, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuDatabaseConnection
        '
        Me.mnuDatabaseConnection.Index = 0
        Me.mnuDatabaseConnection.Text = "&Database Connection..."
        '
        'mnuExit
        '
        Me.mnuExit.Index = 1
        Me.mnuExit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.Index = 1
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFilter, Me.mnuFeatureTypes, Me.mnuSort})
        Me.mnuView.Text = "&View"
        '
        'mnuFilter
        '
        Me.mnuFilter.Index = 0
        Me.mnuFilter.Text = "&Filter Road List..."
        '
        'mnuFeatureTypes
        '
        Me.mnuFeatureTypes.Index = 1
        Me.mnuFeatureTypes.Text = "Feature &Types"
        '
        'mnuSort
        '
        Me.mnuSort.Index = 2
        Me.mnuSort.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSortNameAscending, Me.mnuSortNumberAscending, Me.mnuSortNameDescending, Me.mnuSortNumberDescending})
        Me.mnuSort.Text = "&Sort Roads By"
        '
        'mnuSortNameAscending
        '
        Me.mnuSortNameAscending.Index = 0
        Me.mnuSortNameAscending.RadioCheck = True
        Me.mnuSortNameAscending.Text = "Road Name (A-Z)"
        '
        'mnuSortNumberAscending
        '
        Me.mnuSortNumberAscending.Index = 1
        Me.mnuSortNumberAscending.RadioCheck = True
        Me.mnuSortNumberAscending.Text = "Road Number (Ascending)"
        '
        'mnuSortNameDescending
        '
        Me.mnuSortNameDescending.Index = 2
        Me.mnuSortNameDescending.RadioCheck = True
        Me.mnuSortNameDescending.Text = "Road Name (Z-A)"
        '
        'mnuSortNumberDescending
        '
        Me.mnuSortNumberDescending.Index = 3
        Me.mnuSortNumberDescending.RadioCheck = True
        Me.mnuSortNumberDescending.Text = "Road Number (Descending)"
        '
        'mnuInventory
        '
        Me.mnuInventory.Index = 2
        Me.mnuInventory.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew})
        Me.mnuInventory.Text = "&Inventory"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.Text = "&New..."
        '
        'mnuSync
        '
        Me.mnuSync.Index = 3
        Me.mnuSync.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDownload, Me.mnuUpload})
        Me.mnuSync.Text = "&Sync"
        '
        'mnuDownload
        '
        Me.mnuDownload.Index = 0
        Me.mnuDownload.Text = "&Download..."
        '
        'mnuUpload
        '
        Me.mnuUpload.Index = 1
        Me.mnuUpload.Text = "&Upload..."
        '
        'tbrMain
        '
        Me.tbrMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbrMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFilterOn, Me.tbbFilterOff})
        Me.tbrMain.DropDownArrows = True
        Me.tbrMain.Location = New System.Drawing.Point(0, 0)
        Me.tbrMain.Name = "tbrMain"
        Me.tbrMain.ShowToolTips = True
        Me.tbrMain.Size = New System.Drawing.Size(1100, 28)
        Me.tbrMain.TabIndex = 0
        Me.tbrMain.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbbFilterOn
        '
        Me.tbbFilterOn.Name = "tbbFilterOn"
        Me.tbbFilterOn.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbFilterOn.Text = "Filter On"
        Me.tbbFilterOn.ToolTipText = "Filter the road list"
        '
        'tbbFilterOff
        '
        Me.tbbFilterOff.Name = "tbbFilterOff"
        Me.tbbFilterOff.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbFilterOff.Text = "Filter Off"
        Me.tbbFilterOff.ToolTipText = "List all roads"
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 818)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpMessage, Me.sbpInvType, Me.sbpValidation})
        Me.sbMain.ShowPanels = True
        Me.sbMain.Size = New System.Drawing.Size(1100, 22)
        Me.sbMain.TabIndex = 3
        '
        'sbpMessage
        '
        Me.sbpMessage.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpMessage.Name = "sbpMessage"
        Me.sbpMessage.Width = 683
        '
        'sbpInvType
        '
        Me.sbpInvType.Name = "sbpInvType"
        Me.sbpInvType.Width = 150
        '
        'sbpValidation
        '
        Me.sbpValidation.Name = "sbpValidation"
        Me.sbpValidation.Width = 250
        '
        'ilsStatusImages
        '
        Me.ilsStatusImages.ImageStream = CType(resources.GetObject("ilsStatusImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsStatusImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'FeatureSelector
        '
        Me.FeatureSelector.Dock = System.Windows.Forms.DockStyle.Left
        Me.FeatureSelector.Location = New System.Drawing.Point(0, 28)
        Me.FeatureSelector.Name = "FeatureSelector"
        Me.FeatureSelector.Size = New System.Drawing.Size(360, 790)
        Me.FeatureSelector.TabIndex = 1
        '
        'splMain
        '
        Me.splMain.Location = New System.Drawing.Point(360, 28)
        Me.splMain.Name = "splMain"
        Me.splMain.Size = New System.Drawing.Size(3, 790)
        Me.splMain.TabIndex = 2
        Me.splMain.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 840)
        Me.Controls.Add(Me.splMain)
        Me.Controls.Add(Me.FeatureSelector)
        Me.Controls.Add(Me.sbMain)
        Me.Controls.Add(Me.tbrMain)
        Me.IsMdiContainer = True
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "SignRate"
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpInvType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatabaseConnection As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFeatureTypes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSort As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortNameAscending As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortNumberAscending As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortNameDescending As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortNumberDescending As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInventory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSync As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDownload As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpload As System.Windows.Forms.MenuItem
    Friend WithEvents tbrMain As System.Windows.Forms.ToolBar
    Friend WithEvents tbbFilterOn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbFilterOff As System.Windows.Forms.ToolBarButton
    Friend WithEvents sbMain As System.Windows.Forms.StatusBar
    Friend WithEvents sbpMessage As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpInvType As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpValidation As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ilsStatusImages As System.Windows.Forms.ImageList
    Friend WithEvents FeatureSelector As SignRateControlLib.FeatureSelector
    Friend WithEvents splMain As System.Windows.Forms.Splitter
End Class
