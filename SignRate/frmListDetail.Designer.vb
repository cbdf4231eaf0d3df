Partial Public MustInherit Class frmListDetail

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Protected WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Protected WithEvents grpSearch As System.Windows.Forms.GroupBox
    Protected WithEvents txtSearchCriteria As System.Windows.Forms.TextBox
    Protected WithEvents lstAll As System.Windows.Forms.ListBox
    Friend WithEvents sbSecurity As System.Windows.Forms.StatusBar
    Friend WithEvents sbpName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpMessage As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents imgStatusBarImages As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmListDetail))
        Me.lstAll = New System.Windows.Forms.ListBox
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.txtSearchCriteria = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.sbSecurity = New System.Windows.Forms.StatusBar
        Me.sbpName = New System.Windows.Forms.StatusBarPanel
        Me.sbpMessage = New System.Windows.Forms.StatusBarPanel
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel
        Me.imgStatusBarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.grpSearch.SuspendLayout()
        CType(Me.sbpName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstAll
        '
        Me.lstAll.Location = New System.Drawing.Point(56, 120)
        Me.lstAll.Name = "lstAll"
        Me.lstAll.Size = New System.Drawing.Size(176, 277)
        Me.lstAll.TabIndex = 1
        '
        'grpSearch
        '
        Me.grpSearch.Controls.Add(Me.txtSearchCriteria)
        Me.grpSearch.Controls.Add(Me.btnClear)
        Me.grpSearch.Controls.Add(Me.btnSearch)
        Me.grpSearch.Controls.Add(Me.lblSearchCriteria)
        Me.grpSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSearch.Location = New System.Drawing.Point(56, 32)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(544, 64)
        Me.grpSearch.TabIndex = 0
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "Search"
        '
        'txtSearchCriteria
        '
        Me.txtSearchCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchCriteria.Location = New System.Drawing.Point(96, 24)
        Me.txtSearchCriteria.Name = "txtSearchCriteria"
        Me.txtSearchCriteria.Size = New System.Drawing.Size(200, 20)
        Me.txtSearchCriteria.TabIndex = 1
        Me.txtSearchCriteria.Text = ""
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(448, 24)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "C&lear"
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(368, 24)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "S&earch"
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchCriteria.Location = New System.Drawing.Point(8, 24)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(88, 23)
        Me.lblSearchCriteria.TabIndex = 0
        Me.lblSearchCriteria.Text = "Search Criteria:"
        Me.lblSearchCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'sbSecurity
        '
        Me.sbSecurity.Dock = System.Windows.Forms.DockStyle.None
        Me.sbSecurity.Location = New System.Drawing.Point(29, 0)
        Me.sbSecurity.Name = "sbSecurity"
        Me.sbSecurity.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpName, Me.sbpMessage, Me.sbpStatus})
        Me.sbSecurity.ShowPanels = True
        Me.sbSecurity.Size = New System.Drawing.Size(605, 22)
        Me.sbSecurity.SizingGrip = False
        Me.sbSecurity.TabIndex = 103
        '
        'sbpName
        '
        Me.sbpName.Width = 200
        '
        'sbpMessage
        '
        Me.sbpMessage.Width = 200
        '
        'sbpStatus
        '
        Me.sbpStatus.Width = 200
        '
        'imgStatusBarImages
        '
        Me.imgStatusBarImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgStatusBarImages.ImageStream = CType(resources.GetObject("imgStatusBarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgStatusBarImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmListDetail
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(658, 654)
        Me.ControlBox = True
        Me.Controls.Add(Me.sbSecurity)
        Me.Controls.Add(Me.lstAll)
        Me.Controls.Add(Me.grpSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmListDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List Detail Ancestor"
        Me.Controls.SetChildIndex(Me.grpSearch, 0)
        Me.Controls.SetChildIndex(Me.lstAll, 0)
        Me.Controls.SetChildIndex(Me.sbSecurity, 0)
        Me.grpSearch.ResumeLayout(False)
        CType(Me.sbpName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
