' Edits one signpost record in a Windows form. The constructor loads a SignpostData by ID, hands
' it to the base form as Data, and binds the controls, lookups and a GIS coordinate control to its
' single signpost row. Each saved sign plate gets its own SignplateData in _signplatemaintenance,
' and the maintenance category list indexes that array one past the post entry, so the two
' maintenance grids can be rebound to the post or to one plate. Validation, save, clone and delete
' override the base form, and plate saves follow the base save. Maintenance date events and a
' two-tick timer turn into date prompts and feature-tree refreshes.
Option Compare Text
Option Explicit On

Public Class frmSignpost

#Region "     ***CONSTANTS***"
    ''' <summary>
    ''' Loaded once by ID in the constructor and also assigned to the base form's Data, so the base
    ''' class and this form edit the same datasets. Its signpost table is read as Rows(0) by every
    ''' method here.
    ''' </summary>
    Private _signpost As SignpostData
    Private Const SecurityTopic As String = "Signs"
#End Region

#Region "     ***MEMBER VARIABLES***"
    ''' <summary>
    ''' Set to True only by the road-number constructor, when it fills in a new record (ID 0).
    ''' </summary>
    Dim blnNewSign As Boolean = False
    ''' <summary>
    ''' Holds one SignplateData per saved plate row and is rebuilt by InitMaintenanceCategoryList.
    ''' Entry i backs lstMaintCategory item i + 1, because item 0 is the post itself. Entries are
    ''' re-subscribed to DateInstalledChangeSignplate on every rebuild.
    ''' </summary>
    Private _signplatemaintenance() As SignplateData
#End Region

#Region "     ***CONSTRUCTOR***"
    ''' <summary>
    ''' Designer constructor. The other constructors chain to it, so InitializeComponent runs before
    ''' any control is touched.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the signpost with the given ID and builds the form, and the order is required.
    ''' isReadOnly must be set before InitInterface, because the grid title and the extra plate row
    ''' depend on it. InitInterface must add the GIS control before InitSignpostBindings reads it
    ''' back as tpGIS.Controls(1).
    ''' </summary>
    Public Sub New(ByVal ID As Integer)
        Me.New()

        'make sure we aren't updating a locked record
        isReadOnly = False
        ' When an upload key exists and UploadData.UploadFinished() returns True, the user is
        ' warned and the form opens read-only. And does not short-circuit, so UploadFinished() is
        ' called even when there is no key.
        If UploadData.GetUploadKey IsNot Nothing And UploadData.UploadFinished() Then
            MessageBox.Show("Data upload has been started but not finished.  This record cannot be modified until all records have been uploaded and new data has been downloaded from Mobility.", "Record Locked", MessageBoxButtons.OK, MessageBoxIcon.Error)
            isReadOnly = True
        End If

        _signpost = New SignpostData(ID)
        ' Maintenance activities on the post can report a new inspection or install date. These
        ' handlers compare it with the post row and ask the user before overwriting.
        AddHandler _signpost.Maintenance.InspectionDateChange, AddressOf InspectionDateChanged
        AddHandler _signpost.Maintenance.DateInstalledChange, AddressOf DateInstalledChange

        ' Data and data name the same base member in VB, so the later data.Clone() and
        ' data.Delete() calls act on this same SignpostData.
        Data = _signpost


        InitInterface()
        InitLookupBindings()
        InitSignpostBindings()
    End Sub

    ''' <summary>
    ''' Opens a new record on a given road. After the normal construction, an ID of 0 gets the road
    ''' number written into its row. If any install activity code exists, the user is also offered
    ''' to record the installation right away.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal roadNumber As Integer)
        'call out up front constructor
        Me.New(ID)

        'now handle road numbers
        Try
            'if the ID is 0, then initialize the roadnumber
            If ID = 0 Then
                'ID is 0 so we have one row in the table
                If _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows.Count > 0 Then
                    ' Written only when the new record's table has at least one row; an empty
                    ' table skips the whole install step as well.
                    Me._signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("RoadNumber") = roadNumber
                    blnNewSign = True

                    'add an install row by default if there is an install activity number

                    For Each row As DataRow In _signpost.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                        ' The loop only tests whether any code carries InstallFlag, and the
                        ' selector dialog chooses the actual code. Exit For stops after the first
                        ' match, so the user is prompted at most once however many install codes
                        ' exist. A DBNull flag counts as not set.
                        If row.Item("InstallFlag") IsNot DBNull.Value AndAlso CBool(row.Item("InstallFlag")) = True Then
                            'show the local activity code selector
                            Dim selector As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Insert, _signpost)
                            ' Cancelling the selector leaves the maintenance table untouched.
                            If selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                'add a row to maintenance
                                Dim newRow As DataRow = _signpost.DataSet.Tables("Maintenance").NewRow
                                newRow.Item("MaintenanceActivityNumberID") = selector.SelectedMaintenanceActivityNumberID
                                newRow.Item("SignPostID") = _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID")
                                newRow.Item("DeleteFlag") = 0
                                newRow.Item("UpdateFlag") = 0
                                ' -1 is CInt(True) in VB, so the new row reads as inserted while
                                ' its delete and update flags read as False.
                                newRow.Item("InsertFlag") = -1
                                newRow.Item("Status") = MaintenanceData.StatusType.History
                                _signpost.DataSet.Tables("Maintenance").Rows.Add(newRow)

                                'open a window for this row w/ the frmMaintenanceHistory
                                Dim mHistoryForm As New frmMaintRequestToHistory(_signpost, newRow)
                                ' Cancelling the history dialog removes the row again, so no
                                ' half-filled install record stays behind. OK copies its
                                ' MaintenanceDate into the post's DateInstalled.
                                If mHistoryForm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                                    'remove the added row
                                    _signpost.DataSet.Tables("Maintenance").Rows.Remove(newRow)
                                Else
                                    'update date installed
                                    _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("DateInstalled") = mHistoryForm.DataRow("MaintenanceDate")
                                End If
                                mHistoryForm = Nothing
                            End If
                            selector = Nothing
                            Exit For
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            ' Logs the ID and road number with the error, then rethrows, so a failed constructor
            ' does not hand back a half-built form.
            Dim se As New SignRateClassLib.MobilityException("Error copying road number to new signpost instance.", ex, "frmSignposts", String.Format("New(ID = {0}, roadNumber = {1})", ID, roadNumber), String.Format("Error occurred while trying to place roadNumber {0} into row(0) of the signpost datatable when ID = {1}", roadNumber, ID))
            SignRateClassLib.SignRateData.LogException(se)
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Picks the GIS coordinate control that matches the GIS_View setting and places it on the GIS
    ''' tab. It then styles the plates grid, builds the maintenance category list and, for editable
    ''' records, adds the extra plate row. Any failure is logged and rethrown to the constructor.
    ''' </summary>
    Private Sub InitInterface()
        Try
            'instantiate GIS browse control and locate on page
            Dim ctl As SignRateControlLib.IGIS_OneMilepost = Nothing

            ' If GIS_View matches none of the three cases, ctl stays Nothing and setting Dock
            ' below throws, which reaches the Catch.
            Select Case SignRateClassLib.SignRateData.GIS_View
                Case SignRateClassLib.SignRateData.GISView.DecimalDegrees
                    ctl = New SignRateControlLib.GIS_OneMilepost_DD(SignRateControlLib.IGIS_OneMilepost.MilepostType.SignPost)
                Case SignRateClassLib.SignRateData.GISView.DegreesMinutesSeconds
                    ctl = New SignRateControlLib.GIS_OneMilepost_DMS(SignRateControlLib.IGIS_OneMilepost.MilepostType.SignPost)
                Case SignRateClassLib.SignRateData.GISView.StatePlaneCoordinates
                    ctl = New SignRateControlLib.GIS_OneMilepost_SPC(SignRateControlLib.IGIS_OneMilepost.MilepostType.SignPost)
            End Select

            'set the order in parent to that which exists currently on the
            'tab page since it is a iinventorysavevalidatedata->user control 
            'which does not have data set visible. The parent USERCONTROL's
            'index returns the savebuttonspanel which, if added to the tab
            'prior to the other control, shows inappropriately.
            DirectCast(ctl, UserControl).Dock = DockStyle.Fill
            ' The control already on the tab (index 0) is hidden, and the GIS control is added
            ' after it at index 1. InitSignpostBindings and IsValidTabControl both fetch it as
            ' tpGIS.Controls(1), so this order must be kept.
            tpGIS.Controls(0).Visible = False
            tpGIS.Controls.Add(DirectCast(ctl, UserControl))

            AddHandler ctl.CoordinatesChanged, AddressOf GIS_CoordinatesChanged

            'set ui properties/formatting
            ApplySignplatesGridStyle()

            ' Runs before the extra plate row is added. The list skips any row whose SignplateID
            ' is 0 either way.
            InitMaintenanceCategoryList()

            If Not isReadOnly Then
                ' Read-only forms get no extra plate row. The same call follows each
                ' RefreshSignplates further down, so editable forms keep this row after plate
                ' reloads.
                _signpost.AddNewSignPlateRow()
            End If

            'set ui events
            tabCtlSignpost.ImageList = ilsFormImages
            ' Removed again in FrmSignpostDisposed.
            AddHandler tabCtlSignpost.SelectedIndexChanged, AddressOf SetInvalidTabs

        Catch se As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error initializing signposts interface.", se, "frmSignposts", "InitInterface"))
            Throw se
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the category list and _signplatemaintenance together, so list item k + 1 and array
    ''' entry k refer to the same plate. The selection handler is detached while items change and
    ''' reattached before SelectedIndex is set to 0. Clear leaves the index at -1, so that last
    ''' assignment always fires the handler and binds the maintenance grids to the post.
    ''' </summary>
    Private Sub InitMaintenanceCategoryList()
        'remove event handler for event during initialization
        RemoveHandler lstMaintCategory.SelectedIndexChanged, AddressOf lstMaintCategory_SelectedIndexChanged

        'clear the list box w/ all items
        lstMaintCategory.Items.Clear()

        'add the sign post item
        lstMaintCategory.Items.Add("Sign Post")

        Dim blnNoSignplate As Boolean, idx As Integer, strPlateCaption As String
        Dim dvPlatelist As DataView, intListIndex As Integer

        'start w/ fresh maint array
        If _signplatemaintenance IsNot Nothing Then
            ' Old plate objects are unsubscribed first, so a discarded SignplateData can no longer
            ' raise date prompts on this form.
            For i As Integer = 0 To _signplatemaintenance.Length - 1
                If _signplatemaintenance(i) IsNot Nothing Then
                    RemoveHandler _signplatemaintenance(i).SignPlateDateInstalledChange, AddressOf DateInstalledChangeSignplate
                End If
            Next
        End If


        ' A row with SignplateID 0 is not a saved plate and gets no array entry, so the array is
        ' one shorter when such a row exists.
        blnNoSignplate = False
        For Each dr As DataRow In _signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).Rows
            'look for the empty row
            If CInt(dr.Item("SignplateID")) = 0 Then
                blnNoSignplate = True
            End If
        Next

        'rebuild array of sub inventories
        If blnNoSignplate = True Then
            ' Example: three saved plates plus the extra row give Count 4 and ReDim(2), which
            ' makes three entries. With no plates the upper bound is -1 and the array is empty, so
            ' loops over it do nothing.
            ReDim _signplatemaintenance(_signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).Rows.Count - 2)
        Else
            ReDim _signplatemaintenance(_signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).Rows.Count - 1)
        End If

        idx = 0
        strPlateCaption = ""
        intListIndex = -1

        For Each dr As DataRow In _signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).Rows
            'init the array
            If CInt(dr.Item("SignplateID")) <> 0 Then
                ' Each plate is reloaded by post ID and plate ID into its own SignplateData, whose
                ' dataset carries that plate's maintenance rows for the grids.
                _signplatemaintenance(idx) = New SignplateData(CInt(_signpost.DataSet.Tables("SignPosts").Rows(0).Item("SignPostID")), CInt(dr.Item("SignPlateID")))

                'get the sign plate type legend to apply to the category UI
                dvPlatelist = New DataView(_signplatemaintenance(idx).DataSet.Tables(SignplateData.TableIndex.SignPlateType))
                ' DataView.Find searches the sort key, so the view must be sorted on
                ' SignPlateTypeID first. Find returns -1 when the plate's type is not in the
                ' lookup table.
                dvPlatelist.Sort = "SignPlateTypeID"
                intListIndex = dvPlatelist.Find(_signplatemaintenance(idx).DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("SignPlateTypeID"))

                If intListIndex <> -1 Then
                    strPlateCaption = dvPlatelist(intListIndex).Item("Legend").ToString()
                Else
                    strPlateCaption = "<no plate type>"
                End If

                'finally add the sign plate
                lstMaintCategory.Items.Add("Sign Plate - " & dr.Item("MountPosition").ToString() & " - " & dr.Item("SerialNumber").ToString() & " - " & strPlateCaption)

                AddHandler _signplatemaintenance(idx).SignPlateDateInstalledChange, AddressOf DateInstalledChangeSignplate

            End If

            'increment the index holder
            idx += 1
        Next

        'reset the event handler
        AddHandler lstMaintCategory.SelectedIndexChanged, AddressOf lstMaintCategory_SelectedIndexChanged

        'select the first item in the list
        lstMaintCategory.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the two combo boxes' item lists from the lookup tables. This runs before
    ''' InitSignpostBindings binds their SelectedValue to the signpost row. Failures are logged and
    ''' rethrown.
    ''' </summary>
    Private Sub InitLookupBindings()
        Try
            SignRateClassLib.BindingUtility.BindLookup(cboSignPostTypeID, "Description", "SignpostTypeID", _signpost.DataSet.Tables(SignpostData.TableIndex.SignPostType))
            SignRateClassLib.BindingUtility.BindLookup(cboSignPostTreatmentTypeID, "Description", "SignPostTreatmentTypeID", _signpost.DataSet.Tables(SignpostData.TableIndex.SignPostTreatmentType))
        Catch se As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error initializing lookup bindings for signpost interface.", se, "frmSignposts", "InitLookupBindings()"))
            Throw se
        End Try
    End Sub

    ''' <summary>
    ''' Binds each editor to a column of the single signpost row, with optional format and parse
    ''' delegates between display text and stored value. It binds the plates grid through the
    ''' fkSignpostSignplate relation, points both maintenance grids at the post, and pushes the
    ''' stored coordinates into the GIS control.
    ''' </summary>
    Private Sub InitSignpostBindings()
        Try
            Dim dt As DataTable
            dt = _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost)

            'general
            SignRateClassLib.BindingUtility.AddBinding(txtMilePost, "Text", dt, "Milepost", AddressOf SignRateClassLib.BindingUtility.FormatMilepost, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)
            SignRateClassLib.BindingUtility.AddBinding(txtRoadNumber, "Text", dt, "RoadNumber", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)

            'sign information
            SignRateClassLib.BindingUtility.AddBinding(cboSignPostTypeID, "SelectedValue", dt, "SignPostTypeID", Nothing, Nothing)
            SignRateClassLib.BindingUtility.AddBinding(txtNumberOfPosts, "Text", dt, "NumberOfPosts", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)

            'location information
            SignRateClassLib.BindingUtility.AddBinding(sCboSideOfRoad, "SelectedValue", dt, "SideOfRoad", Nothing, Nothing)
            SignRateClassLib.BindingUtility.AddBinding(txtOffset, "Text", dt, "Offset", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)

            'treatment information
            SignRateClassLib.BindingUtility.AddBinding(txtPostLength, "Text", dt, "PostLength", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)
            SignRateClassLib.BindingUtility.AddBinding(cboSignPostTreatmentTypeID, "SelectedValue", dt, "SignPostTreatmentTypeID", Nothing, Nothing)
            SignRateClassLib.BindingUtility.AddBinding(cCboConditionPost, "SelectedValue", dt, "ConditionPost", Nothing, Nothing)
            SignRateClassLib.BindingUtility.AddBinding(mdpLastInspection, "Value", dt, "LastInspection", AddressOf SignRateClassLib.BindingUtility.FormatDateTimeToShortDateString, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)
            SignRateClassLib.BindingUtility.AddBinding(txtInspectionInterval, "Text", dt, "InspectionInterval", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)
            SignRateClassLib.BindingUtility.AddBinding(mdpDateInstalled, "Value", dt, "DateInstalled", AddressOf SignRateClassLib.BindingUtility.FormatDateTimeToShortDateString, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)
            SignRateClassLib.BindingUtility.AddBinding(txtDistanceRequirement, "Text", dt, "DistanceRequirement", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)

            'plates
            dgSignplates.SetDataBinding(dt, "fkSignpostSignplate")

            'comment
            SignRateClassLib.BindingUtility.AddBinding(txtComment, "Text", dt, "Comment", Nothing, AddressOf SignRateClassLib.BindingUtility.ParseTextNull)

            'maintenance
            dgMRequest.SetDataBinding(_signpost)
            ' Both maintenance grids start on the post. lstMaintCategory_SelectedIndexChanged
            ' rebinds them when a plate is chosen.
            dgMActivity.SetDataBinding(_signpost, IsReadOnly)

            'gis
            Dim ctl As SignRateControlLib.IGIS_OneMilepost
            ctl = DirectCast(tpGIS.Controls(1), SignRateControlLib.IGIS_OneMilepost)

            Dim x As Decimal, y As Decimal, z As Decimal, sID As String
            ' DBNull coordinates become 0 and a DBNull SpatialID becomes an empty string, because
            ' SetBinding takes plain values.
            If dt.Rows(0).Item("X") Is DBNull.Value Then
                x = 0.0
            Else
                x = CDec(dt.Rows(0).Item("X"))
            End If

            If dt.Rows(0).Item("Y") Is DBNull.Value Then
                y = 0.0
            Else
                y = CDec(dt.Rows(0).Item("Y"))
            End If

            If dt.Rows(0).Item("Z") Is DBNull.Value Then
                z = 0.0
            Else
                z = CDec(dt.Rows(0).Item("Z"))
            End If

            If dt.Rows(0).Item("SpatialID") Is DBNull.Value Then
                sID = ""
            Else
                sID = dt.Rows(0).Item("SpatialID").ToString
            End If

            ctl.SetBinding(x, y, z, sID)
        Catch se As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error initializing data bindings for signposts.", se, "frmSignposts", "InitApproachBindings()"))
            Throw se
        End Try
    End Sub

    Private Sub ApplySignplatesGridStyle()
        'add column style
        Dim dgStyle As New DataGridTableStyle()
        Dim col As DataGridTextBoxColumn
        Dim colUnbound As SignRateControlLib.DataGridUnboundColumn
        Dim title As String
        Dim tableWidth As Integer = 0

        'set title based on readonly state
        title = CStr(IIf(IsReadOnly, "<view>", "<edit>"))

        ' A DataGrid applies a table style only when its MappingName equals the bound table's
        ' name.
        dgStyle.MappingName = _signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).TableName

        colUnbound = New SignRateControlLib.DataGridUnboundColumn(title, Color.Blue, False)
        colUnbound.MappingName = "SignplateID"
        dgStyle.GridColumnStyles.Add(colUnbound)
        ' tableWidth sums the fixed columns so the last column can take the rest.
        tableWidth += colUnbound.Width

        col = New DataGridTextBoxColumn()
        col.MappingName = "MountPosition"
        col.HeaderText = "Pos."
        col.NullText = ""
        col.Width = 30
        dgStyle.GridColumnStyles.Add(col)
        tableWidth += col.Width

        col = New DataGridTextBoxColumn()
        col.MappingName = "Orientation"
        col.HeaderText = "Orient."
        col.NullText = ""
        col.Width = 50
        dgStyle.GridColumnStyles.Add(col)
        tableWidth += col.Width

        col = New DataGridTextBoxColumn()
        col.MappingName = "SerialNumber"
        col.HeaderText = "Serial #"
        col.NullText = ""
        col.Width = 90
        dgStyle.GridColumnStyles.Add(col)
        tableWidth += col.Width

        col = New DataGridTextBoxColumn()
        col.MappingName = "DateInstalled"
        col.HeaderText = "Date Inst."
        col.NullText = ""
        col.Width = 70
        dgStyle.GridColumnStyles.Add(col)
        tableWidth += col.Width

        col = New DataGridTextBoxColumn()
        col.MappingName = "Legend"
        col.HeaderText = "Type"
        col.NullText = ""
        ' Legend fills what remains, less 40 pixels. Example: an unbound column of width 50 on a
        ' 500-wide grid gives 50+30+50+90+70 = 290, so Legend is 500 - 290 - 40 = 170.
        col.Width = dgSignplates.Width - tableWidth - 40
        dgStyle.GridColumnStyles.Add(col)

        Try
            ' A failure here is logged but not rethrown, so the form still opens, only without
            ' this layout.
            dgSignplates.TableStyles.Add(dgStyle)
        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while adding grid style to signplates datagrid.", ex, "frmSignposts", "ApplySignplatesGridStyle()"))
        End Try
    End Sub

    ''' <summary>
    ''' Combines the base check with this form's field checks. Every check runs even after one
    ''' fails, so all bad fields are marked in a single pass before the tab icons are updated.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        Dim blnValid As Boolean = MyBase.IsValid
        Dim strMessage As String = ""

        'general tab
        'post chars
        If Not CheckForTinyInt(txtPostLength) Then
            ' Example: "300" or "-1" fails here; an empty or non-numeric entry passes
            ' CheckForTinyInt.
            SetControlValid(txtPostLength, False, "Post Length must be between 0 and 255.")
            blnValid = False
        Else
            SetControlValid(txtPostLength, True, "")
        End If

        If Not CheckForTinyInt(txtNumberOfPosts) Then
            SetControlValid(txtNumberOfPosts, False, "Number of Posts must be between 0 and 255.")
            blnValid = False
        Else
            SetControlValid(txtNumberOfPosts, True, "")
        End If

        'maint tab
        If Not CheckForTinyInt(txtInspectionInterval) Then
            SetControlValid(txtInspectionInterval, False, "Inspection Interval must be between 0 and 255.")
            blnValid = False
        Else
            SetControlValid(txtInspectionInterval, True, "")
        End If

        ' Empty dates pass. Otherwise the year must lie in 1960 to 2060, so 1959 and 2061 are
        ' rejected while 1960 and 2060 are accepted.
        If mdpDateInstalled.Value IsNot Nothing AndAlso mdpDateInstalled.Value.Length > 0 AndAlso (CDate(mdpDateInstalled.Value).Year < 1960 Or CDate(mdpDateInstalled.Value).Year > 2060) Then
            SetControlValid(mdpDateInstalled, False, "Date Installed must be in a year between 1960 and 2060.")
            blnValid = False
        Else
            SetControlValid(mdpDateInstalled, True, "")
        End If

        If mdpLastInspection.Value IsNot Nothing AndAlso mdpLastInspection.Value.Length > 0 AndAlso (CDate(mdpLastInspection.Value).Year < 1960 Or CDate(mdpLastInspection.Value).Year > 2060) Then
            SetControlValid(mdpLastInspection, False, "Last Inpsection must be in a year between 1960 and 2060.")
            blnValid = False
        Else
            SetControlValid(mdpLastInspection, True, "")
        End If

        'if a tab control is invalid then
        If Not IsValidTabControl(CInt(Tabs.All)) Then
            ' Tabs.All (-1) makes IsValidTabControl check every tab and set its icon.
            blnValid = False
        End If

        Return blnValid
    End Function

    ''' <summary>
    ''' Checks one tab, or every tab for Tabs.All, and sets that tab's image to the warning sign or
    ''' to none. Any exception is logged, counted as invalid and marked on the Maintenance tab,
    ''' whichever tab was being checked.
    ''' </summary>
    Protected Overrides Function IsValidTabControl(ByVal index As Integer) As Boolean
        Dim blnValid As Boolean = True

        Try
            'general
            If index = CInt(Tabs.All) Or index = CInt(Tabs.Description) Then
                ' And, not AndAlso, so both the label and the combo get their valid state set. The
                ' tab is valid only when a side of road has been chosen.
                If Not (SetControlValid(lblSideOfRoad, (sCboSideOfRoad.Text.Length > 0)) And SetControlValid(sCboSideOfRoad, (sCboSideOfRoad.Text.Length > 0))) Then
                    blnValid = False
                    tabCtlSignpost.TabPages(CInt(Tabs.Description)).ImageIndex = ImageIndex.WarningSign
                Else
                    tabCtlSignpost.TabPages(CInt(Tabs.Description)).ImageIndex = ImageIndex.NoImage
                End If
            End If

            'maint
            If index = CInt(Tabs.All) Or index = CInt(Tabs.Maintenance) Then
                Dim tblValid As Boolean = True


                ' Any plate dataset with errors marks the tab. This relies on the array built by
                ' InitMaintenanceCategoryList.
                For i As Integer = 0 To _signplatemaintenance.Length - 1
                    If _signplatemaintenance(i).DataSet.HasErrors Then tblValid = False
                Next

                If Not tblValid Or _signpost.DataSet.Tables("Maintenance").HasErrors Then
                    blnValid = False
                    tabCtlSignpost.TabPages(CInt(Tabs.Maintenance)).ImageIndex = ImageIndex.WarningSign
                ElseIf dgMActivity.DataTable.HasErrors Or dgMActivity.HasMoreErrors Or dgMRequest.DataTable.HasErrors Or dgMRequest.HasMoreErrors Then
                    blnValid = False
                    tabCtlSignpost.TabPages(CInt(Tabs.Maintenance)).ImageIndex = ImageIndex.WarningSign
                Else
                    tabCtlSignpost.TabPages(CInt(Tabs.Maintenance)).ImageIndex = ImageIndex.NoImage
                End If
            End If

            If index = CInt(Tabs.All) Or index = CInt(Tabs.GIS) Then
                Dim ctl As SignRateControlLib.IGIS_OneMilepost
                ' This is the GIS control InitInterface added at index 1.
                ctl = DirectCast(tpGIS.Controls(1), SignRateControlLib.IGIS_OneMilepost)

                If ctl.HasErrors Then
                    blnValid = False
                    tabCtlSignpost.TabPages(CInt(Tabs.GIS)).ImageIndex = ImageIndex.WarningSign
                Else
                    tabCtlSignpost.TabPages(CInt(Tabs.GIS)).ImageIndex = ImageIndex.NoImage
                End If
            End If
        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred during tab validation in signposts.", ex, "frmSignposts", String.Format("IsValidTabControl(index = {0})", index)))
            blnValid = False
            tabCtlSignpost.TabPages(CInt(Tabs.Maintenance)).ImageIndex = ImageIndex.WarningSign
        End Try

        ' Forces the tab strip to repaint so the changed images show.
        tabCtlSignpost.Invalidate()

        Return blnValid
    End Function

    ''' <summary>
    ''' Any row change in either maintenance grid rechecks only the Maintenance tab and refreshes
    ''' its icon.
    ''' </summary>
    Private Sub maDatagrid_RowsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMRequest.RowsChanged, dgMActivity.RowsChanged
        'set red flag icon if invalid
        IsValidTabControl(CInt(Tabs.Maintenance))
        tabCtlSignpost.Invalidate()
    End Sub

    ''' <summary>
    ''' Detaches the SelectedIndexChanged handler added in InitInterface.
    ''' </summary>
    Private Sub FrmSignpostDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler tabCtlSignpost.SelectedIndexChanged, AddressOf SetInvalidTabs
    End Sub

#Region "     ***MAIN_FUNCTIONS***"
    ''' <summary>
    ''' Opens the plate editor for a click in the first column of a data row. An unsaved post (ID 0
    ''' or row state Added) must pass IsValid and be saved first, so the plate gets a real post ID.
    ''' Afterwards the plate rows are reloaded, the category list is rebuilt only when the dialog
    ''' returned OK, and the timer schedules a feature-tree refresh.
    ''' </summary>
    Private Sub dgSignplates_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSignplates.MouseDown
        Dim f As frmSignplates = Nothing
        Try
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dgSignplates.HitTest(New System.Drawing.Point(e.X, e.Y))
            ' Clicks on headers or empty space give Row -1 and do nothing.
            If hti.Row = -1 Then
                Exit Sub
            End If

            If hti.Column <> 0 Then
                Exit Sub
            End If

            'get signpost ID to determine if its an insert or not and for add'l sign plate processing
            Dim intSignpostID As Integer
            intSignpostID = CInt(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID"))

            'if SignpostID is 0 or the dataset row state is Added then save the data first else dont.
            If intSignpostID = 0 OrElse _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).RowState = DataRowState.Added Then
                If IsValid() Then
                    'save.
                    If Not isReadOnly Then
                        ' Read-only forms skip the save, so the ID re-read below stays as it was.
                        _signpost.Save()
                    End If
                    intSignpostID = CInt(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID"))
                Else
                    MessageBox.Show("A valid signpost is necessary before adding a signplate", "Signpost", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            ' Column 0 holds the row's SignplateID. The post ID, the road number text and this
            ' form are passed along with it.
            f = New frmSignplates(CInt(dgSignplates(hti.Row, 0)), intSignpostID, Me.txtRoadNumber.Text, Me)
            Dim result As DialogResult = f.ShowDialog(Me)

            ' Reloads the plate rows so changes made in the dialog appear in the grid.
            _signpost.RefreshSignplates()

            If Not isReadOnly Then
                _signpost.AddNewSignPlateRow()
            End If

            If result = Windows.Forms.DialogResult.OK Then
                InitMaintenanceCategoryList()
            End If

            ' The timer's second tick refreshes the feature tree; see _delayTimer_Tick.
            _delayTimer.Start()

        Catch ex As Exception
            'message and log
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while selecting a signplate from the datagrid with the mouse.", ex, "frmSignposts", "dgSignplates_MouseDown(sender, e)", String.Format("e.X = {0}, e.Y = {1}", e.X, e.Y)))
            MessageBox.Show(ex.Message)
        Finally
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here, even
            ' after an error.
            If f IsNot Nothing Then
                f.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies this signpost to a new record with its plates, then asks for a new milepost. The old
    ''' ID is needed after the clone. The plates can only be cloned once the new post is saved under
    ''' its own ID. The category list is rebuilt after the plate rows are reloaded.
    ''' </summary>
    Protected Overrides Sub CloneInventory()
        Try
            'To clone a milepost inventory:
            '.  Save the current record's sign post id
            Dim intID As Integer
            ' Read before the clone step replaces the ID in the data set.
            intID = CInt(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID"))

            '.  Clone the current record so its new sign post id is stored in the data set
            data.Clone()

            '.  Save the inventory
            SaveInventory()
            ' The plates need the saved post, so a failed save ends the clone here.
            If HasChanges Then Exit Sub

            '.  Using the sign post id from the step above, have _signpost clone the sign plate data and set all dates to null
            Dim intNewID As Integer
            ' Read after the save, so this is the ID the new post was saved under.
            intNewID = CInt(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID"))
            _signpost.CloneSignPlates(intID, intNewID)

            '.  Reload the sign plates using the new sign post ID
            _signpost.RefreshSignplates()

            If Not isReadOnly Then
                _signpost.AddNewSignPlateRow()
            End If

            '.  Reinit the maint tabs w/ the new sign post
            InitMaintenanceCategoryList()

            ' Offers at most one install record, as the road-number constructor does. On OK the
            ' chosen history date becomes the clone's DateInstalled; on cancel the row is removed.
            For Each row As DataRow In _signpost.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                If row.Item("InstallFlag") IsNot DBNull.Value AndAlso CBool(row.Item("InstallFlag")) = True Then
                    'show the local activity code selector
                    Dim selector As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Insert, _signpost)
                    If selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        'add a row to maintenance
                        Dim newRow As DataRow = _signpost.DataSet.Tables("Maintenance").NewRow
                        newRow.Item("MaintenanceActivityNumberID") = selector.SelectedMaintenanceActivityNumberID
                        newRow.Item("SignPostID") = _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignpostID")
                        _signpost.DataSet.Tables("Maintenance").Rows.Add(newRow)

                        'open a window for this row w/ the frmMaintenanceHistory
                        Dim mHistoryForm As New frmMaintRequestToHistory(_signpost, newRow)
                        If mHistoryForm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                            'remove the added row
                            _signpost.DataSet.Tables("Maintenance").Rows.Remove(newRow)
                        Else
                            'update date installed
                            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("DateInstalled") = mHistoryForm.DataRow("MaintenanceDate")
                        End If
                        mHistoryForm = Nothing
                    End If
                    selector = Nothing
                    Exit For
                End If
            Next

            '.  Get the user to place a new milepost at this new sign post's location.
            txtMilePost.ReadOnly = False
            txtMilePost.Text = ""
            ' Moves the main window's feature selector to the clone's key and road number.
            DirectCast(MdiParent, frmMain).FeatureSelector.SelectNode(data.FeatureKey, Me.txtRoadNumber.Text)

            ' The emptied milepost is flagged with a message and given focus, so the user enters
            ' the new location next.
            SetControlValid(Me.txtMilePost, False, "Enter a milepost for cloned record")
            Me.txtMilePost.Focus()

        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while cloning signpost.", ex, "frmSignposts", "CloneInventory()"))
            ' Errors are logged and shown in full; nothing is rethrown.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the base DeleteClone first, then the SignpostData's own DeleteClone.
    ''' </summary>
    Protected Overrides Sub DeleteClone()
        MyBase.DeleteClone()
        _signpost.DeleteClone()
    End Sub

    ''' <summary>
    ''' Saves the signpost through the base class, then each plate's SignplateData. Errors are
    ''' logged and reported on the main window but not rethrown.
    ''' </summary>
    Protected Overrides Sub SaveInventory()
        Try
            MyBase.SaveInventory()

            'Loop through maintenance array and save if dirty.
            For i As Integer = 0 To _signplatemaintenance.Length - 1
                ' And does not short-circuit, so IsValid runs on every pass and re-marks the
                ' form's fields each time. A plate is saved only while the whole form is valid.
                If _signplatemaintenance(i) IsNot Nothing And IsValid() Then
                    _signplatemaintenance(i).Save()
                End If
            Next

        Catch ex As Exception
            If MdiParent IsNot Nothing Then
                DirectCast(MdiParent, frmMain).updateInventoryMessage("Error saving inventory.", -1)
            End If
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error saving inventory.", ex, "frmInventoryButtons", "SaveInventory()"))
        End Try
    End Sub
#End Region

#Region "     ***TAB_PAGE_FUNCTIONS AND EVENTS***"
    ''' <summary>
    ''' Item 0 is the post, and item k selects _signplatemaintenance(k - 1). A SelectedIndex of -1,
    ''' as after Clear, leaves the grids bound as they were.
    ''' </summary>
    Private Sub lstMaintCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If lstMaintCategory.SelectedIndex = 0 Then
            'set the data binding for the sub inventory dataset and the master info
            dgMRequest.SetDataBinding(_signpost)
            dgMActivity.SetDataBinding(_signpost, isReadOnly)
        ElseIf Not lstMaintCategory.SelectedIndex = -1 Then
            dgMRequest.SetDataBinding(_signplatemaintenance(lstMaintCategory.SelectedIndex - 1))
            dgMActivity.SetDataBinding(_signplatemaintenance(lstMaintCategory.SelectedIndex - 1), isReadOnly)
        End If
    End Sub

    ''' <summary>
    ''' Handles a status-change request from either maintenance grid by opening the history dialog
    ''' on that grid's row. The dialog's result is not used.
    ''' </summary>
    Private Sub dgMRequest_ChangeStatusRequest(ByVal sender As Object, ByVal MaintenanceInventory As IMaintenanceInventory, ByVal Data As System.Data.DataRow) Handles dgMRequest.ChangeStatusRequest, dgMActivity.ChangeStatusRequest
        Dim f As New frmMaintRequestToHistory(MaintenanceInventory, Data)

        f.ShowDialog()
    End Sub
#End Region

#Region "     ***MAINTENACE_ACTIVITY_CLONE_FUNCTIONS***"
    ''' <summary>
    ''' Copies one maintenance activity row, as History rows saved at once, to the plates the user
    ''' ticks and optionally to the post. BindingCode is the plate ID when the source row belongs to
    ''' a plate, otherwise the post ID. It is handed to the clone form together with a flag that
    ''' says which kind it is.
    ''' </summary>
    Private Sub dgMActivity_CloneActivityRequest(ByVal dr As System.Data.DataRow) Handles dgMActivity.CloneActivityRequest
        'determine if there are plates associated w/ this post
        Dim signPlate As Boolean = False, BindingCode As Integer
        If dr.Item("SignPlateID") IsNot DBNull.Value Then
            signPlate = True
            BindingCode = CInt(dr.Item("SignPlateID"))
        Else
            BindingCode = CInt(dr.Item("SignPostID"))
        End If

        ' A copy, so the DoClone column added next never reaches the plates table bound to
        ' dgSignplates.
        Dim dt As DataTable = _signpost.DataSet.Tables(SignpostData.TableIndex.Signplates).Copy

        dt.Columns.Add("DoClone", GetType(Boolean))

        Dim cloneform As New frmCloneMaintenanceActivity(BindingCode, dt, signPlate)

        If cloneform.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim dv As DataView = New DataView(dt)
            ' Rows whose DoClone is still DBNull or False are filtered out.
            dv.RowFilter = "DoClone=True"

            'loop through each and add a maintenance record based upon the original and affected record
            For Each sp As SignplateData In _signplatemaintenance
                ' Each plate object holds its plate as the single row of its Signplate table.
                Dim SignplateRow As DataRow = sp.DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0)

                For Each drc As DataRowView In dv
                    ' Matching by SignplateID ties a ticked row to its plate object. A row with ID
                    ' 0 has no plate object, so ticking it clones nothing.
                    If CInt(drc.Item("SignPlateID")) = CInt(SignplateRow.Item("SignPlateID")) Then
                        'clone
                        Dim cloneRow As DataRow = sp.DataSet.Tables("Maintenance").NewRow
                        cloneRow.Item("MaintenanceActivityNumberID") = dr.Item("MaintenanceActivityNumberID")
                        cloneRow.Item("MaintenanceActivityReasonTypeID") = dr.Item("MaintenanceActivityReasonTypeID")
                        cloneRow.Item("MaintenanceDate") = dr.Item("MaintenanceDate")
                        cloneRow.Item("MaintenanceTime") = dr.Item("MaintenanceTime")
                        cloneRow.Item("MaintenanceBy") = dr.Item("MaintenanceBy")
                        cloneRow.Item("WorkOrder") = dr.Item("WorkOrder")
                        cloneRow.Item("ActivityComment") = dr.Item("ActivityComment")
                        cloneRow.Item("Status") = MaintenanceData.StatusType.History
                        cloneRow.Item("SignPlateID") = SignplateRow.Item("SignPlateID")
                        sp.DataSet.Tables("Maintenance").Rows.Add(cloneRow)
                        ' Each clone is saved immediately through the plate's Maintenance object,
                        ' not with the form's Save.
                        sp.Maintenance.Save()
                    End If
                Next
            Next

            'clone the sign post if necessary too
            If cloneform.ClonePost Then
                ' When ClonePost is set, the same activity is added to the post itself and saved
                ' right away.
                Dim cloneRow As DataRow = _signpost.DataSet.Tables("Maintenance").NewRow
                cloneRow.Item("MaintenanceActivityNumberID") = dr.Item("MaintenanceActivityNumberID")
                cloneRow.Item("MaintenanceActivityReasonTypeID") = dr.Item("MaintenanceActivityReasonTypeID")
                cloneRow.Item("MaintenanceDate") = dr.Item("MaintenanceDate")
                cloneRow.Item("MaintenanceTime") = dr.Item("MaintenanceTime")
                cloneRow.Item("MaintenanceBy") = dr.Item("MaintenanceBy")
                cloneRow.Item("WorkOrder") = dr.Item("WorkOrder")
                cloneRow.Item("ActivityComment") = dr.Item("ActivityComment")
                cloneRow.Item("Status") = MaintenanceData.StatusType.History
                cloneRow.Item("SignPostID") = _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignPostID")
                _signpost.DataSet.Tables("Maintenance").Rows.Add(cloneRow)
                _signpost.Maintenance.Save()
            End If
        End If

        cloneform = Nothing
    End Sub
#End Region

#Region "     ***MAINTENANCE_INSPECTION_FUNCTIONS***"
    'this refers to the post only
    Private Sub InspectionDateChanged(ByVal MaintenanceActivityNumber As String, ByVal NewInspectionDate As Date)
        ' Returns without asking when the post already has this date. A DBNull LastInspection
        ' always leads to the question.
        If _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("LastInspection") IsNot DBNull.Value AndAlso NewInspectionDate = CDate(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("LastInspection")) Then
            Exit Sub
        End If

        'we have a different date, so ask
        Dim dr As DialogResult
        dr = MessageBox.Show(String.Format("{0} indicates a new INSPECTION date of {1}." & ControlChars.CrLf & "Would you like to change this record's last INSPECTION date?", MaintenanceActivityNumber, NewInspectionDate.ToShortDateString), "Inspection Date Change Request", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).BeginEdit()
            ' Stored as a short date string, while DateInstalledChange stores the Date itself.
            ' BeginEdit and EndEdit make this one committed edit.
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("LastInspection") = NewInspectionDate.ToShortDateString
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as InspectionDateChanged, but for the post's DateInstalled: no prompt when the
    ''' dates match, otherwise Yes overwrites the date.
    ''' </summary>
    Private Sub DateInstalledChange(ByVal maintenanceActivityNumber As String, ByVal NewDateInstalled As Date)
        If _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("DateInstalled") IsNot DBNull.Value AndAlso NewDateInstalled = CDate(_signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("DateInstalled")) Then
            Exit Sub
        End If

        'we have a different date, so ask
        Dim dr As DialogResult
        dr = MessageBox.Show(String.Format("{0} indicates a date INSTALLED of {1}." & ControlChars.CrLf & "Should it be saved as this record's INSTALLATION date?", maintenanceActivityNumber, NewDateInstalled.ToShortDateString), "Date Installed Change Request", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).BeginEdit()
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("DateInstalled") = NewDateInstalled
            _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Handles an install date reported by a plate's maintenance. The plate is looked up in
    ''' _signplatemaintenance by SignplateID, and the date is written to that entry, which is the
    ''' one SaveInventory saves. If no entry has the ID, nothing happens. A DBNull date always
    ''' prompts, and an equal one never does.
    ''' </summary>
    Private Sub DateInstalledChangeSignplate(ByVal SignPlate As SignplateData, ByVal maintenanceActivityNumber As String, ByVal NewDateInstalled As Date)
        'find the plate
        Dim sidx As Integer = -1
        ' Later matches overwrite sidx, so with duplicate IDs the last entry wins.
        For j As Integer = 0 To _signplatemaintenance.Length - 1
            If _signplatemaintenance(j) IsNot Nothing Then
                If CInt(_signplatemaintenance(j).DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("SignplateID")) = CInt(SignPlate.DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("SignplateID")) Then
                    sidx = j
                End If
            End If
        Next

        If sidx = -1 Then
            Exit Sub
        End If

        If _signplatemaintenance(sidx).DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("DateInstalled") IsNot DBNull.Value AndAlso NewDateInstalled = CDate(_signplatemaintenance(sidx).DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("DateInstalled")) Then
            Exit Sub
        End If

        'we have a different date, so ask
        Dim dr As DialogResult
        dr = MessageBox.Show(String.Format("{0} indicates a date INSTALLED of {1}." & ControlChars.CrLf & "Should it be saved as this record's INSTALLATION date?", maintenanceActivityNumber, NewDateInstalled.ToShortDateString), "Date Installed Change Request", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then
            _signplatemaintenance(sidx).DataSet.Tables(SignplateData.TableIndex.Signplate).Rows(0).Item("DateInstalled") = NewDateInstalled
        End If
    End Sub

    ''' <summary>
    ''' Holds mdpLastInspection's value from when it gained focus, so Leave can tell whether the
    ''' user changed it.
    ''' </summary>
    Private _orgInspectionDate As String
    Private Sub mdpLastInspection_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mdpLastInspection.Enter
        Me._orgInspectionDate = mdpLastInspection.Value
    End Sub

    ''' <summary>
    ''' When the inspection date changed and at least one activity code carries InspectionFlag,
    ''' offers to record an inspection history row. Cancelling either dialog leaves no row. Unlike
    ''' the install flow, no date is copied back.
    ''' </summary>
    Private Sub mdpLastInspection_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mdpLastInspection.Leave
        'if the last inspection date has changed, save the record and add an inspection history record
        If Me._orgInspectionDate <> mdpLastInspection.Value Then
            'see if there is an inspection activity
            Dim blnInspectionOK As Boolean = False
            ' The loop only needs to know whether any inspection code exists; the selector lets
            ' the user pick which one.
            For Each row As DataRow In _signpost.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                If row.Item("InspectionFlag") IsNot DBNull.Value AndAlso CBool(row.Item("InspectionFlag")) = True Then
                    blnInspectionOK = True
                End If
            Next

            If blnInspectionOK Then
                'insert a records to track this change
                Dim selector As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Inspection, _signpost)
                If selector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'add a row to maintenance
                    Dim newRow As DataRow = _signpost.DataSet.Tables("Maintenance").NewRow
                    newRow.Item("MaintenanceActivityNumberID") = selector.SelectedMaintenanceActivityNumberID
                    newRow.Item("SignPostID") = _signpost.DataSet.Tables(SignpostData.TableIndex.Signpost).Rows(0).Item("SignPostID")
                    _signpost.DataSet.Tables("Maintenance").Rows.Add(newRow)

                    'open a window for this row w/ the frmMaintenanceHistory
                    Dim mHistoryForm As New frmMaintRequestToHistory(_signpost, newRow)
                    mHistoryForm.Text = "New Maintenance History Record"
                    If mHistoryForm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        'remove the added row
                        _signpost.DataSet.Tables("Maintenance").Rows.Remove(newRow)
                    End If
                    mHistoryForm = Nothing
                End If
                selector = Nothing
            End If

        End If
    End Sub
