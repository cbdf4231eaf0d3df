' Lists the inventory types the user may create in a combobox, built at load from an in-memory
' table filtered to rows whose access column is nonzero; if none remain the form explains and
' closes, otherwise it shows itself and callers read the chosen abbreviation through
' SelectedInventory.
Imports SignRateClassLib

Public Class frmNewInventory
    Private Const securityLvl As String = "SecurityLevel"
    Private Const securityAccess As String = "HasAccess"

    Public ReadOnly Property SelectedInventory() As String
        Get
            ' SelectedIndex -1 means nothing is chosen, so callers get an empty string instead of
            ' the bound Abbr value.
            If cboInventories.SelectedIndex <> -1 Then
                Return cboInventories.SelectedValue.ToString
            Else
                Return ""
            End If
        End Get
    End Property

    Private Sub frmNewInventory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dt As New DataTable("InventoryItems")
        Dim cols(1) As DataColumn

        'setup the form
        Me.SendToBack()
        ' The form stays hidden, behind other windows and with layout suspended until the access
        ' check passes.
        Me.Visible = False
        Me.SuspendLayout()
        Try
            'setup datatable to hold list of valid inventories

            'define abbr column and set PK
            cols(0) = dt.Columns.Add("Abbr")

            'define name column
            dt.Columns.Add("Name")

            'define security column
            dt.Columns.Add(securityAccess).DefaultValue = 0
            ' The access column defaults to 0, so a row added with only Abbr and Name takes 0
            ' there.
            dt.PrimaryKey = cols

            'add inventory rows
            dt.Rows.Add("SI", "Sign")

            'populate combobox with valid entries
            cboInventories.DataSource = New DataView(dt, securityAccess & " <> 0", securityAccess, DataViewRowState.CurrentRows)
            ' Users see Name, while SelectedValue, and so SelectedInventory, returns Abbr.
            cboInventories.DisplayMember = "Name"
            cboInventories.ValueMember = "Abbr"

            'no valid inventories available
            If (CType(cboInventories.DataSource, DataView)).Count = 0 Then
                Dim strErrorMsg As String
                strErrorMsg = "You do not have rights to create a new inventory at this time." _
                & " Please contact your supervisor."
                MsgBox(strErrorMsg)
                ' Exiting after Close skips the show steps below.
                Me.Close()
                Exit Sub
            End If

            Me.BringToFront()
            Me.Visible = True
            Me.ResumeLayout()
            Exit Sub

        Catch ex As Exception
            ' The error is logged with form and method context, then rethrown.
            SignRateData.LogException(New MobilityException("Error occurred loading new inventory form.", ex, "frmNewInventory", "frmNewInventory_Load(sender, e)"))
            Throw ex
        End Try
    End Sub
End Class
