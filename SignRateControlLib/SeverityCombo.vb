''' <summary>
''' Fills the base combo with four percentage bands keyed 0 to 3 and sets a 55 by 24 size with a
''' matching drop-down width.
''' </summary>
Public Class SeverityCombo

    Private Const NEW_WIDTH As Integer = 55
    Private Const NEW_HEIGHT As Integer = 24

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.AddRow(0, "0 %")
        Me.AddRow(1, "1-9%  ")
        Me.AddRow(2, "10-24%")
        Me.AddRow(3, "25% + ")
        Me.mySize = New Size(NEW_WIDTH, NEW_HEIGHT)
        Me.dropWidth = NEW_WIDTH
    End Sub

End Class
