''' <summary>
''' A Boolean-keyed combo listing True as Yes and False as No, with mySize set to 75 by 24.
''' </summary>
Public Class YesNoCombo

    Private Const NEW_WIDTH As Integer = 75
    Private Const NEW_HEIGHT As Integer = 24

    Public Sub New()
        MyBase.New(System.Type.GetType("System.Boolean"))
        InitializeComponent()
        ' Keys are the bit column's Boolean values.
        Me.AddRow(True, "Yes")
        Me.AddRow(False, "No")
        Me.mySize = New Size(NEW_WIDTH, NEW_HEIGHT)
    End Sub

End Class
