' Shows a dialog for choosing a maintenance activity code from the MaintenanceActivityNumberCode
' table of the supplied inventory's data set. Rows are filtered by the remove, install or
' inspection flag according to the action type given to the constructor. The chosen code's ID is
' kept in _id and exposed through SelectedMaintenanceActivityNumberID, with -1 meaning none.
' Closing with OK and no selection is cancelled and an error is shown.
Imports SignRate.Common

Public Class frmLocalActivityCodeSelector
    Inherits System.Windows.Forms.Form

    Public Enum ActionType
        Insert
        Delete
        Inspection
    End Enum

    Private _actionType As ActionType
    Private _maintenanceInventory As IMaintenanceInventory
    ''' <summary>
    ''' -1 means no code is selected; the caller reads the choice through
    ''' SelectedMaintenanceActivityNumberID.
    ''' </summary>
    Private _id As Integer = -1
    Private _codeView As DataView

    Public Sub New(ByVal Type As ActionType, ByVal Maintenance As IMaintenanceInventory)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _maintenanceInventory = Maintenance
        _actionType = Type
    End Sub

    Public ReadOnly Property SelectedMaintenanceActivityNumberID() As Integer
        Get
            Return _id
        End Get
    End Property

    Private Sub frmLocalActivityCodeSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A separate DataView holds this dialog's own row filter, so the table's default view is
        ' left untouched.
        _codeView = New DataView(_maintenanceInventory.DataSet.Tables("MaintenanceActivityNumberCode"))

        If _actionType = ActionType.Delete Then
            Me.Text = "Delete Inventory"
            _codeView.RowFilter = "RemoveFlag=true"
        ElseIf _actionType = ActionType.Insert Then
            Me.Text = "Install Inventory"
            _codeView.RowFilter = "InstallFlag=true"
        ElseIf _actionType = ActionType.Inspection Then
            Me.Text = "Inspect Inventory"
            _codeView.RowFilter = "InspectionFlag=true"
        End If


        With lstCodes
            .DataSource = _codeView
            .ValueMember = "MaintenanceActivityNumberID"
            .DisplayMember = "LocalActivityCode"
        End With

        ' The selection is cleared before the handler is attached, so the selection made by data
        ' binding never sets _id and the user must choose explicitly.
        lstCodes.SelectedIndex = -1
        AddHandler lstCodes.SelectedIndexChanged, AddressOf lstCodes_SelectedIndexChanged

    End Sub

    Private Sub lstCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If lstCodes.SelectedIndex = -1 Then
            _id = -1
        Else
            ' SelectedValue holds the MaintenanceActivityNumberID column, as set by ValueMember.
            _id = CType(lstCodes.SelectedValue, Integer)
        End If
    End Sub

    Private Sub frmLocalActivityCodeSelector_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Only an OK result is checked, so cancelling closes the dialog with _id still -1.
        If DialogResult = Windows.Forms.DialogResult.OK AndAlso _id = -1 Then
            e.Cancel = True
            MessageBox.Show("You must select a Maintenance Activity Number to continue.", "Invalid Action", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
