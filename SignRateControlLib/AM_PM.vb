''' <summary>
''' The AM/PM spinner of TimeInput: the up and down arrows (or the first letter) switch between the
''' two halves of the day.
''' </summary>
Public Class AM_PM
    Inherits DomainUpDown
    Implements System.ComponentModel.ISupportInitialize

    Public Enum TimeOfDay
        AM
        PM
    End Enum

    Public Sub New()
        MyBase.New()
        Items.Add("AM")
        Items.Add("PM")
        [ReadOnly] = True
        Wrap = True
        SelectedIndex = TimeOfDay.AM
    End Sub

    Public Property TOD() As TimeOfDay
        Get
            Return CType(SelectedIndex, TimeOfDay)
        End Get
        Set(ByVal value As TimeOfDay)
            SelectedIndex = value
        End Set
    End Property

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
