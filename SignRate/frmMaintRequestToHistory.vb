' Shows one maintenance row in a dialog and moves it to history status. The constructor keeps the
' shared DataSet and the row, fills the reason lookup and the activity code label, binds the
' controls to the Maintenance table, and then moves the table's binding position onto that row so
' the controls edit it directly. OK checks the date, sets Status to history and sets the insert or
' update flags from the row's state. Cancel only ends the edit. The caller reads the result from
' DialogResult and the DataRow property.
Option Strict On
Option Explicit On
Imports SignRateClassLib

Public Class frmMaintRequestToHistory
    Private _maintenanceInventory As IMaintenanceInventory
    ''' <summary>
    ''' Must be a row of the DataSet's Maintenance table, because SynchData finds it by reference in
    ''' that table's view.
    ''' </summary>
    Private _rowToEdit As DataRow

    Public Sub New(ByVal MaintenanceInventory As IMaintenanceInventory, ByVal RowToEdit As DataRow)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _maintenanceInventory = MaintenanceInventory
        _rowToEdit = RowToEdit

        ToolTip1 = New System.Windows.Forms.ToolTip
        'add any initialization after the InitializeComponent() call.
        InitLookupBindings()
        InitMaintenanceBindings()
        SynchData()
    End Sub
    ''' <summary>
    ''' Returns the same row object the constructor received, edited in place and not copied.
    ''' </summary>
    Public ReadOnly Property DataRow() As DataRow
        Get
            Return _rowToEdit
        End Get
    End Property
    ''' <summary>
    ''' Finds the row by reference, not by key, in the table's view that the bindings follow. If it
    ''' is not found, Position is left where it was.
    ''' </summary>
    Private Sub SynchData()
        ' The count follows DefaultView order, which is the order the table's binding manager
        ' uses, so a sort or filter is respected. If the row is third in the view, Position
        ' becomes 2.
        Dim index As Integer = 0
        For Each row As DataRowView In _maintenanceInventory.DataSet.Tables("Maintenance").DefaultView
            If row.Row Is _rowToEdit Then
                Me.BindingContext(_maintenanceInventory.DataSet.Tables("Maintenance")).Position = index
                Exit For
            End If

            index = index + 1
        Next
    End Sub
    Private Sub InitLookupBindings()
        Try
            'setup lookups
            'reason
            BindingUtility.BindLookup(Me.cboReason, "Description", _
                                      "MaintenanceActivityReasonTypeID", _
                                      _maintenanceInventory.DataSet.Tables("MaintenanceActivityReasonCode"))
            Dim row As DataRow
            For Each row In _maintenanceInventory.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                ' IDs are compared as integers. A DBNull in either value makes CInt throw, which
                ' is then logged and rethrown.
                If CInt(row("MaintenanceActivityNumberID")) = CInt(_rowToEdit("MaintenanceActivityNumberID")) Then
                    ' If no code row matches, the label keeps its designer text.
                    Me.lblCode.Text = row("LocalActivityCode").ToString
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            ' The failure is logged and then rethrown, so the constructor fails and no half-bound
            ' form is shown.
            Dim sdex As New MobilityException(ex.Message, ex, _
                                              "frmMaintRequestToHistory.vb", _
                                              "InitLookupBindings()", _
                                              "Failed binding lookups.")
            SignRateData.LogException(sdex)
            Throw ex
        End Try

    End Sub
    Private Sub InitMaintenanceBindings()
        Try
            'setup data binding
            BindingUtility.AddBinding(Me.mdpMaintDate, "Value", _
                                      _maintenanceInventory.DataSet.Tables("Maintenance"), _
                                      "MaintenanceDate", _
                                      New System.Windows.Forms.ConvertEventHandler(AddressOf BindingUtility.FormatDateTimeToShortDateString), _
                                      New System.Windows.Forms.ConvertEventHandler(AddressOf BindingUtility.ParseTextNull))

            BindingUtility.AddBinding(Me.txtMaintTime, "Text", _
                                      _maintenanceInventory.DataSet.Tables("Maintenance"), _
                                      "MaintenanceTime", _
                                      New System.Windows.Forms.ConvertEventHandler(AddressOf BindingUtility.FormatDateTimeToShortTimeString), _
                                      New System.Windows.Forms.ConvertEventHandler(AddressOf BindingUtility.ParseTextNull))

            ' SelectedValue matches on MaintenanceActivityReasonTypeID, the value member set for
            ' cboReason in InitLookupBindings.
            BindingUtility.AddBinding(Me.cboReason, "SelectedValue", _
                                      _maintenanceInventory.DataSet.Tables("Maintenance"), _
                                      "MaintenanceActivityReasonTypeID", Nothing, Nothing)

            BindingUtility.AddBinding(Me.txtBy, "Text", _
                                      _maintenanceInventory.DataSet.Tables("Maintenance"), _
                                      "MaintenanceBy", Nothing, Nothing)

            BindingUtility.AddBinding(Me.txtComment, "Text", _
                                      _maintenanceInventory.DataSet.Tables("Maintenance"), _
                                      "ActivityComment", Nothing, Nothing)
        Catch ex As System.Exception
            Dim sdex As New MobilityException(ex.Message, ex, _
                                              "frmMaintRequestToHistory.vb", _
                                              "InitMaintenanceBindings()", _
                                              "Failed binding data controls.")
            SignRateData.LogException(sdex)
            Throw ex
        End Try

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' EndEdit commits any pending edits rather than discarding them. Only the Cancel result
        ' tells the caller nothing was accepted.
        _rowToEdit.EndEdit()

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim isValid As Boolean = True


        ' IsDate is checked first so CDate cannot throw. Years 1960 through 2060 pass, and a date
        ' in 1959 fails.
        If IsDate(Me.mdpMaintDate.Value) AndAlso CDate(Me.mdpMaintDate.Value).Year > 1959 AndAlso CDate(Me.mdpMaintDate.Value).Year < 2061 Then
            SetControlValid(Me.mdpMaintDate, True)
        Else
            ' SetControlValid returns False here, so the control turns yellow with a tooltip and
            ' the form stays open.
            isValid = SetControlValid(Me.mdpMaintDate, False, "Maintenance Date is required.")
        End If

        If isValid Then
            _rowToEdit.Item("Status") = MaintenanceData.StatusType.History
            ' EndEdit has to come before RowState is read. A row that was Unchanged only becomes
            ' Modified once its edit is ended.
            _rowToEdit.EndEdit()
            ' Added rows are flagged for insert only and Modified rows for update. Any other state
            ' gets no flag change.
            If _rowToEdit.RowState = DataRowState.Added Then
                _rowToEdit.Item("DeleteFlag") = False
                _rowToEdit.Item("UpdateFlag") = False
                _rowToEdit.Item("InsertFlag") = True
            ElseIf _rowToEdit.RowState = DataRowState.Modified Then
                _rowToEdit.Item("UpdateFlag") = True
            End If
            ' Commits the flag values before the dialog closes.
            _rowToEdit.EndEdit()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Returns its valid argument so the caller can assign it. An empty message clears the tooltip,
    ''' and Color.Empty restores the default back color.
    ''' </summary>
    Private Function SetControlValid(ByVal ctl As System.Windows.Forms.Control, ByVal valid As Boolean, Optional ByVal msg As String = "") As Boolean
        Me.ToolTip1.SetToolTip(ctl, msg)
        If valid Then
            ctl.BackColor = Color.Empty
        Else
            ctl.BackColor = Color.Yellow
        End If
        Return valid
    End Function
End Class
