''' <summary>
''' Fills the base combo with three access levels keyed 1 to 3, sets a 120 by 24 size and makes the
''' drop-down 120 pixels wide.
''' </summary>
Public Class SecurityLevelCombo

    Private Const NEW_WIDTH As Integer = 120
    Private Const NEW_HEIGHT As Integer = 24

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.AddRow(1, "No Access")
        Me.AddRow(2, "Read Only Access")
        Me.AddRow(3, "Read/Write Access")
        Me.mySize = New Size(NEW_WIDTH, NEW_HEIGHT)
        Me.dropWidth = NEW_WIDTH
    End Sub

End Class
