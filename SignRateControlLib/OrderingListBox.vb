''' <summary>
''' Lets the user reorder the rows of a DataView shown in a list box by writing positions into the
''' column named by OrderMember. Whenever the data source or OrderMember is set, every row is
''' renumbered from zero in the view's current order. The scroll arrows swap the selected row's
''' number with its neighbour's number and move the selection to the neighbour's index. Nothing
''' happens unless the source's type is exactly DataView and OrderMember is set.
''' </summary>
Public Class OrderingListBox

    Private _orderMember As String
    Public Property OrderMember() As String
        Get
            Return _orderMember
        End Get
        Set(ByVal Value As String)
            _orderMember = Value
            ' Setting the member renumbers the rows at once, since a data source may already be
            ' bound.
            If Not IsNothing(Value) Then
                Me.orderListBox_DataSourceChanged(Me.orderListBox, New EventArgs)
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub orderListBox_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles orderListBox.DataSourceChanged
        ' GetType Is compares exact types, so a source of any type derived from DataView is left
        ' alone.
        If Not IsNothing(Me.orderListBox.DataSource) AndAlso (Me.orderListBox.DataSource.GetType Is GetType(DataView)) And (Not IsNothing(_orderMember)) Then
            Dim ListView As DataView = CType(Me.orderListBox.DataSource, DataView)
            ' Each row's order value becomes its position in the view, so a three-row view ends up
            ' with 0, 1, 2. The rows are taken first, as each write may sort the view anew.
            Dim rows() As DataRow = (From view As DataRowView In ListView Select view.Row).ToArray()
            For index As Integer = ListView.Count - 1 To 0 Step -1
                rows(index)(Me.OrderMember) = index
            Next
            ' Ending the current edit commits the new numbers through the binding.
            Me.BindingContext(ListView).EndCurrentEdit()
        End If
    End Sub

    Private Sub scrollArrows_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles orderArrows.Scroll
        If Not IsNothing(Me.orderListBox.DataSource) AndAlso (Me.orderListBox.DataSource.GetType Is GetType(DataView)) And (Not IsNothing(_orderMember)) Then
            Dim ListView As DataView = CType(Me.orderListBox.DataSource, DataView)
            Dim CurrentRow As Integer = Me.orderListBox.SelectedIndex

            Select Case e.Type
                Case ScrollEventType.SmallIncrement
                    If CurrentRow >= 0 AndAlso Me.orderListBox.SelectedIndex < (Me.orderListBox.Items.Count - 1) Then

                        Dim ListRow1 As DataRowView = ListView(CurrentRow)
                        Dim ListRow2 As DataRowView = ListView(CurrentRow + 1)
                        ' Binding is suspended around the two writes and resumed only after both
                        ' rows hold their new numbers.
                        Me.BindingContext(ListView).SuspendBinding()
                        ' For example, with rows numbered 0, 1, 2 and row 1 selected, the down
                        ' arrow gives row 2 the number 1 and row 1 the number 2, then selects
                        ' index 2.
                        ListRow2(Me.OrderMember) = CurrentRow
                        ListRow1(Me.OrderMember) = CurrentRow + 1
                        Me.BindingContext(ListView).ResumeBinding()

                        Me.orderListBox.SelectedIndex = CurrentRow + 1

                    End If

                Case ScrollEventType.SmallDecrement
                    ' Index 0 has no row above it, so the up arrow does nothing there, just as the
                    ' down arrow stops at the last item.
                    If Me.orderListBox.SelectedIndex > 0 Then

                        Dim ListRow1 As DataRowView = ListView(CurrentRow)
                        Dim ListRow2 As DataRowView = ListView(CurrentRow - 1)
                        Me.BindingContext(ListView).SuspendBinding()
                        ListRow2(Me.OrderMember) = CurrentRow
                        ListRow1(Me.OrderMember) = CurrentRow - 1
                        Me.BindingContext(ListView).ResumeBinding()

                        Me.orderListBox.SelectedIndex = CurrentRow - 1

                    End If
            End Select
        End If
    End Sub
End Class
