Option Strict On
Option Explicit On

''' <summary>
''' A grid column that holds a lookup table's key: it shows the lookup's description for the row's
''' key and edits the key with a drop-down list. An empty choice stores DBNull.
''' </summary>
Public Class DataGridForeignKeyComboBoxColumn
  Inherits DataGridTextBoxColumn

  ''' <summary>
  ''' The view over the lookup table serves both as the hidden combo's item list and as the rows
  ''' DisplayText searches, so both see the same lookup rows.
  ''' </summary>
  Private _lookup As DataView
  Private _displayMember As String
  Private _valueMember As String
  ''' <summary>
  ''' One hidden combo edits every cell of the column. SetDataGridInColumn places it among the
  ''' grid's controls, and Edit moves it over the cell being edited.
  ''' </summary>
  Private WithEvents _combo As New ComboBox
  ''' <summary>
  ''' Edit sets this flag and Commit or Abort clears it. Commit writes a value only while it is set.
  ''' </summary>
  Private _editing As Boolean = False

  Public Sub New(ByVal lookupTable As DataTable, ByVal displayMember As String, ByVal valueMember As String)
    MyBase.New()
    ' The combo gets its own BindingContext so that its list connects to the view's rows without
    ' waiting for a form.
    _lookup = New DataView(lookupTable)
    _displayMember = displayMember
    _valueMember = valueMember
    _combo.DropDownStyle = ComboBoxStyle.DropDownList
    _combo.Visible = False
    _combo.BindingContext = New BindingContext
    _combo.DisplayMember = displayMember
    _combo.ValueMember = valueMember
    _combo.DataSource = _lookup
  End Sub

  ''' <summary>
  ''' The lookup's description for a key, or Nothing when the key is not in the lookup.
  ''' </summary>
  Public Function DisplayText(ByVal key As Object) As String
    If key Is Nothing OrElse key Is DBNull.Value Then Return Nothing
    For Each row As DataRowView In _lookup
      ' Equals fails between keys of different boxed types, such as Byte 2 and Int32 2, so the
      ' text comparison "2" = "2" still finds the row.
      If row(_valueMember).Equals(key) OrElse row(_valueMember).ToString() = key.ToString() Then Return row(_displayMember).ToString()
    Next
    Return Nothing
  End Function

  Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
    ' The cell shows the description in place of the key. A key missing from the lookup shows as
    ' DBNull, the same as an empty key.
    Dim text As String = DisplayText(MyBase.GetColumnValueAtRow(source, rowNum))
    If text Is Nothing Then Return DBNull.Value
    Return text
  End Function

  Protected Overloads Overrides Sub Edit( _
      ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, _
      ByVal instantText As String, ByVal cellIsVisible As Boolean)
    ' Nothing is shown for a read-only or hidden cell, so _editing stays False and the following
    ' Commit leaves the row untouched.
    If [readOnly] OrElse Me.ReadOnly OrElse Not cellIsVisible Then Return
    Dim key As Object = MyBase.GetColumnValueAtRow(source, rowNum)
    _combo.Bounds = bounds
    ' A NULL key clears the selection. Any other key selects the lookup row whose value member
    ' matches it.
    If key Is DBNull.Value Then
      _combo.SelectedIndex = -1
    Else
      _combo.SelectedValue = key
    End If
    _combo.Visible = True
    _combo.BringToFront()
    _combo.Focus()
    _editing = True
  End Sub

  Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
    If _editing Then
      _editing = False
      Dim key As Object = _combo.SelectedValue
      ' With no item chosen, SelectedValue is Nothing, and the cell stores DBNull.
      If key Is Nothing Then key = DBNull.Value
      ' The value is written only when it differs, so re-committing an unchanged key does not
      ' change the row.
      If Not key.Equals(MyBase.GetColumnValueAtRow(dataSource, rowNum)) Then SetColumnValueAtRow(dataSource, rowNum, key)
      _combo.Visible = False
    End If
    ' True is returned even when no edit was open, so the grid never stays stuck on the cell.
    Return True
  End Function

  Protected Overrides Sub Abort(ByVal rowNum As Integer)
    _editing = False
    _combo.Visible = False
  End Sub

  Protected Overrides Sub ConcedeFocus()
    ' Only the combo is hidden here. _editing stays set, so a later Commit still writes the chosen
    ' value.
    _combo.Visible = False
    MyBase.ConcedeFocus()
  End Sub

  Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
    MyBase.SetDataGridInColumn(value)
    ' When the column moves to another grid, the combo moves with it. A Nothing grid leaves it
    ' detached.
    If _combo.Parent IsNot Nothing Then _combo.Parent.Controls.Remove(_combo)
    If value IsNot Nothing Then value.Controls.Add(_combo)
  End Sub

  Private Sub _combo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles _combo.SelectionChangeCommitted
    ' A choice made by the user marks the cell as being edited, so the grid calls Commit when the
    ' edit ends.
    ColumnStartedEditing(_combo)
  End Sub
End Class
