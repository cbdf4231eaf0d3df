Public Class ConditionsCombo

    Public Sub New()
        MyBase.New(System.Type.GetType("System.Byte"))
        InitializeComponent()
        ' Keys are the tinyint condition columns' values. The same rows in every instance, so two
        ' combos on one column can mirror by index.
        Me.AddRow(CByte(1), "Good")
        Me.AddRow(CByte(2), "Fair")
        Me.AddRow(CByte(3), "Poor")
    End Sub

End Class
