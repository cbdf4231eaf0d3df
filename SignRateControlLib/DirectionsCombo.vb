' Passes the String type to the base constructor and adds fifteen rows, each a short string code
' with its label, covering compass points, relative directions and combined ones such as "L&R",
' then sets dropWidth to 120 and mySize to 120 by 24.
Partial Public Class DirectionsCombo

  Public Sub New()
    ' This call is required by the Windows Form Designer.
    MyBase.New(System.Type.GetType("System.String"))
    InitializeComponent()

    AddRow("N", "North")
    AddRow("S", "South")
    AddRow("E", "East")
    AddRow("W", "West")
    AddRow("NE", "Northeast")
    AddRow("SE", "Southeast")
    AddRow("SW", "Southwest")
    AddRow("NW", "Northwest")
    AddRow("A", "Ahead")
    AddRow("B", "Back")
    AddRow("L", "Left")
    AddRow("R", "Right")
    AddRow("ALL", "All Directions")
    AddRow("L&R", "Both Left & Right")
    AddRow("A&B", "Both Ahead & Back")
    dropWidth = 120
    mySize = New System.Drawing.Size(120, 24)
  End Sub

End Class
