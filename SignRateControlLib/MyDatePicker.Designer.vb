Partial Public Class MyDatePicker
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents btnDate As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MyDatePicker))
        Me.txtDate = New System.Windows.Forms.TextBox
        Me.btnDate = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtDate
        '
        Me.txtDate.AutoSize = False
        Me.txtDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDate.Location = New System.Drawing.Point(0, 0)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(104, 20)
        Me.txtDate.TabIndex = 0
        Me.txtDate.Text = ""
        '
        'btnDate
        '
        Me.btnDate.BackColor = System.Drawing.SystemColors.Control
        Me.btnDate.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDate.Image = CType(resources.GetObject("btnDate.Image"), System.Drawing.Image)
        Me.btnDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDate.Location = New System.Drawing.Point(104, 0)
        Me.btnDate.Name = "btnDate"
        Me.btnDate.Size = New System.Drawing.Size(24, 20)
        Me.btnDate.TabIndex = 1
        Me.btnDate.TabStop = False
        '
        'MyDatePicker
        '
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.btnDate)
        Me.Name = "MyDatePicker"
        Me.Size = New System.Drawing.Size(128, 20)
        Me.ResumeLayout(False)

    End Sub
End Class
