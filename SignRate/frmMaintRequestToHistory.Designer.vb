<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintRequestToHistory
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboReason As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBy As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMaintRequestToHistory))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboReason = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBy = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtMaintTime = New System.Windows.Forms.TextBox()
        Me.mdpMaintDate = New SignRateControlLib.MyDatePicker()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(648, 96)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(568, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Date:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(120, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 23)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Time:"
        '
        'lblCode
        '
        Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCode.Location = New System.Drawing.Point(216, 32)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(144, 48)
        Me.lblCode.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(216, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Activity Code:"
        '
        'cboReason
        '
        Me.cboReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason.Location = New System.Drawing.Point(368, 32)
        Me.cboReason.Name = "cboReason"
        Me.cboReason.Size = New System.Drawing.Size(121, 21)
        Me.cboReason.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(368, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Reason:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(496, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 23)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "By:"
        '
        'txtBy
        '
        Me.txtBy.Location = New System.Drawing.Point(496, 32)
        Me.txtBy.MaxLength = 75
        Me.txtBy.Name = "txtBy"
        Me.txtBy.Size = New System.Drawing.Size(72, 20)
        Me.txtBy.TabIndex = 4
        Me.txtBy.Text = ""
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(576, 32)
        Me.txtComment.MaxLength = 200
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(144, 48)
        Me.txtComment.TabIndex = 5
        Me.txtComment.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(576, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 23)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Comment:"
        '
        'txtMaintTime
        '
        Me.txtMaintTime.Location = New System.Drawing.Point(120, 32)
        Me.txtMaintTime.Name = "txtMaintTime"
        Me.txtMaintTime.Size = New System.Drawing.Size(88, 20)
        Me.txtMaintTime.TabIndex = 1
        Me.txtMaintTime.Text = ""
        '
        'mdpMaintDate
        '
        Me.mdpMaintDate.Location = New System.Drawing.Point(8, 32)
        Me.mdpMaintDate.Name = "mdpMaintDate"
        Me.mdpMaintDate.Size = New System.Drawing.Size(104, 20)
        Me.mdpMaintDate.TabIndex = 0
        Me.mdpMaintDate.Value = Nothing
        '
        'frmMaintRequestToHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(730, 126)
        Me.Controls.Add(Me.mdpMaintDate)
        Me.Controls.Add(Me.txtMaintTime)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtBy)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboReason)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintRequestToHistory"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Maintenance Activity"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtMaintTime As System.Windows.Forms.TextBox
    Friend WithEvents mdpMaintDate As SignRateControlLib.MyDatePicker
End Class
