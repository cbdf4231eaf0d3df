''' <summary>
''' Filters a bound DataView by one chosen column and the typed text. Columns maps display text to
''' column names. AddColumn, RemoveColumn and ClearColumns change that map and rebuild the combo box
''' through ResetList, which then reapplies the filter. Setting DataSource or DataView installs the
''' view, limits it to current rows and rebuilds the list. Choosing a column sorts the view by it,
''' and every text or column change rebuilds RowFilter in UpdateRowFilter.
''' </summary>
Public Class ViewFilter
    Inherits System.Windows.Forms.UserControl

    Private _dataView As New DataView
    Public Property DataSource() As Object
        Get
            Return _dataView
        End Get
        Set(ByVal Value As Object)
            'reset the dataview
            If IsNothing(Value) = True Then
                _dataView = Nothing
            Else
                If Value.GetType Is GetType(DataTable) Then
                    ' A table is wrapped in a new view and a view is taken as given, both through
                    ' the DataView setter; any other type is ignored and the old view is kept.
                    DataView = New DataView(CType(Value, DataTable))
                End If
                If Value.GetType Is GetType(DataView) Then
                    DataView = CType(Value, DataView)
                End If
            End If

        End Set
    End Property
    Public Property DataView() As DataView
        Get
            Return _dataView
        End Get
        Set(ByVal Value As DataView)
            'reset the dataview
            If IsNothing(Value) = True Then
                _dataView = Nothing
            Else
                _dataView = Value
                _dataView.RowStateFilter = DataViewRowState.CurrentRows
                ResetList()
            End If

        End Set
    End Property
    Private Sub ResetList()
        Try
            cboFilterColumn.Items.Clear()
            ' Combo items are the display keys in Hashtable order, which is not the order the
            ' columns were added. With no columns, setting SelectedIndex to 0 throws, and the
            ' empty catch leaves the list empty.
            Dim o(Columns.Keys.Count - 1) As Object
            Columns.Keys.CopyTo(o, 0)
            cboFilterColumn.Items.AddRange(o)
            cboFilterColumn.SelectedIndex = 0
        Catch ex As Exception

        Finally
            ' Runs whether or not the list was filled, so the filter follows the current
            ' selection.
            UpdateRowFilter()
        End Try
    End Sub
    Dim _columns As New Hashtable
    Public Property Columns() As Hashtable
        Get
            Return _columns
        End Get
        Set(ByVal Value As Hashtable)
            _columns = Value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        InitControl()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub InitControl()
        cboFilterColumn.DropDownWidth = Width
        UpdateRowFilter()
    End Sub

    Private Sub cboFilterColumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterColumn.SelectedIndexChanged
        ' The selected display text is looked up in Columns to get the real column name to sort
        ' by.
        _dataView.Sort = CType(Columns(cboFilterColumn.Text), String)
        UpdateRowFilter()
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        UpdateRowFilter()
    End Sub

    Private Sub UpdateRowFilter()
        ' With the data source set to Nothing there is no view to filter.
        If _dataView Is Nothing Then Exit Sub
        Dim dc As DataColumn
        Dim dtype As Type
        Try
            If (IsNothing(txtFilter.Text) = False AndAlso txtFilter.Text.Length >= 1) AndAlso _
            IsNothing(cboFilterColumn.Text) = False Then
                ' The combo shows display text, so the map turns it back into the column name
                ' before the table lookup.
                dc = _dataView.Table.Columns(CType(Columns(cboFilterColumn.Text), String))
                dtype = dc.DataType
                If dtype Is GetType(String) Then
                    ' For example, "12" on a text column gives "[RoadNumber] like '%12%'", and on an
                    ' integer column it gives "[RoadNumber] = 12". Quotes in the text are doubled.
                    _dataView.RowFilter = String.Format("[{0}] like '%{1}%'", dc.ColumnName, txtFilter.Text.Replace("'", "''"))
                Else
                    _dataView.RowFilter = String.Format("[{0}] = {1}", dc.ColumnName, txtFilter.Text)
                End If
            Else
                _dataView.RowFilter = "true" 'if no valid criteria then show everything
            End If
        Catch ex As Exception
            _dataView.RowFilter = "false" 'something went wrong so show nothing
        End Try
    End Sub

    Public Sub AddColumn(ByVal column As String, Optional ByVal displayText As String = Nothing)
        If IsNothing(displayText) = True Then displayText = column
        ' Display text is the key, so adding a second column with the same display text makes
        ' Hashtable.Add throw.
        Columns.Add(displayText, column)
        ResetList()
    End Sub

    Public Sub RemoveColumn(ByVal column As String)
        ' Removes by display-text key, which equals the column name only when no display text was
        ' given to AddColumn.
        Columns.Remove(column)
        ResetList()
    End Sub

    Public Sub ClearColumns()
        Columns.Clear()
        ResetList()
    End Sub
End Class
