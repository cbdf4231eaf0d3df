Public Class UnboundTableCombo
   Inherits System.Windows.Forms.ComboBox

   'this does add the table items to the list, but the problem then is that the selectvalue
   'property is always -1 until something is displayed!

   Public Sub InitList(ByVal dView As DataView, ByVal DisplayMember As String)
      ' The rows the view shows, in its order.
      For Each oRow As DataRowView In dView
         Items.Add(oRow.Item(DisplayMember))
      Next
   End Sub

   Public Sub InitList(ByVal dTable As DataTable, ByVal DisplayMember As String)
      Dim oRow As DataRow
      For Each oRow In dTable.Rows
         ' Appends one item per row. Existing items are not cleared.
         Items.Add(oRow.Item(DisplayMember))
      Next
   End Sub

   Sub New()
      InitializeComponent()
   End Sub

   Protected Overrides Sub RefreshItem(ByVal index As Integer)
   End Sub

   Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)
   End Sub

End Class