#End Region

#Region "     ***MISCELLANEOUS***"
    ''' <summary>
    ''' Returns True unless the text is numeric and outside 0 to 255. Examples: "" gives True, "abc"
    ''' gives True, "255" gives True, "256" gives False and "-3" gives False. CInt rounds, so
    ''' "255.4" passes and "255.6" fails.
    ''' </summary>
    Private Function CheckForTinyInt(ByVal tinyIntBox As TextBox) As Boolean
        If tinyIntBox.Text.Length > 0 Then
            If IsNumeric(tinyIntBox.Text) Then
                If CInt(tinyIntBox.Text) < 0 Or CInt(tinyIntBox.Text) > 255 Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Counts timer ticks so the refresh runs on the second tick after Start.
    ''' </summary>
    Private cnt As Integer
    ''' <summary>
    ''' The first tick after Start only bumps cnt and shows "Refreshing feature tree...". The second
    ''' resets cnt and stops the timer. When the form has an MDI parent, it also refreshes the
    ''' feature tree, clears validation messages and sets the status to "Ready.". The timer is
    ''' started after a plate dialog and after a delete.
    ''' </summary>
    Private Sub _delayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _delayTimer.Tick

        If cnt = 1 Then
            cnt = 0
            _delayTimer.Stop()

            Try

                If MdiParent IsNot Nothing Then
                    Me.RaiseEventRefreshFeatureTree(True, False)

                    Me.RaiseEventValidationMessage(Nothing)

                    'once all messages are cleared then update the toolbar
                    CType(MdiParent, frmMain).updateInvTypeName("")

                    CType(MdiParent, frmMain).updateInventoryMessage("Ready.", -1)
                End If

            Catch ex As Exception
                If MdiParent IsNot Nothing Then
                    CType(MdiParent, frmMain).updateInventoryMessage("Error deleting inventory.", -1)
                End If
                SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error deleting inventory.", ex, "frmSignPosts", "DeleteInventory()"))
                MessageBox.Show(ex.ToString)
            End Try

        Else
            cnt = cnt + 1
            CType(MdiParent, frmMain).updateInventoryMessage("Refreshing feature tree...", -1)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the signpost if PreDelete agrees, hides the form, and lets the timer refresh the
    ''' feature tree afterwards. The timer still ticks while the form is hidden.
    ''' </summary>
    Protected Overrides Sub DeleteInventory()
        Try
            If Not PreDelete() Then
                Exit Sub
            End If

            data.Delete()
            Me.Hide()

            _delayTimer.Start()

        Catch ex As Exception
            If MdiParent IsNot Nothing Then
                CType(MdiParent, frmMain).updateInventoryMessage("Error deleting inventory.", -1)
            End If
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error deleting inventory.", ex, "frmSignPosts", "DeleteInventory()"))
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Values match the tab page indexes used with tabCtlSignpost.TabPages. All (-1) is no page and
    ''' tells IsValidTabControl to check every tab.
    ''' </summary>
    Private Enum Tabs As Integer
        All = -1
        Description = 0
        Maintenance = 1
        GIS = 2
    End Enum
#End Region

End Class
