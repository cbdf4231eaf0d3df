' Fills the combo with seven weekdays keyed 1 for Monday through 7 for Sunday, then sets mySize to
' 75 by 100 and DropDownWidth to 75.
Partial Public Class DaysOfWeekCombo
  Const NEW_WIDTH As Integer = 75
  Const NEW_HEIGHT As Integer = 100

  Public Sub New()
    ' This call is required by the Windows Form Designer.
    MyBase.New()
    InitializeComponent()

    AddRow(1, "Monday")
    AddRow(2, "Tuesday")
    AddRow(3, "Wednesday")
    AddRow(4, "Thursday")
    AddRow(5, "Friday")
    AddRow(6, "Saturday")
    AddRow(7, "Sunday")
    mySize = New System.Drawing.Size(NEW_WIDTH, NEW_HEIGHT)
    DropDownWidth = NEW_WIDTH
  End Sub

End Class
