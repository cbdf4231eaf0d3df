''' <summary>
''' Class to be implemented by all inventory forms, used to set commonly used controls and functionality
''' </summary>
Public MustInherit Class frmInventoryButtons
    Inherits System.Windows.Forms.Form

#Region "Properties"
    Private _isReadOnly As Boolean
    Private WithEvents print As New Drawing.Printing.PrintDocument
    Friend Enum ImageIndex As Integer
        NoImage = -1
        WarningSign = 0
    End Enum

    Private pic As Bitmap

#End Region

#Region "Members"
    ''' <summary>
    ''' IInventory object holding bindable data
    ''' </summary>
    Protected data As IInventory
    ''' <summary>
    ''' Index in list of last selected tab
    ''' </summary>
    Protected lastSelectedIndex As Integer = 0
    ''' <summary>
    ''' Keep track if there is an unsaved clone
    ''' </summary>
    Private _unsavedClone As Boolean = False

#End Region

#Region "Methods"

    ''' <summary>
    ''' Validation of the form, to be implemented by children
    ''' </summary>
    Protected MustOverride Function IsValid() As Boolean

    ''' <summary>
    ''' Overloaded method override to set controls
    ''' </summary>
    Protected Function SetControlValid(ByVal ctl As Control, ByVal valid As Boolean) As Boolean
        ' The tooltip is cleared first so a field that has since been corrected loses its old
        ' message.
        Me.ToolTip1.SetToolTip(ctl, "")         'reset tooltip
        If valid = True Then                    'reset to default color if ok
            ' A Nothing color is Color.Empty, which makes the control return to its default
            ' background.
            ctl.BackColor = Nothing
        Else
            ctl.BackColor = System.Drawing.Color.Yellow
        End If
        Return valid
    End Function

    ''' <summary>
    '''  Overloaded method override to set controls with tooltip message
    ''' </summary>
    Protected Function SetControlValid(ByVal ctl As Control, ByVal valid As Boolean, ByVal toolTip As String) As Boolean
        valid = SetControlValid(ctl, valid)
        If valid = False Then                       'only set tooltip message if there is an error
            Me.ToolTip1.SetToolTip(ctl, toolTip)
        End If
        Return valid
    End Function

    ''' <summary>
    ''' Event raised when there is a validation message to display 
    ''' </summary>
    Public Shared Event ValidationMessage(ByVal message As String)

    ''' <summary>
    ''' Event raised when feature tree needs to be refreshed
    ''' </summary>
    Public Shared Event RefreshFeatureTree(ByVal expanded As Boolean, ByVal refreshRoadList As Boolean)

    ''' <summary>
    ''' Raise event to cause tree to refresh
    ''' </summary>
    Protected Sub RaiseEventRefreshFeatureTree(ByVal expanded As Boolean, ByVal refreshRoadList As Boolean)
        ' These events are Shared, so one handler added by the main window receives them from
        ' every inventory form.
        RaiseEvent RefreshFeatureTree(expanded, refreshRoadList)
    End Sub

    ''' <summary>
    ''' Raise event to supply a validation message
    ''' </summary>
    Protected Sub RaiseEventValidationMessage(ByVal message As String)
        RaiseEvent ValidationMessage(message)
    End Sub

    ''' <summary>
    ''' Readonly property to query if there is an existing unsaved clone
    ''' </summary>
    Public ReadOnly Property UnsavedClone() As Boolean
        Get
            Return _unsavedClone
        End Get
    End Property

    ''' <summary>
    ''' Overloaded method to set form readonly
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
            ' Only Delete, Clone and Save change here. Close and Print stay enabled.
            If value Then
                Me.btnDelete.Enabled = False
                Me.btnClone.Enabled = False
                Me.btnSave.Enabled = False
            Else
                Me.btnDelete.Enabled = True
                Me.btnClone.Enabled = True
                Me.btnSave.Enabled = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Test for unsaved changes in the dataset
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Dim iHasChanges As Boolean = False
            ' A form whose data never loaded has nothing to save.
            If data Is Nothing Then Return False

            If Not data Is Nothing Then
                If data.DataSet.Tables(0) IsNot Nothing AndAlso data.DataSet.Tables(0).Rows.Count > 0 Then
                    ' Edits still pending in the bound row are not yet in the table, so GetChanges
                    ' would miss them without this EndEdit.
                    data.DataSet.Tables(0).Rows(0).EndEdit()       'end edit if was currently editing
                    Dim dtModified As DataTable = data.DataSet.Tables(0).GetChanges(DataRowState.Modified)
                    If dtModified IsNot Nothing Then
                        ' A row stays Modified even when an edit is typed back to its old value,
                        ' for example "A" changed to "B" and then back to "A". Comparing values
                        ' per column reports no change in that case, so the user is not prompted
                        ' for nothing.
                        Dim dtOriginal As New DataTable
                        dtOriginal = data.DataSet.Tables(0).Clone
                        For Each dr As DataRow In dtModified.Rows
                            dtOriginal.ImportRow(dr)
                            ' ImportRow keeps both the original and current versions of the row,
                            ' so rejecting the copy yields the values as last loaded or saved
                            ' without touching the bound table.
                            dtOriginal.RejectChanges()          '(Undo the modification to get the original row values to compare against)
                            Dim drOld As DataRow = dtOriginal.Rows(dtOriginal.Rows.Count - 1)
                            For Each col As DataColumn In dtModified.Columns
                                If dr.Item(col.ColumnName) Is DBNull.Value Then
                                    If Not drOld.Item(col.ColumnName) Is DBNull.Value Then iHasChanges = True 'null and not null, must be different
                                ElseIf drOld.Item(col.ColumnName) Is DBNull.Value Then
                                    iHasChanges = True                      'not null and null, must be different
                                Else                                        'fetch type of field, convert for compare
                                    Dim valNew As Object = dr.Item(col.ColumnName)
                                    Dim valOld As Object = drOld.Item(col.ColumnName)
                                    Dim tc As TypeCode
                                    tc = Nothing
                                    ' convert it
                                    If valOld.GetType().Name.Equals(System.TypeCode.DateTime.ToString) Then
                                        If CDate(valNew) <> CDate(valOld) Then iHasChanges = True
                                    Else
                                        If CStr(valOld).Equals(CStr(valNew)) = False Then iHasChanges = True
                                    End If
                                End If
                            Next
                            drOld = Nothing
                        Next
                        If iHasChanges = False Then dtModified = Nothing
                    End If
                End If
            End If

            Dim dt As DataTable = data.DataSet.Tables(0).GetChanges(DataRowState.Added)         'test for unsaved additions
            If dt IsNot Nothing Then iHasChanges = True

            ' In this table any change counts, including added and deleted rows. The first table
            ' is checked only for modified and added rows.
            If data.DataSet.Tables("Maintenance") IsNot Nothing Then        'always false if no maintenance table
                If data.DataSet.Tables("Maintenance").GetChanges IsNot Nothing Then
                    iHasChanges = True
                End If
            End If

            Return iHasChanges
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    '''  Constructor override to set controls
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Override to set forward tab to the feature selector.
    ''' Also used to delete prompt based on current values.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        ' Save has the highest tab index in the panel. Tab forward from it moves to the main
        ' window's feature selector instead of wrapping to the first field. Returning True stops
        ' the base class from moving focus again.
        If Me.ActiveControl Is btnSave AndAlso forward Then
            'capture the tab from the save button to the feature selector
            If Me.MdiParent IsNot Nothing Then
                ' The MDI parent is cast to frmMain, so any other parent type throws
                ' InvalidCastException.
                CType(Me.MdiParent, frmMain).FeatureSelector.Focus(True)
            Else
                MyBase.ProcessTabKey(forward)
            End If
            Return True
        Else
            Return MyBase.ProcessTabKey(forward)
        End If
    End Function

    ''' <summary>
    ''' Capture delete/backspace keys to delete current value from combo boxes.
    ''' </summary>
    Protected Sub frmInventoryButtons_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview is set on the form, so these keys arrive here before the focused combo box
        ' handles them.
        If e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete Then
            If TypeOf Me.ActiveControl Is ComboBox Then     'pop value off editable comboboxes
                CType(Me.ActiveControl, ComboBox).DroppedDown = False
                CType(Me.ActiveControl, ComboBox).SelectedIndex = -1
                CType(Me.ActiveControl, ComboBox).SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    '''  Behavior for closing of form (declared with Handles so Sub-Classing doesn't remove the event handling!)
    ''' </summary>
    Protected Overridable Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' An unsaved clone takes priority over the normal unsaved-changes prompt. Yes calls
        ' DeleteClone before refreshing the tree, and No cancels the close.
        If _unsavedClone Then
            If MessageBox.Show("This cloned record is unsaved.  If you continue this record will be permantely removed from the database." _
                    & vbCrLf & "Are you sure you want to proceed?", "Unsaved changes", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                DeleteClone()
                RaiseEvent RefreshFeatureTree(True, False)
            Else
                e.Cancel = True
            End If
        ElseIf HasChanges AndAlso VerifyUnsavedChanges() = MsgBoxResult.No Then      'test for unsaved changes, dialog asking if should proceed
            e.Cancel = True
        ElseIf Not data Is Nothing Then                             'proceed to reject/end
            If Not data.DataSet.Tables(0) Is Nothing AndAlso data.DataSet.Tables(0).Rows.Count > 0 Then
                data.DataSet.Tables(0).Rows(0).EndEdit()           'end edit if was currently editing
                For Each dt As DataTable In data.DataSet.Tables     'reject any tables
                    ' RejectChanges on the dataset can fail while foreign key constraints exist
                    ' between its tables. The constraints stay cleared on this dataset afterwards.
                    dt.Constraints.Clear()      'TFS26926 Table.reject cannot be used if any of table has foreign key constraint
                Next
                data.DataSet.RejectChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dialog confirming that all unsaved changes will be lost
    ''' </summary>
    Public Function VerifyUnsavedChanges() As Integer
        ' The DialogResult is returned as an Integer, so callers compare it with MsgBoxResult
        ' values, where Yes is 6 and No is 7.
        Return MessageBox.Show("All unsaved changes in this inventory will be lost." & vbCrLf & _
                               "Are you sure you want to proceed?", "Unsaved changes", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
    End Function

    ''' <summary>
    ''' Clone the current inventory
    ''' </summary>
    Private Sub btnClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClone.Click
        ' Clone stays disabled until a valid save, so only one unsaved clone exists at a time. The
        ' flag is set before cloning.
        btnClone.Enabled = False
        _unsavedClone = True
        CloneInventory()
    End Sub

    ''' <summary>
    ''' Stub to be overriden in children for including additional error handling
    ''' </summary>
    Protected Overridable Sub DeleteClone()
    End Sub

    ''' <summary>
    ''' Clone the current inventory
    ''' </summary>
    Protected Overridable Sub CloneInventory()
        Try
            data.Clone()
        Catch ex As Exception
            If Me.MdiParent IsNot Nothing Then
                CType(Me.MdiParent, frmMain).updateInventoryMessage("Error cloning inventory.", -1)
            End If
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error cloning inventory.", ex, "frmInventoryButtons", "CloneInventory()"))
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Group single and multiple deletes
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If HasChanges Then          'must check for unsaved changes first.
            Dim syncResults As Integer = VerifyUnsavedChanges()
            If syncResults = MsgBoxResult.Yes Then
                DeleteInventory()
            End If
        Else
            DeleteInventory()
        End If
        ' A modal form closes with OK after the delete. Set here, not on the button, because Mono
        ' closes the form as soon as a button's DialogResult is set, before its Click handler runs.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Generic delete
    ''' </summary>
    Protected Overridable Sub DeleteInventory()
        Try
            If PreDelete() Then
                ' After a delete the form is hidden rather than closed, so the closing prompts for
                ' unsaved changes or clones do not run.
                data.Delete()

                'delete successful, do post delete
                Me.Hide()
                If Me.MdiParent IsNot Nothing Then
                    RaiseEvent RefreshFeatureTree(True, False)
                    RaiseEvent ValidationMessage(Nothing)
                    CType(Me.MdiParent, frmMain).updateInvTypeName("")
                    CType(Me.MdiParent, frmMain).updateInventoryMessage("Inventory item deleted.", -1)
                End If
            End If
        Catch ex As Exception
            If Me.MdiParent IsNot Nothing Then
                CType(Me.MdiParent, frmMain).updateInventoryMessage("Error deleting inventory.", -1)
            End If
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error deleting inventory.", ex, "frmInventoryButtons", "DeleteInventory()"))
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Group single and multiple saves
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'validate screen
        SaveInventory()
        ' Validity is checked again here because SaveInventory returns no result. The clone flag
        ' is cleared and Clone re-enabled only when the form validates and nothing is left
        ' unsaved, as after a PreSave veto or a failed save.
        If IsValid() AndAlso Not HasChanges Then
            btnClone.Enabled = True
            _unsavedClone = False        'clear any saved clone flag
        End If
        ' A modal form closes with OK after the save (as with Delete above).
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Generic save
    ''' </summary>
    Protected Overridable Sub SaveInventory()
        Try
            ' The order is validate, then let PreSave veto, then save, then report, and PostSave
            ' runs only after data.Save returns. Status messages appear only inside an MDI parent.
            If Not IsValid() Then
                If Me.MdiParent IsNot Nothing Then
                    CType(Me.MdiParent, frmMain).updateValidationMessage("Please correct the highlighted fields.")
                End If
            ElseIf PreSave() = False Then       'call presave method
                If Me.MdiParent IsNot Nothing Then
                    CType(Me.MdiParent, frmMain).updateValidationMessage("Inventory item not saved.")
                End If
            Else
                data.Save()
                If Me.MdiParent IsNot Nothing Then
                    CType(Me.MdiParent, frmMain).updateInventoryMessage("Inventory item saved.", 8)
                End If
                PostSave()
            End If
        Catch ex As Exception
            If Me.MdiParent IsNot Nothing Then
                CType(Me.MdiParent, frmMain).updateInventoryMessage("Error saving inventory.", -1)
            End If
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error saving inventory.", ex, "frmInventoryButtons", "SaveInventory()"))
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Generic method for validating tab control
    ''' </summary>
    Protected Sub SetInvalidTabs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'validate tabs on tab changes
        If lastSelectedIndex > -1 Then
            Me.IsValidTabControl(lastSelectedIndex)
        End If
        ' The tab being left is validated first, then the new index is recorded. The signature
        ' matches SelectedIndexChanged so child forms can wire a TabControl to it.
        lastSelectedIndex = CType(sender, TabControl).SelectedIndex
    End Sub

    ''' <summary>
    ''' Overload to set the tab valid bool dependent on current value.  To be implemented by children.
    ''' </summary>
    Protected Overridable Function IsValidTabControl(ByVal index As Integer) As Boolean
        Try
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stub method that fires right before saving
    ''' </summary>
    Protected Overridable Function PreSave() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Stub method that fires just after save
    ''' </summary>
    Protected Overridable Sub PostSave()
    End Sub

    ''' <summary>
    ''' Stub method that fires right before deleting
    ''' </summary>
    Protected Overridable Function PreDelete() As Boolean
        If MsgBox("Are you sure you want to delete this record?", MsgBoxStyle.YesNo) = Microsoft.VisualBasic.MsgBoxResult.Yes Then
            data.DataSet.RejectChanges()        'ONLY reject changes if clicked yes (discard edits)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseInventory()
        Me.Close()
    End Sub

    Protected Overridable Sub CloseInventory()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim cap As SignRateClassLib.ScreenCapture = New SignRateClassLib.ScreenCapture
            Dim pic As IntPtr
            pic = Nothing
            ' The window is captured before the print dialog opens, so the dialog does not appear
            ' in the image.
            Me.pic = cap.GrabActiveWindow
            print.DefaultPageSettings.Landscape = True
            print.DocumentName = "1"
            Dim PD As New PrintDialog()
            PD.Document = print
            If PD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                print.Print()
            End If
        Catch ipex As System.Drawing.Printing.InvalidPrinterException
            ' The message is shown, then the exception is rethrown to the caller.
            MessageBox.Show(ipex.Message)
            Throw ipex
        Catch inex As System.Runtime.InteropServices.ExternalException
            MessageBox.Show(inex.Message)
            Throw inex
        End Try
    End Sub

    Public Sub pd_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles print.PrintPage
        Dim leftMargin As Integer = e.MarginBounds.X
        Dim topMargin As Integer = e.MarginBounds.Y
        Dim strString As String = "SignRate Print Screen : " + Now().ToString
        ' The heading sits at a fixed position of 100, 50, above the image's top margin.
        e.Graphics.DrawString(strString, New Font(FontFamily.GenericMonospace, 12, FontStyle.Bold, GraphicsUnit.Pixel), Brushes.Black, 100, 50)
        ' The image is stretched to the page less equal margins on each side, and its aspect ratio
        ' is not kept. For example, a landscape page 1100 wide with a left margin of 100 gives an
        ' image 900 wide drawn at x = 100.
        e.Graphics.DrawImage(Me.pic, leftMargin, topMargin, e.PageBounds.Width - leftMargin * 2, e.PageBounds.Height - topMargin * 2)
        e.HasMorePages = False
    End Sub


#End Region

End Class
