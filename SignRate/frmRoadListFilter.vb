Option Compare Text
Option Explicit On
Option Strict On

Imports SignRateClassLib.SignRateDataControl
Imports SignRateControlLib

Public Class frmRoadListFilter

    Dim MyParent As Form = Nothing
    ''' <summary>
    ''' Each element is one comma-joined id list from the saved filter string.
    ''' </summary>
    Dim filters() As String
    Private filterLookup As New RoadListFilterData
    Private frm As frmMain

    Dim blnLoaded As Boolean = False

    ''' <summary>
    ''' Sets up a reference back to the parent form.
    ''' </summary>
    ''' <param name="parent"></param>
    ''' <remarks></remarks>
    Sub New(ByVal parent As Form, Optional ByVal LastRoadFilter As String = "")
        MyParent = parent
        ' Array of the types of roads to filter.
        If LastRoadFilter <> "" Then filters = LastRoadFilter.Split("*"c)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Special use constructor to allow for design mode use.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Exits this form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Binds the list boxes to the lookup data.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bind()
        lstJur.BindLookup("JurisdictionTypeCode", "Description", "JurisdictionTypeID",
                          filterLookup.Jurisdiction)
        mcboMaintDistrict.BindLookup("MaintenanceDistrict", "MaintenanceDistrict", "MaintenanceDistrict",
                                     filterLookup.MaintenanceDistrict)
        mcboSignPlateColor.BindLookup("SignColorTypeCode", "Description", "SignColorTypeID",
                                      filterLookup.SignPlateColor)

        mcboSignPlateType.BindLookup("SignCode", "Legend", "SignPlateTypeID",
                                     filterLookup.SignPlateType)
    End Sub

    ''' <summary>
    ''' Binds up the combo boxes and fills them with the values.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmRoadListFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Bind up the combo boxes
        If Not MyParent Is Nothing Then
            ' The parent must be a frmMain, or CType throws InvalidCastException.
            frm = CType(MyParent, frmMain)
        Else
            MessageBox.Show("Invalid call")
            Me.Close()
        End If

        bind()
        Dim strLongLabel As String = ""
        ' The longest code is chosen by character count, and null codes are skipped. Measuring it
        ' gives the code column width plus 10 pixels. With no rows, "" is measured and the width
        ' is 10.
        For Each row As DataRow In filterLookup.SignPlateType.Rows
            If row("SignCode") IsNot DBNull.Value AndAlso row("SignCode").ToString.Length > strLongLabel.Length Then strLongLabel = row("SignCode").ToString
        Next
        mcboSignPlateType.CodeWidth = CInt(mcboSignPlateType.CreateGraphics.MeasureString(
            strLongLabel, mcboSignPlateType.Font).Width) + 10
        strLongLabel = ""
        For Each row As DataRow In filterLookup.SignPlateColor.Rows
            If row("SignColorTypeCode") IsNot DBNull.Value AndAlso row("SignColorTypeCode").ToString.Length > strLongLabel.Length Then strLongLabel = row("SignColorTypeCode").ToString
        Next
        mcboSignPlateColor.CodeWidth = CInt(mcboSignPlateColor.CreateGraphics.MeasureString(
            strLongLabel, mcboSignPlateColor.Font).Width) + 10

        ' Selections are cleared before blnLoaded is set, so these changes do not enable Apply.
        lstJur.SelectedIndex = -1
        mcboMaintDistrict.SelectedIndex = -1
        mcboSignPlateColor.SelectedIndex = -1
        mcboSignPlateType.SelectedIndex = -1
        btnApply.Enabled = False
        ' Controls load set to true.
        blnLoaded = True
        ' Sections are positional: 0 jurisdiction, 1 district, 2 plate type, 3 plate colour. An
        ' empty section splits to a single "" and is skipped.
        If filters IsNot Nothing AndAlso filters.Length >= 1 Then
            If filters(0).Split(","c)(0) <> "" Then LoadLastFilter(filters(0).Split(","c), ListBoxes.Jurisdiction)
        End If
        If filters IsNot Nothing AndAlso filters.Length >= 2 Then
            If filters(1).Split(","c)(0) <> "" Then LoadLastFilter(filters(1).Split(","C), ListBoxes.MaintDist)
        End If
        If filters IsNot Nothing AndAlso filters.Length >= 3 Then
            If filters(2).Split(","C)(0) <> "" Then LoadLastFilter(filters(2).Split(","C), ListBoxes.SignPlateType)
        End If
        If filters IsNot Nothing AndAlso filters.Length >= 4 Then
            If filters(3).Split(","c)(0) <> "" Then LoadLastFilter(filters(3).Split(","c), ListBoxes.SignPlateColor)
        End If
    End Sub

    ''' <summary>
    ''' Applies the filter to the road list sets form variables to show that filter is applied.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Form the where based on which fields are filled in.
        Dim JurFilters() As String = GetFilter(ListBoxes.Jurisdiction)
        Dim MaintDistFilters() As String = GetFilter(ListBoxes.MaintDist)
        Dim SignPlateTypeFilters() As String = GetFilter(ListBoxes.SignPlateType)
        Dim SignPlateColorFilters() As String = GetFilter(ListBoxes.SignPlateColor)
        Dim strFilter As String = filterLookup.BuildWhere(JurFilters, MaintDistFilters, SignPlateTypeFilters,
                                                           SignPlateColorFilters, radOR.Checked)

        ' The saved filter has the form jur*district*type*colour*OR*True. For example,
        ' jurisdictions 3 and 7, type 12 and AND give "3,7**12**False*True". Load reads only the
        ' first four sections, in this order.
        Dim strLastfilter As String = ""
        ' Save filter to show selected items when reopening this dialog
        Dim comma As Boolean = True
        ' Each section is joined with commas. The first value is written without a leading comma.
        Dim loops As Integer = 0
        For loops = 0 To JurFilters.Length - 1
            If comma Then
                comma = False
                strLastfilter = JurFilters(loops)
            Else
                strLastfilter &= "," & JurFilters(loops)
            End If
        Next
        ' The separator is added even when a section is empty, which keeps every section at its
        ' fixed position.
        strLastfilter &= "*"
        comma = True
        For loops = 0 To MaintDistFilters.Length - 1
            If comma Then
                comma = False
                strLastfilter &= MaintDistFilters(loops)
            Else
                strLastfilter &= "," & MaintDistFilters(loops)
            End If
        Next
        strLastfilter &= "*"
        comma = True
        For loops = 0 To SignPlateTypeFilters.Length - 1
            If comma Then
                comma = False
                strLastfilter &= SignPlateTypeFilters(loops)
            Else
                strLastfilter &= "," & SignPlateTypeFilters(loops)
            End If
        Next
        strLastfilter &= "*"
        comma = True
        For loops = 0 To SignPlateColorFilters.Length - 1
            If comma Then
                comma = False
                strLastfilter &= SignPlateColorFilters(loops)
            Else
                strLastfilter &= "," & SignPlateColorFilters(loops)
            End If
        Next
        comma = True
        strLastfilter &= "*" & radOR.Checked.ToString & "*True"
        ' The main window's filter and toggle buttons change only when BuildWhere returns a
        ' non-empty clause.
        If strFilter = "" Then
            MessageBox.Show("No attributes selected")
        Else
            frm.Filter = strLastfilter
            frm.FeatureSelector.blnFilterOn = True
            frm.tbbFilterOn.Pushed = True
            frm.tbbFilterOff.Pushed = False
            frm.FeatureSelector.RefreshRoadList(strFilter)
        End If
    End Sub

    ''' <summary>
    ''' Attributes have changed so we can show the apply button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Attributes_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles lstJur.SelectedIndexChanged, mcboMaintDistrict.SelectedIndexChanged, mcboSignPlateColor.SelectedIndexChanged, mcboSignPlateType.SelectedIndexChanged
        ' Apply is enabled only after Load has set blnLoaded. Selections restored from the last
        ' filter therefore do enable it.
        If blnLoaded Then
            blnLoaded = False
            btnApply.Enabled = True
            blnLoaded = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the filter; forces feature selector to refresh replaces cursors
    ''' and repopulate list; advertises to show that no filter is in effect
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Calling it with no argument refreshes the road list without a where clause.
        frm.FeatureSelector.RefreshRoadList()
        frm.FeatureSelector.blnFilterOn = False
        btnApply.Enabled = False
        While lstJur.SelectedIndex <> -1
            lstJur.SelectedIndex = -1
        End While
        While mcboMaintDistrict.SelectedIndex <> -1
            mcboMaintDistrict.SelectedIndex = -1
        End While
        While mcboSignPlateColor.SelectedIndex <> -1
            mcboSignPlateColor.SelectedIndex = -1
        End While
        While mcboSignPlateType.SelectedIndex <> -1
            mcboSignPlateType.SelectedIndex = -1
        End While

        ' blnFilterOn was set to False above, so the saved filter becomes "****False", the
        ' class library's empty filter: the four list sections stay in place, all empty.
        frm.Filter = "****" & frm.FeatureSelector.blnFilterOn
        frm.tbbFilterOff.Pushed = True
        frm.tbbFilterOn.Pushed = False

    End Sub


    ''' <summary>
    ''' The values name the four lists. They match the section order of the saved filter string.
    ''' </summary>
    Public Enum ListBoxes
        Jurisdiction
        MaintDist
        SignPlateType
        SignPlateColor
    End Enum

    ''' <summary>
    ''' Form a standard SQL IN list based on selected items in the given listbox given
    ''' by the data id in the ID column.
    ''' </summary>
    ''' <param name="ListBox">Reference to the list box to get the filter from</param>
    ''' <returns>A where clause filter string as a string array</returns>
    ''' <remarks></remarks>
    Private Function GetFilter(ByVal ListBox As ListBoxes) As String()
        Dim lst As MultiColumnListBox = Nothing
        Select Case ListBox
            Case ListBoxes.Jurisdiction
                lst = CType(lstJur, MultiColumnListBox)
            Case ListBoxes.MaintDist
                lst = CType(mcboMaintDistrict, MultiColumnListBox)
            Case ListBoxes.SignPlateColor
                lst = CType(mcboSignPlateColor, MultiColumnListBox)
            Case ListBoxes.SignPlateType
                lst = CType(mcboSignPlateType, MultiColumnListBox)
        End Select
        Dim i As Integer

        ' This is the last index, not the count. It is -1 when nothing is selected, which makes
        ' both arrays empty.
        Dim SelectedCount As Integer = lst.SelectedIndices.Count - 1

        Dim SelectedIndexes(SelectedCount) As Integer
        Dim SelectedValues(SelectedCount) As String


        If SelectedCount <> -1 And blnLoaded Then
            ' set up loop to get the selected values.
            For i = 0 To SelectedCount
                SelectedIndexes(i) = CInt(lst.SelectedIndices.Item(i))
            Next
            ' Loop through the selected items, adding them to the filter array.
            For i = 0 To SelectedIndexes.Length - 1
                ' SelectedValue is read for one item at a time, so the list is cleared and each
                ' saved index is selected on its own. Every change raises SelectedIndexChanged,
                ' which can enable Apply once the form has loaded.
                While lst.SelectedIndex <> -1
                    lst.ClearSelected()
                End While
                lst.SelectedIndex = SelectedIndexes(i)
                SelectedValues(i) = CStr(lst.SelectedValue)
            Next
            ' The original multi-selection is restored afterwards, so reading the filter leaves
            ' what the user picked unchanged.
            While lst.SelectedIndex <> -1
                lst.ClearSelected()
            End While
            ' get the selected items from the array.
            For i = 0 To SelectedIndexes.Length - 1
                lst.SelectedIndex = SelectedIndexes(i)
            Next
        End If
        ' When nothing is selected this is an empty array, which adds nothing to that section of
        ' the saved filter.
        Return SelectedValues

    End Function

    ''' <summary>
    ''' Reconstructs the last filter applied to the entity given.
    ''' </summary>
    ''' <param name="Filter">An array of ids to load</param>
    ''' <param name="ListBox">The listbox to load them into</param>
    ''' <remarks></remarks>
    Private Sub LoadLastFilter(ByVal Filter() As String, ByVal ListBox As ListBoxes)
        Dim lst As MultiColumnListBox

        Select Case ListBox
            Case ListBoxes.Jurisdiction
                lst = CType(lstJur, MultiColumnListBox)
            Case ListBoxes.MaintDist
                lst = CType(mcboMaintDistrict, MultiColumnListBox)
            Case ListBoxes.SignPlateColor
                lst = CType(mcboSignPlateColor, MultiColumnListBox)
            Case ListBoxes.SignPlateType
                lst = CType(mcboSignPlateType, MultiColumnListBox)
        End Select

        Dim MaxPos As Integer = lst.Items.Count - 1
        Dim SelectedSize As Integer = Filter.Length - 1
        ' -1 marks a saved id that no row matches any more.
        Dim SelectedIndexes() As Integer = Enumerable.Repeat(-1, Filter.Length).ToArray()
        Dim i As Integer
        Dim Pos As Integer
        ' For each saved id, every row is selected alone and its value compared. This costs ids ×
        ' rows selection changes. Under Option Compare Text the comparison ignores case.
        For i = 0 To SelectedSize
            For Pos = 0 To MaxPos
                While lst.SelectedIndex <> -1
                    lst.SelectedIndex = -1
                End While
                lst.SelectedIndex = Pos
                If CStr(lst.SelectedValue) = Filter(i) Then
                    SelectedIndexes(i) = lst.SelectedIndex
                End If
            Next
        Next


        ' The list is cleared before the matched rows are reselected, so none of the scan's
        ' selections remain.
        While lst.SelectedIndex <> -1
            lst.SelectedIndex = -1
        End While
        For i = 0 To SelectedIndexes.Length - 1
            If SelectedIndexes(i) >= 0 AndAlso SelectedIndexes(i) <= (lst.Items.Count - 1) Then
                lst.SelectedIndex = SelectedIndexes(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each selected id is looked up in a DataView sorted on the id column, and the code column is
    ''' returned instead. Every selected id must exist in the lookup table.
    ''' </summary>
    Private Function getLabelData(ByVal ListBox As ListBoxes) As String()
        Dim lst As MultiColumnListBox
        Dim dv As DataView
        Dim fldName As String
        Select Case ListBox
            Case ListBoxes.Jurisdiction
                lst = CType(lstJur, MultiColumnListBox)
                dv = New DataView(filterLookup.Jurisdiction)
                dv.Sort = "JurisdictionTypeID"
                fldName = "JurisdictionTypeCode"
            Case ListBoxes.MaintDist
                lst = CType(mcboMaintDistrict, MultiColumnListBox)
                dv = New DataView(filterLookup.MaintenanceDistrict)
                dv.Sort = "MaintenanceDistrict"
                fldName = "MaintenanceDistrict"
            Case ListBoxes.SignPlateColor
                lst = CType(mcboSignPlateColor, MultiColumnListBox)
                dv = New DataView(filterLookup.SignPlateColor)
                dv.Sort = "SignColorTypeID"
                fldName = "SignColorTypeCode"
            Case ListBoxes.SignPlateType
                lst = CType(mcboSignPlateType, MultiColumnListBox)
                dv = New DataView(filterLookup.SignPlateType)
                dv.Sort = "SignPlateTypeID"
                fldName = "SignCode"
        End Select

        Dim i As Integer

        Dim SelectedCount As Integer = lst.SelectedIndices.Count - 1

        Dim SelectedIndexes(SelectedCount) As Integer
        Dim SelectedValues(SelectedCount) As String


        If SelectedCount <> -1 Then
            ' set up loop to get the selected values.
            For i = 0 To SelectedCount
                SelectedIndexes(i) = CInt(lst.SelectedIndices.Item(i))
            Next
            ' Loop through the selected items, adding them to the filter array.
            For i = 0 To SelectedIndexes.Length - 1
                While lst.SelectedIndex <> -1
                    lst.ClearSelected()
                End While
                lst.SelectedIndex = SelectedIndexes(i)
                SelectedValues(i) = CStr(lst.SelectedValue)
                ' Find searches the Sort column, so dv.Sort must be the id column set above.
                Dim intPos As Integer = CInt(dv.Find(SelectedValues(i)))
                SelectedValues(i) = CStr(dv.Item(intPos)(fldName))
            Next
            While lst.SelectedIndex <> -1
                lst.ClearSelected()
            End While
            ' get the selected items from the array.
            For i = 0 To SelectedIndexes.Length - 1
                lst.SelectedIndex = SelectedIndexes(i)
            Next
        End If
        Return SelectedValues

    End Function

    Private Sub lnkJur_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkJur.LinkClicked
        HideFilters()
        ' BringToFront makes this list dock last, so Fill takes the space left by the docked label
        ' and panels.
        lstJur.Dock = DockStyle.Fill
        lstJur.BringToFront()
        lstJur.Visible = True
    End Sub

    ''' <summary>
    ''' The four lists share the space between the top and bottom panels. Only one is shown at a
    ''' time, and resetting Dock keeps a hidden list from staying Fill.
    ''' </summary>
    Private Sub HideFilters()
        lstJur.Visible = False
        lstJur.Dock = DockStyle.None
        mcboMaintDistrict.Visible = False
        mcboMaintDistrict.Dock = DockStyle.None
        mcboSignPlateColor.Visible = False
        mcboSignPlateColor.Dock = DockStyle.None
        mcboSignPlateType.Visible = False
        mcboSignPlateType.Dock = DockStyle.None

    End Sub

    Private Sub lnkMaintDist_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMaintDist.LinkClicked
        HideFilters()
        mcboMaintDistrict.Dock = DockStyle.Fill
        mcboMaintDistrict.BringToFront()
        mcboMaintDistrict.Visible = True
    End Sub

    Private Sub lnkPlateType_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPlateType.LinkClicked
        HideFilters()
        mcboSignPlateType.Dock = DockStyle.Fill
        mcboSignPlateType.BringToFront()
        mcboSignPlateType.Visible = True
    End Sub

    Private Sub lnkPlateColor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPlateColor.LinkClicked
        HideFilters()
        mcboSignPlateColor.Dock = DockStyle.Fill
        mcboSignPlateColor.BringToFront()
        mcboSignPlateColor.Visible = True
    End Sub
End Class
