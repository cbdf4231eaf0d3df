' Offers three string codes, L, R and P, with a narrower box and drop-down than the base.
Imports SignRateClassLib
Public Class LeftRightCombo

    Sub New()
        MyBase.New(System.Type.GetType("System.String"))
        InitializeComponent()
		AddRow("L", "Left")
        AddRow("R", "Right")
		AddRow("P", "Perpendicular")
		dropWidth = 70
		mySize = New System.Drawing.Size(60, 24)
    End Sub

End Class
