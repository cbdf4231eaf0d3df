Partial Public Class frmFeatureList
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents clbFeatureList As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmFeatureList As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSelect As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.clbFeatureList = New System.Windows.Forms.CheckedListBox
        Me.cmFeatureList = New System.Windows.Forms.ContextMenu
        Me.cmnuClear = New System.Windows.Forms.MenuItem
        Me.cmnuSelect = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'clbFeatureList
        '
        Me.clbFeatureList.CheckOnClick = True
        Me.clbFeatureList.ContextMenu = Me.cmFeatureList
        Me.clbFeatureList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbFeatureList.Location = New System.Drawing.Point(0, 0)
        Me.clbFeatureList.Name = "clbFeatureList"
        Me.clbFeatureList.Size = New System.Drawing.Size(154, 214)
        Me.clbFeatureList.TabIndex = 0
        '
        'cmFeatureList
        '
        Me.cmFeatureList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuClear, Me.cmnuSelect})
        '
        'cmnuClear
        '
        Me.cmnuClear.Index = 0
        Me.cmnuClear.Text = "Clear All"
        '
        'cmnuSelect
        '
        Me.cmnuSelect.Index = 1
        Me.cmnuSelect.Text = "Select All"
        '
        'frmFeatureList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(154, 220)
        Me.Controls.Add(Me.clbFeatureList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFeatureList"
        Me.Text = "Select Features"
        Me.ResumeLayout(False)

    End Sub

End Class
