' Edits a single signplate record held in a SignplateData dataset for a parent signpost, with the
' form's controls bound to row 0 of its Signplate table. The constructor loads or creates the
' record, optionally records an install activity for a new plate, then binds lookup lists before
' value bindings. IsValid caches its result in _valid, and SaveInventory and OnClosing read that
' together with _closeFromSave to decide whether a close after saving is allowed. Save and delete
' both reselect the feature node in the main form's selector. Change handlers keep the two
' reflectivity combos in step and refresh the remaining-life and contrast-ratio labels.
Option Compare Text
Option Strict On
Imports SignRateClassLib

Public Class frmSignplates
    Inherits frmInventoryButtons
    ''' <summary>
    ''' Dataset wrapper for the plate being edited; also assigned to the inherited data member so
    ''' the base save, clone and delete logic work on it.
    ''' </summary>
    Private _signplate As SignplateData

    ''' <summary>
    ''' Result of the last IsValid call, read after saving and when the form closes.
    ''' </summary>
    Private _valid As Boolean
    ''' <summary>
    ''' True while a close would follow a save; CloseInventory resets it so an explicit close is
    ''' never blocked by validation.
    ''' </summary>
    Private _closeFromSave As Boolean
    Private Const SecurityTopic As String = "Signs"

    ''' <summary>
    ''' All (-1) is passed to IsValidTabControl to check every tab; the other members take 0 and 1.
    ''' </summary>
    Private Enum Tabs
        All = -1
        Description
        Maintenance
    End Enum

    ''' <summary>
    ''' Road number of the parent feature, used with data.FeatureKey to reselect the tree node after
    ''' save or delete.
    ''' </summary>
    Private RoadNumber As String = ""

    Private feature As String = ""

    ''' <summary>
    ''' Owning signpost form; its MdiParent is cast to frmMain to reach the feature selector.
    ''' </summary>
    Private Property MyParent As frmSignpost

    ''' <summary>
    ''' An ID of 0 creates a new plate under signpostID; any other ID loads that existing plate.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal signpostID As Integer, ByVal RoadNum As String, ByVal form As frmSignpost)
        Me.New()

        IsReadOnly = False
        ' When an upload key exists and UploadFinished returns True, the user is warned and the
        ' form opens read-only.
        If (UploadData.GetUploadKey() IsNot Nothing) And (UploadData.UploadFinished()) Then
            MessageBox.Show("Data upload has been started but not finished.  This record cannot be modified until all records have been uploaded and new data has been downloaded from Mobility.", "Record Locked", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.IsReadOnly = True
        End If

        Dim NewSign As Boolean = (ID = 0)

        If NewSign Then
            _signplate = New SignplateData(signpostID)

            ' For a new plate, only the first activity code row with InstallFlag set triggers the
            ' prompt, because the loop exits after it whatever the dialogs return.
            For Each dr As DataRow In _signplate.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                If (dr("InstallFlag") IsNot DBNull.Value AndAlso CBool(dr("InstallFlag"))) Then
                    Dim frmCode As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Insert, _signplate)
                    If frmCode.ShowDialog = DialogResult.OK Then
                        ' The new maintenance row is linked to the new plate's SignPlateID and
                        ' added before the history dialog opens, so that dialog edits a live row.
                        Dim dr1 As DataRow = _signplate.DataSet.Tables("Maintenance").NewRow()
                        dr1("MaintenanceActivityNumberID") = frmCode.SelectedMaintenanceActivityNumberID
                        dr1("SignPlateID") = _signplate.DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0)("SignPlateID")
                        _signplate.DataSet.Tables("Maintenance").Rows.Add(dr1)
                        Dim frmM As New frmMaintRequestToHistory(_signplate, dr1)
                        ' Cancelling the history dialog removes the row again; accepting copies
                        ' its MaintenanceDate into the plate's DateInstalled.
                        If frmM.ShowDialog <> Windows.Forms.DialogResult.OK Then
                            _signplate.DataSet.Tables("Maintenance").Rows.Remove(dr1)
                        Else
                            _signplate.DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0)("DateInstalled") = frmM.DataRow("MaintenanceDate")
                        End If
                    End If
                    Exit For
                End If
            Next
        Else
            _signplate = New SignplateData(signpostID, ID)
        End If
        ' Must be set before the bindings and before any base save, clone or delete call uses
        ' data.
        data = _signplate
        InitInterface(NewSign)
        ' Lookup lists are bound before the value bindings so each combo has its list when its
        ' SelectedValue is bound to the row.
        InitLookupBindings()
        InitSignplateBindings()

        ' The type combo is editable only for a new plate; its change handler also does nothing
        ' while it is disabled, so loading an existing plate never overwrites its stored
        ' attributes with type defaults.
        mcCboSignplateTypeId.Enabled = NewSign

        RoadNumber = RoadNum
        MyParent = form

    End Sub

    ''' <summary>
    ''' Designer constructor; the parameterised constructor calls it first.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub InitInterface(ByVal NewSign As Boolean)
        Try
            If NewSign Then
                Me.btnClone.Enabled = False
            End If
            ' Widens the second reflectivity combo at runtime.
            Me.cCboReflectivity2.Width = 200

        Catch e As Exception
            SignRateData.LogException(New MobilityException("Error initializing signplates interface.", e, "frmSignplates", "InitInterface"))
            Throw e
        End Try
    End Sub

    Private Sub InitLookupBindings()
        Try
            ' do the center panel combos
            mcCboSignplateTypeId.BindLookup("SignCode", "Legend", "SignPlateTypeID", _signplate.DataSet.Tables(SignplateData.TableIndex.SignPlateType))

            mcboSignColorTypeID.BindLookup("SignColorTypeCode", "Description", "SignColorTypeID", _signplate.DataSet.Tables(SignplateData.TableIndex.SignColor))

            BindingUtility.BindLookup(cboPlateMaterialTypeID, "Description", "PlateMaterialTypeID", _signplate.DataSet.Tables(SignplateData.TableIndex.PlateMaterial))

            BindingUtility.BindLookup(cboSheetingMaterialTypeID, "Description", "SheetingMaterialTypeID", _signplate.DataSet.Tables(SignplateData.TableIndex.SheetingMaterial))

            ' The size combo lists SignSizeTypeCode text rather than IDs, matching its Text
            ' binding to the SignplateSize column.
            uCboSignSizeTypeID.InitList(New DataView(_signplate.DataSet.Tables(SignplateData.TableIndex.SignSize)), "SignSizeTypeCode")

        Catch e As Exception
            SignRateData.LogException(New MobilityException("Error initializing lookup bindings for signplates interface.", e, "frmSignplates", "InitLookupBindings()"))
            Throw e
        End Try
    End Sub

    Private Sub InitSignplateBindings()
        Try
            ' Every binding targets this table's current row; the type change handler writes to
            ' Rows(0) directly.
            Dim tb As DataTable = _signplate.DataSet.Tables(SignplateData.TableIndex.Signplate)

            ' do the center panel combos
            BindingUtility.AddBinding(mcCboSignplateTypeId, "SelectedValue", tb, "SignplateTypeId", Nothing, Nothing)

            BindingUtility.AddBinding(mcboSignColorTypeID, "SelectedValue", tb, "SignColorTypeId", Nothing, Nothing)

            BindingUtility.AddBinding(cboPlateMaterialTypeID, "SelectedValue", tb, "PlateMaterialTypeId", Nothing, Nothing)

            BindingUtility.AddBinding(cboSheetingMaterialTypeID, "SelectedValue", tb, "SheetingMaterialTypeId", Nothing, Nothing)

            BindingUtility.AddBinding(txtSerialNumber, "Text", tb, "SerialNumber", Nothing, Nothing)

            ' Text fields bound with ParseTextNull pass their text through that parser when it is
            ' written back to the row.
            BindingUtility.AddBinding(txtMountPosition, "Text", tb, "MountPosition", Nothing, AddressOf BindingUtility.ParseTextNull)

            BindingUtility.AddBinding(txtHeight, "Text", tb, "Height", Nothing, AddressOf BindingUtility.ParseTextNull)

            BindingUtility.AddBinding(dcboOrientation, "SelectedValue", tb, "Orientation", Nothing, Nothing)

            BindingUtility.AddBinding(txtSignplateBarCode, "Text", tb, "SignplateBarCode", Nothing, Nothing)

            BindingUtility.AddBinding(txtLegendDetail, "Text", tb, "LegendDetail", Nothing, Nothing)
            BindingUtility.AddBinding(uCboSignSizeTypeID, "Text", tb, "SignplateSize", Nothing, Nothing)

            ' do the right panel combos
            BindingUtility.AddBinding(cCboConditionPlate, "SelectedValue", tb, "ConditionPlate", Nothing, Nothing)
            BindingUtility.AddBinding(cCboConditionVisibility, "SelectedValue", tb, "ConditionVisibility", Nothing, Nothing)
            BindingUtility.AddBinding(cCboConditionReflectivity, "SelectedValue", tb, "ConditionReflectivity", Nothing, Nothing)
            ' The handlers on both reflectivity combos copy each other's SelectedIndex so they
            ' show the same choice.
            BindingUtility.AddBinding(cCboReflectivity2, "SelectedValue", tb, "ConditionReflectivity", Nothing, Nothing) ' must  be duplicated since not allowed to configure combo multiple times.
            BindingUtility.AddBinding(cCboConditionOverall, "SelectedValue", tb, "ConditionOverall", Nothing, Nothing)
            ' The date picker's Value is text, formatted as a short date when read from the row.
            BindingUtility.AddBinding(mdpDateInstalled, "Value", tb, "DateInstalled", AddressOf BindingUtility.FormatDateTimeToShortDateString, AddressOf BindingUtility.ParseTextNull)

            ' do the left panel text boxes
            BindingUtility.AddBinding(txtComment, "Text", tb, "Comment", Nothing, AddressOf BindingUtility.ParseTextNull)
            BindingUtility.AddBinding(txtScore1, "Text", tb, "Score1", Nothing, AddressOf BindingUtility.ParseTextNull)
            BindingUtility.AddBinding(txtScore2, "Text", tb, "Score2", Nothing, AddressOf BindingUtility.ParseTextNull)
            BindingUtility.AddBinding(txtScore3, "Text", tb, "Score3", Nothing, AddressOf BindingUtility.ParseTextNull)
            BindingUtility.AddBinding(yCboControlSign, "SelectedValue", tb, "IsControlSign", Nothing, Nothing)

        Catch e As Exception
            SignRateData.LogException(New MobilityException("Error initializing data bindings for signplates.", e, "frmSignplates", "InitApproachBindings()"))
            Throw e
        End Try

    End Sub

    Private Sub FrmSignplateDisposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
    End Sub

    ''' <summary>
    ''' Blank dates pass the date check; for example 3/5/1955 fails because 1955 is before 1960.
    ''' Every check runs even after one fails, so each control gets its own error state.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        Dim Valid As Boolean = True

        If Me.mcCboSignplateTypeId.SelectedIndex = -1 Then
            SetControlValid(mcCboSignplateTypeId, False, "A Sign Plate type is required to save this record.")
            Valid = False
        Else
            SetControlValid(mcCboSignplateTypeId, True, "")
        End If

        ' check that date installed is between 1960 and 2060
        If (Me.mdpDateInstalled.Value IsNot Nothing) AndAlso (Me.mdpDateInstalled.Value.Length > 0) AndAlso ((CDate(Me.mdpDateInstalled.Value).Year < 1960) Or (CDate(Me.mdpDateInstalled.Value).Year > 2060)) Then
            SetControlValid(mdpDateInstalled, False, "Date Installed must be in a year between 1960 and 2060.")
            Valid = False
        Else
            SetControlValid(mdpDateInstalled, True, "")
        End If

        ' Tab-level checks from the base class can also make the form invalid.
        If Not IsValidTabControl(Tabs.All) Then Valid = False

        _valid = Valid
        Return Valid
    End Function

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Fixed size applied after the base load.
        Me.Size = New Size(664, 568)
    End Sub

    Protected Overrides Sub SaveInventory()
        ' The mirror handlers are detached while the base save and rebinding run, then reattached
        ' in Finally.
        RemoveHandler cCboReflectivity2.SelectedIndexChanged, AddressOf cCboReflectivity2_SelectedIndexChanged
        RemoveHandler cCboConditionReflectivity.SelectedIndexChanged, AddressOf cCboConditionReflectivity_SelectedIndexChanged

        MyBase.SaveInventory()
        ' After a save the type combo stays editable only when the last validation failed.
        Me.mcCboSignplateTypeId.Enabled = Not _valid
        Me._closeFromSave = True
        Try
            ' Errors from the reselection are shown to the user, not rethrown.
            CType(MyParent.MdiParent, frmMain).FeatureSelector.SelectNode(data.FeatureKey, RoadNumber)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            AddHandler cCboReflectivity2.SelectedIndexChanged, AddressOf cCboReflectivity2_SelectedIndexChanged
            AddHandler cCboConditionReflectivity.SelectedIndexChanged, AddressOf cCboConditionReflectivity_SelectedIndexChanged
        End Try
    End Sub

    Protected Overrides Sub CloneInventory()
        MyBase.CloneInventory()
        ' A clone is a new record, so its type can be chosen again; the overall condition is
        ' cleared and focus moves to the install date.
        Me.mcCboSignplateTypeId.Enabled = True

        CType(Me.cCboConditionOverall, ComboBox).SelectedIndex = -1
        mdpDateInstalled.Focus()
    End Sub

    ''' <summary>
    ''' Copies the selected plate type's default size, colour, plate material and sheeting material
    ''' into the row.
    ''' </summary>
    Private Sub mcCboSignplateTypeId_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mcCboSignplateTypeId.SelectedIndexChanged
        If Not Me.mcCboSignplateTypeId.Enabled Then Exit Sub
        Try
            Dim tb As DataTable = _signplate.DataSet.Tables(SignplateData.TableIndex.Signplate)
            If Me.mcCboSignplateTypeId.SelectedIndex > -1 Then
                With CType(Me.mcCboSignplateTypeId.SelectedItem, DataRowView).Row
                    ' The size view filters on the type's SignSizeTypeID using original rows; for
                    ' ID 4 the filter is SignSizeTypeID='4', and a null ID uses an is-null filter
                    ' instead.
                    Dim view As New DataView(_signplate.DataSet.Tables(SignplateData.TableIndex.SignSize), _
                    CStr(IIf(.Item("SignSizeTypeID") Is DBNull.Value, "SignSizeTypeID is null", _
                        "SignSizeTypeID='" & .Item("SignSizeTypeID").ToString & "'")), Nothing, DataViewRowState.OriginalRows)
                    tb.Rows(0).Item("SignplateTypeId") = CInt(.Item("SignplateTypeId"))

                    ' The first matching size row supplies the code text; with no match the size
                    ' is cleared.
                    If view.Count > 0 Then
                        tb.Rows(0).Item("SignPlateSize") = CStr(view.Item(0).Item("SignSizeTypeCode"))
                    Else
                        tb.Rows(0).Item("SignPlateSize") = DBNull.Value
                    End If

                    ' A null default on the type becomes DBNull on the plate, otherwise its value
                    ' is copied.
                    tb.Rows(0).Item("SignColorTypeID") = IIf(.Item("SignColorTypeID") Is DBNull.Value, DBNull.Value, .Item("SignColorTypeID"))
                    tb.Rows(0).Item("PlateMaterialTypeID") = IIf(.Item("PlateMaterialTypeID") Is DBNull.Value, DBNull.Value, .Item("PlateMaterialTypeID"))
                    tb.Rows(0).Item("SheetingMaterialTypeID") = IIf(.Item("SheetingMaterialTypeID") Is DBNull.Value, DBNull.Value, .Item("SheetingMaterialTypeID"))

                End With
            Else
                ' With no type selected, the type and every attribute derived from it are cleared.
                tb.Rows(0).Item("SignplateTypeId") = DBNull.Value
                tb.Rows(0).Item("SignPlateSize") = DBNull.Value
                tb.Rows(0).Item("SignColorTypeID") = DBNull.Value
                tb.Rows(0).Item("SheetingMaterialTypeID") = DBNull.Value
                tb.Rows(0).Item("PlateMaterialTypeID") = DBNull.Value
            End If
            ' Ends the edit on the row so the values written directly reach the bound controls.
            tb.Rows(0).EndEdit()

        Catch ex As Exception
            ' Errors here are logged but not rethrown.
            SignRateData.LogException(New MobilityException("Error occurred when the signplate type changed.", ex, "frmSignplates", "mcCboSignplateTypeID_SelectedIndexChanged(sender, e)", _
            String.Format("mcCboSignplateTypeID selected index = {0}", Me.mcCboSignplateTypeId.SelectedIndex)))
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' A close is cancelled only when it follows a save and the last validation failed; for
        ' example saving with no type gives _valid False and _closeFromSave True, so the form
        ' stays open. The base handler runs only when the close proceeds.
        e.Cancel = Not _valid And _closeFromSave

        If Not e.Cancel Then MyBase.OnClosing(e)
    End Sub

    Protected Overrides Sub DeleteInventory()
        ' After the base delete, the feature tree is reselected as after a save.
        MyBase.DeleteInventory()
        Try
            CType(Me.MyParent.MdiParent, frmMain).FeatureSelector.SelectNode(data.FeatureKey, RoadNumber)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only for numeric text outside 0 to 255: "300" gives False, while "", "abc" and
    ''' "12" give True.
    ''' </summary>
    Private Function CheckForTinyInt(ByVal tinyIntBox As TextBox) As Boolean
        If (tinyIntBox.Text.Length > 0) AndAlso IsNumeric(tinyIntBox.Text) AndAlso (CInt(tinyIntBox.Text) < 0 Or CInt(tinyIntBox.Text) > 255) Then
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overrides Sub CloseInventory()
        ' Cleared first so OnClosing lets an explicit close through.
        Me._closeFromSave = False
        MyBase.CloseInventory()
    End Sub

    Private Sub cCboReflectivity2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cCboReflectivity2.SelectedIndexChanged
        CType(Me.cCboConditionReflectivity, ComboBox).SelectedIndex = CType(Me.cCboReflectivity2, ComboBox).SelectedIndex
    End Sub

    Private Sub cCboConditionReflectivity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cCboConditionReflectivity.SelectedIndexChanged
        CType(Me.cCboReflectivity2, ComboBox).SelectedIndex = CType(cCboConditionReflectivity, ComboBox).SelectedIndex
    End Sub

    ''' <summary>
    ''' Shows the selected sheeting's expected life in years, or N/A when it is null; with no
    ''' selection the label keeps its text.
    ''' </summary>
    Private Sub cboSheetingMaterialTypeID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSheetingMaterialTypeID.SelectedIndexChanged
        If Me.cboSheetingMaterialTypeID.SelectedItem IsNot Nothing Then
            Dim dr As DataRowView = CType(Me.cboSheetingMaterialTypeID.SelectedItem, DataRowView)
            If dr("ExpectedLife") Is DBNull.Value Then
                Me.lblExpectedLife.Text = "N/A"
            Else
                Me.lblExpectedLife.Text = dr("ExpectedLife").ToString
            End If
        End If
        CalcEstimatedLife()
    End Sub

    ''' <summary>
    ''' Mirrors the install date into a label that CalcEstimatedLife reads.
    ''' </summary>
    Private Sub mdpDateInstalled_ValueChanged() Handles mdpDateInstalled.ValueChanged
        If Me.mdpDateInstalled.Value Is Nothing OrElse Me.mdpDateInstalled.Value = "" Then
            Me.lblDateInstalled2.Text = "N/A"
        Else
            Me.lblDateInstalled2.Text = Me.mdpDateInstalled.Value
        End If

        CalcEstimatedLife()
    End Sub

    Private Sub CalcEstimatedLife()
        If IsDate(Me.lblDateInstalled2.Text) AndAlso IsNumeric(Me.lblExpectedLife.Text) Then
            ' Remaining years are install date plus expected life minus now, in days divided by
            ' 365, rounded to one decimal; installed ten years ago with a life of 12 gives about
            ' 2.0, and a past due date gives a negative value.
            Me.lblRemainingLife.Text = Math.Round(CDate(Me.lblDateInstalled2.Text).AddYears(CInt(Me.lblExpectedLife.Text)).Subtract(Now).TotalDays / 365, 1).ToString
        Else
            ' Shown when either label lacks a date or a number, including the N/A values set by
            ' the handlers.
            Me.lblRemainingLife.Text = "N/A"
        End If
    End Sub

    Private Sub CalcContrastRatio()
        If IsNumeric(Me.txtScore1.Text) AndAlso IsNumeric(Me.txtScore2.Text) AndAlso CDec(Me.txtScore2.Text) <> 0 Then
            ' Score1 divided by Score2; scores 300 and 60 give 5.
            Me.lblRatio.Text = Decimal.Divide(CDec(Me.txtScore1.Text), CDec(Me.txtScore2.Text)).ToString
        Else
            Me.lblRatio.Text = "N/A"
        End If

    End Sub

    ''' <summary>
    ''' Score3 plays no part in the ratio, but its changes also trigger a recalculation.
    ''' </summary>
    Private Sub score_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtScore2.TextChanged, txtScore1.TextChanged, txtScore3.TextChanged
        CalcContrastRatio()
    End Sub

End Class
