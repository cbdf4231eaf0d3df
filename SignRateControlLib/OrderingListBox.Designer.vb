Partial Public Class OrderingListBox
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
    Friend WithEvents orderArrows As System.Windows.Forms.VScrollBar
    Public WithEvents orderListBox As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.orderArrows = New System.Windows.Forms.VScrollBar
        Me.orderListBox = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'orderArrows
        '
        Me.orderArrows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.orderArrows.Location = New System.Drawing.Point(120, 0)
        Me.orderArrows.Name = "orderArrows"
        Me.orderArrows.Size = New System.Drawing.Size(16, 24)
        Me.orderArrows.TabIndex = 7
        '
        'orderListBox
        '
        Me.orderListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.orderListBox.Location = New System.Drawing.Point(0, 0)
        Me.orderListBox.Name = "orderListBox"
        Me.orderListBox.Size = New System.Drawing.Size(120, 95)
        Me.orderListBox.TabIndex = 0
        '
        'OrderingListBox
        '
        Me.Controls.Add(Me.orderArrows)
        Me.Controls.Add(Me.orderListBox)
        Me.Name = "OrderingListBox"
        Me.Size = New System.Drawing.Size(136, 96)
        Me.ResumeLayout(False)

    End Sub
End Class
