''' <summary>
''' Builds the base combo with string keys by passing the String type to its constructor. It then
''' adds thirteen sides keyed by letter codes such as N, NE, L or O, and sets a 100-pixel drop-down
''' and a 90 by 24 size.
''' </summary>
Public Class SideOfRoadCombo

    Public Sub New()
        MyBase.New(Type.GetType("System.String"))
        InitializeComponent()
        Me.AddRow("N", "North")
        Me.AddRow("S", "South")
        Me.AddRow("E", "East")
        Me.AddRow("W", "West")
        Me.AddRow("NE", "Northeast")
        Me.AddRow("SE", "Southeast")
        Me.AddRow("SW", "Southwest")
        Me.AddRow("NW", "Northwest")
        Me.AddRow("L", "Left")
        Me.AddRow("R", "Right")
        Me.AddRow("B", "Both")
        Me.AddRow("C", "Center")
        Me.AddRow("O", "Overhead")
        Me.dropWidth = 100 'calc with proportional font
        Me.mySize = New Size(90, 24)
    End Sub

End Class
