Partial Public MustInherit Class frmInventoryMilePost
    Inherits frmInventoryButtons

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents grpReference As System.Windows.Forms.GroupBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblRoadName As System.Windows.Forms.Label
    Protected WithEvents txtMilePost As System.Windows.Forms.TextBox
    Friend WithEvents lblMilePost As System.Windows.Forms.Label
    Friend WithEvents lblRoadNumber As System.Windows.Forms.Label
    Protected WithEvents txtRoadNumber As System.Windows.Forms.TextBox
    Protected WithEvents txtRoadName As System.Windows.Forms.Label
    Protected WithEvents txtLocation As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpReference = New System.Windows.Forms.GroupBox
        Me.txtLocation = New System.Windows.Forms.Label
        Me.txtRoadName = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblRoadName = New System.Windows.Forms.Label
        Me.lblRoadNumber = New System.Windows.Forms.Label
        Me.txtMilePost = New System.Windows.Forms.TextBox
        Me.txtRoadNumber = New System.Windows.Forms.TextBox
        Me.lblMilePost = New System.Windows.Forms.Label
        Me.grpReference.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReference
        '
        Me.grpReference.Controls.Add(Me.txtLocation)
        Me.grpReference.Controls.Add(Me.txtRoadName)
        Me.grpReference.Controls.Add(Me.lblLocation)
        Me.grpReference.Controls.Add(Me.lblRoadName)
        Me.grpReference.Controls.Add(Me.lblRoadNumber)
        Me.grpReference.Controls.Add(Me.txtMilePost)
        Me.grpReference.Controls.Add(Me.txtRoadNumber)
        Me.grpReference.Controls.Add(Me.lblMilePost)
        Me.grpReference.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpReference.Location = New System.Drawing.Point(0, 0)
        Me.grpReference.Name = "grpReference"
        Me.grpReference.Size = New System.Drawing.Size(658, 104)
        Me.grpReference.TabIndex = 8
        Me.grpReference.TabStop = False
        Me.grpReference.Text = "Reference Information"
        '
        'txtLocation
        '
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLocation.Location = New System.Drawing.Point(312, 64)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLocation.Size = New System.Drawing.Size(328, 20)
        Me.txtLocation.TabIndex = 23
        '
        'txtRoadName
        '
        Me.txtRoadName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRoadName.Location = New System.Drawing.Point(312, 32)
        Me.txtRoadName.Name = "txtRoadName"
        Me.txtRoadName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRoadName.Size = New System.Drawing.Size(328, 20)
        Me.txtRoadName.TabIndex = 22
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(256, 64)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLocation.Size = New System.Drawing.Size(54, 14)
        Me.lblLocation.TabIndex = 21
        Me.lblLocation.Text = "Location:"
        '
        'lblRoadName
        '
        Me.lblRoadName.Location = New System.Drawing.Point(240, 32)
        Me.lblRoadName.Name = "lblRoadName"
        Me.lblRoadName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblRoadName.Size = New System.Drawing.Size(72, 14)
        Me.lblRoadName.TabIndex = 20
        Me.lblRoadName.Text = "Road Name:"
        '
        'lblRoadNumber
        '
        Me.lblRoadNumber.Location = New System.Drawing.Point(16, 32)
        Me.lblRoadNumber.Name = "lblRoadNumber"
        Me.lblRoadNumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblRoadNumber.Size = New System.Drawing.Size(86, 14)
        Me.lblRoadNumber.TabIndex = 19
        Me.lblRoadNumber.Text = "Road Number:"
        '
        'txtMilePost
        '
        Me.txtMilePost.Location = New System.Drawing.Point(104, 64)
        Me.txtMilePost.Name = "txtMilePost"
        Me.txtMilePost.ReadOnly = True
        Me.txtMilePost.Size = New System.Drawing.Size(67, 20)
        Me.txtMilePost.TabIndex = 21
        '
        'txtRoadNumber
        '
        Me.txtRoadNumber.Location = New System.Drawing.Point(104, 32)
        Me.txtRoadNumber.MaxLength = 5
        Me.txtRoadNumber.Name = "txtRoadNumber"
        Me.txtRoadNumber.ReadOnly = True
        Me.txtRoadNumber.Size = New System.Drawing.Size(67, 20)
        Me.txtRoadNumber.TabIndex = 18
        '
        'lblMilePost
        '
        Me.lblMilePost.Location = New System.Drawing.Point(16, 64)
        Me.lblMilePost.Name = "lblMilePost"
        Me.lblMilePost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblMilePost.Size = New System.Drawing.Size(86, 14)
        Me.lblMilePost.TabIndex = 20
        Me.lblMilePost.Text = "MilePost:"
        '
        'frmInventoryMilePost
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(658, 654)
        Me.Controls.Add(Me.grpReference)
        Me.Name = "frmInventoryMilePost"
        Me.Controls.SetChildIndex(Me.grpReference, 0)
        Me.grpReference.ResumeLayout(False)
        Me.grpReference.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
