Partial Class ViewFilter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cboFilterColumn As System.Windows.Forms.ComboBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboFilterColumn = New System.Windows.Forms.ComboBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cboFilterColumn
        '
        Me.cboFilterColumn.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterColumn.Name = "cboFilterColumn"
        Me.cboFilterColumn.Size = New System.Drawing.Size(20, 21)
        Me.cboFilterColumn.TabIndex = 1
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.Location = New System.Drawing.Point(24, 0)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(96, 20)
        Me.txtFilter.TabIndex = 2
        Me.txtFilter.Text = ""
        '
        'ViewFilter
        '
        Me.Controls.Add(Me.cboFilterColumn)
        Me.Controls.Add(Me.txtFilter)
        Me.Name = "ViewFilter"
        Me.Size = New System.Drawing.Size(120, 24)
        Me.ResumeLayout(False)

    End Sub
End Class
