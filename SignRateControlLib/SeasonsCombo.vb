''' <summary>
''' Fills the base combo with four seasons keyed 1 to 4, then sets the control size and drop-down
''' width to 80 pixels.
''' </summary>
Public Class SeasonsCombo

    Private Const NEW_WIDTH As Integer = 80
    Private Const NEW_HEIGHT As Integer = 80

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.AddRow(1, "Spring")
        Me.AddRow(2, "Summer")
        Me.AddRow(3, "Fall")
        Me.AddRow(4, "Winter")
        Me.mySize = New Size(NEW_WIDTH, NEW_HEIGHT)
        Me.DropDownWidth = NEW_WIDTH
    End Sub

End Class
