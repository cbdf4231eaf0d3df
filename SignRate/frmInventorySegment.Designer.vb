Partial Class frmInventorySegment

#Region " Windows Form Designer generated code "

    ''' <exclude/>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <exclude/>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpReference = New System.Windows.Forms.GroupBox()
        Me.txtTo = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.Label()
        Me.txtRoadName = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblRoadName = New System.Windows.Forms.Label()
        Me.txtToMilepost = New System.Windows.Forms.TextBox()
        Me.txtFromMilepost = New System.Windows.Forms.TextBox()
        Me.lblToMilePost = New System.Windows.Forms.Label()
        Me.lblFromMilePost = New System.Windows.Forms.Label()
        Me.lblRoadNumber = New System.Windows.Forms.Label()
        Me.txtRoadNumber = New System.Windows.Forms.TextBox()
        Me.grpReference.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReference
        '
        Me.grpReference.Controls.Add(Me.txtTo)
        Me.grpReference.Controls.Add(Me.txtFrom)
        Me.grpReference.Controls.Add(Me.txtRoadName)
        Me.grpReference.Controls.Add(Me.lblTo)
        Me.grpReference.Controls.Add(Me.lblFrom)
        Me.grpReference.Controls.Add(Me.lblRoadName)
        Me.grpReference.Controls.Add(Me.txtFromMilepost)
        Me.grpReference.Controls.Add(Me.lblToMilePost)
        Me.grpReference.Controls.Add(Me.lblFromMilePost)
        Me.grpReference.Controls.Add(Me.lblRoadNumber)
        Me.grpReference.Controls.Add(Me.txtToMilepost)
        Me.grpReference.Controls.Add(Me.txtRoadNumber)
        Me.grpReference.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpReference.Location = New System.Drawing.Point(0, 0)
        Me.grpReference.Name = "grpReference"
        Me.grpReference.Size = New System.Drawing.Size(658, 113)
        Me.grpReference.TabIndex = 8
        Me.grpReference.TabStop = False
        Me.grpReference.Text = "Reference Information"
        '
        'txtTo
        '
        Me.txtTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTo.Location = New System.Drawing.Point(304, 80)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTo.Size = New System.Drawing.Size(328, 20)
        Me.txtTo.TabIndex = 27
        '
        'txtFrom
        '
        Me.txtFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFrom.Location = New System.Drawing.Point(304, 56)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrom.Size = New System.Drawing.Size(328, 20)
        Me.txtFrom.TabIndex = 26
        '
        'txtRoadName
        '
        Me.txtRoadName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRoadName.Location = New System.Drawing.Point(304, 24)
        Me.txtRoadName.Name = "txtRoadName"
        Me.txtRoadName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRoadName.Size = New System.Drawing.Size(328, 20)
        Me.txtRoadName.TabIndex = 25
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(224, 80)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblTo.Size = New System.Drawing.Size(66, 14)
        Me.lblTo.TabIndex = 24
        Me.lblTo.Text = ":To"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(224, 56)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblFrom.Size = New System.Drawing.Size(66, 13)
        Me.lblFrom.TabIndex = 23
        Me.lblFrom.Text = ":From"
        '
        'lblRoadName
        '
        Me.lblRoadName.Location = New System.Drawing.Point(224, 24)
        Me.lblRoadName.Name = "lblRoadName"
        Me.lblRoadName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblRoadName.Size = New System.Drawing.Size(73, 14)
        Me.lblRoadName.TabIndex = 22
        Me.lblRoadName.Text = ":Road Name"
        '
        'txtToMilepost
        '
        Me.txtToMilepost.Location = New System.Drawing.Point(120, 80)
        Me.txtToMilepost.MaxLength = 6
        Me.txtToMilepost.Name = "txtToMilepost"
        Me.txtToMilepost.ReadOnly = True
        Me.txtToMilepost.Size = New System.Drawing.Size(61, 20)
        Me.txtToMilepost.TabIndex = 23
        Me.txtToMilepost.Text = ""
        '
        'txtFromMilepost
        '
        Me.txtFromMilepost.Location = New System.Drawing.Point(120, 56)
        Me.txtFromMilepost.MaxLength = 6
        Me.txtFromMilepost.Name = "txtFromMilepost"
        Me.txtFromMilepost.ReadOnly = True
        Me.txtFromMilepost.Size = New System.Drawing.Size(61, 20)
        Me.txtFromMilepost.TabIndex = 22
        Me.txtFromMilepost.Text = ""
        '
        'lblToMilePost
        '
        Me.lblToMilePost.Location = New System.Drawing.Point(24, 80)
        Me.lblToMilePost.Name = "lblToMilePost"
        Me.lblToMilePost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblToMilePost.Size = New System.Drawing.Size(87, 14)
        Me.lblToMilePost.TabIndex = 21
        Me.lblToMilePost.Text = ":To Milepost"
        '
        'lblFromMilePost
        '
        Me.lblFromMilePost.Location = New System.Drawing.Point(24, 56)
        Me.lblFromMilePost.Name = "lblFromMilePost"
        Me.lblFromMilePost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblFromMilePost.Size = New System.Drawing.Size(87, 13)
        Me.lblFromMilePost.TabIndex = 20
        Me.lblFromMilePost.Text = ":From Milepost"
        '
        'lblRoadNumber
        '
        Me.lblRoadNumber.Location = New System.Drawing.Point(24, 24)
        Me.lblRoadNumber.Name = "lblRoadNumber"
        Me.lblRoadNumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblRoadNumber.Size = New System.Drawing.Size(87, 14)
        Me.lblRoadNumber.TabIndex = 19
        Me.lblRoadNumber.Text = ":Road Number"
        '
        'txtRoadNumber
        '
        Me.txtRoadNumber.Location = New System.Drawing.Point(120, 24)
        Me.txtRoadNumber.MaxLength = 5
        Me.txtRoadNumber.Name = "txtRoadNumber"
        Me.txtRoadNumber.ReadOnly = True
        Me.txtRoadNumber.Size = New System.Drawing.Size(45, 20)
        Me.txtRoadNumber.TabIndex = 18
        Me.txtRoadNumber.Text = ""
        '
        'frmInventorySegment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(658, 654)
        Me.Controls.Add(Me.grpReference)
        Me.Name = "frmInventorySegment"
        Me.Controls.SetChildIndex(Me.grpReference, 0)
        Me.grpReference.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    ''' <exclude/>
    Protected WithEvents grpReference As System.Windows.Forms.GroupBox

    ''' <exclude/>
    Friend WithEvents lblTo As System.Windows.Forms.Label

    ''' <exclude/>
    Friend WithEvents lblFrom As System.Windows.Forms.Label

    ''' <exclude/>
    Friend WithEvents lblRoadName As System.Windows.Forms.Label

    ''' <exclude/>
    Protected WithEvents txtToMilepost As System.Windows.Forms.TextBox

    ''' <exclude/>
    Protected WithEvents txtFromMilepost As System.Windows.Forms.TextBox

    ''' <exclude/>
    Friend WithEvents lblToMilePost As System.Windows.Forms.Label

    ''' <exclude/>
    Friend WithEvents lblFromMilePost As System.Windows.Forms.Label

    ''' <exclude/>
    Friend WithEvents lblRoadNumber As System.Windows.Forms.Label

    ''' <exclude/>
    Protected WithEvents txtRoadNumber As System.Windows.Forms.TextBox

    ''' <exclude/>
    Protected WithEvents txtTo As System.Windows.Forms.Label

    ''' <exclude/>
    Protected WithEvents txtFrom As System.Windows.Forms.Label

    ''' <exclude/>
    Protected WithEvents txtRoadName As System.Windows.Forms.Label


#End Region

End Class
