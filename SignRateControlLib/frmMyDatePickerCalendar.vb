''' <summary>
''' A pop-up form around a month calendar that re-raises the calendar's DateSelected event as its
''' own, passing the same sender and arguments.
''' </summary>
Public Class frmMyDatePickerCalendar

    Public Event DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub mcDate_DateSelected( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DateRangeEventArgs _
        ) Handles mcDate.DateSelected
        RaiseEvent DateSelected(sender, e)
    End Sub
End Class
