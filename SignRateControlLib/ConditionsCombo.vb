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

    ''' <summary>
    ''' A combo mirrored by index may be set before it has been connected to its rows (it waits for
    ''' its form's BindingContext); it connects to them first.
    ''' </summary>
    Public Overrides Property SelectedIndex() As Integer
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            If value >= Items.Count AndAlso BindingContext IsNot Nothing Then OnBindingContextChanged(EventArgs.Empty)
            MyBase.SelectedIndex = value
        End Set
    End Property

End Class
