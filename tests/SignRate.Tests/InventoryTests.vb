Imports System.IO
Imports System.Reflection
Imports SignRateClassLib
Imports Xunit

''' <summary>
''' xUnit runs the tests of one named collection one at a time, so these tests can share the single
''' test database that each one rebuilds.
''' </summary>
<Collection("Database")>
Public Class InventoryTests

    ''' <summary>The test county in a fresh database and the main window shown.</summary>
    Private Shared Function Main() As frmMain
        ' The database is rebuilt from TestCounty.sql in the test's output folder before anything
        ' else, so rows inserted or flagged by an earlier test never carry over. ValidateUser and
        ' the window's load both run after the rebuild.
        TestDatabase.Reset(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestCounty.sql")))
        SignRateData.ValidateUser()
        Dim window As New frmMain
        window.Show()
        Return window
    End Function

    ''' <summary>The sign post opened as the main window opens it from its tree node.</summary>
    Private Shared Function Post(ByVal window As frmMain, ByVal id As Integer) As frmSignpost
        ' The tree node is selected before the feature is loaded, as a click on it would do. The
        ' form is then taken as the last MDI child, so the cast throws InvalidCastException if
        ' loading left some other form last.
        window.FeatureSelector.SelectNode("SI*" & id, "5")
        LoadFeature(window, "SI*" & id)
        Return CType(window.MdiChildren.Last(), frmSignpost)
    End Function

    ''' <summary>The inventory form's data, as its own Save and Delete reach it.</summary>
    Private Shared Function Data(ByVal form As frmInventoryButtons) As IInventory
        ' Reads the form's private field named data by reflection. If that field is renamed,
        ' GetField returns Nothing and this line throws NullReferenceException.
        Return CType(GetType(frmInventoryButtons).GetField("data", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), IInventory)
    End Function

    <Fact>
    Public Sub ASignPostOpensWithItsFieldsAndSavesOnlyWhatChanged()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' Post 900 in the test data is on MAIN ST at mile 0.500, with post type 1 in Good
        ' condition. A form that has only just loaded must report no changes.
        Assert.Equal("MAIN ST", Find(Of Control)(form, "txtRoadName").Text)
        Assert.Equal("0.500", Find(Of TextBox)(form, "txtMilePost").Text)
        Assert.Equal(1, Find(Of ComboBox)(form, "cboSignPostTypeID").SelectedValue)
        Assert.Equal("Good", Find(Of ComboBox)(form, "cCboConditionPost").Text)
        Assert.False(form.HasChanges)

        ' A milepost that is not a number is refused on save: the box turns yellow and the
        ' validation status asks for corrections.
        Find(Of TextBox)(form, "txtMilePost").Text = "abc"
        Click(form, "btnSave")
        Assert.Equal(Color.Yellow, Find(Of TextBox)(form, "txtMilePost").BackColor)
        Assert.Equal("Please correct the highlighted fields.", window.sbpValidation.Text)

        ' The milepost is set back to its loaded 0.500 and only the offset changes. So the save
        ' must flag UpdateOffset and the row's UpdateFlag, while UpdateMilepost stays null or 0,
        ' hence the coalesce.
        Find(Of TextBox)(form, "txtMilePost").Text = "0.500"
        Enter(form, "txtOffset", "7")
        Click(form, "btnSave")
        Assert.Equal("Inventory item saved.", window.sbpMessage.Text)
        ' SQLite hands integers back as Int64, which is why the expected values here are Long.
        Assert.Equal(7L, TestDatabase.Scalar("select Offset from SignPosts where SignPostID = 900"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and UpdateOffset = 1 and UpdateFlag = 1 and coalesce(UpdateMilepost, 0) = 0"))
        window.Close()
    End Sub

    <Fact>
    Public Sub ASignPlateOpensFromThePostsGridWithItsRatioAndSavesItsChange()
        Dim window As frmMain = Main()
        Dim postForm As frmSignpost = Post(window, 900)
        Dim seen As New List(Of Object)
        ' This action runs on the plate form that the grid press opens. It records what the form
        ' shows, then edits and saves it, all before PressCell returns, since the list is checked
        ' right after.
        Answer(Sub(plate)
                   seen.Add(Find(Of Label)(plate, "lblRatio").Text)
                   seen.Add(Find(Of Label)(plate, "lblRemainingLife").Text)
                   seen.Add(Find(Of ComboBox)(plate, "yCboControlSign").Text)
                   seen.Add(Find(Of TextBox)(Find(Of Control)(plate, "mdpDateInstalled"), "txtDate").BackColor = Color.Yellow)
                   seen.Add(CType(plate, frmSignplates).HasChanges)
                   ' Setting the second score to 0 turns the ratio from 5 to N/A, the last value
                   ' expected below.
                   Find(Of TextBox)(plate, "txtScore2").Text = "0"
                   seen.Add(Find(Of Label)(plate, "lblRatio").Text)
                   Enter(plate, "txtLegendDetail", "FADED")
                   Click(plate, "btnSave")
               End Sub)
        PressCell(Find(Of DataGrid)(postForm, "dgSignplates"), 0, 0)
        ' Type III sheeting lasts 10 years: installed 2020-05-01, it is worn out on 2030-05-01.
        Dim life As String = Math.Round((#5/1/2030# - Now).TotalDays / 365, 1).ToString
        ' Expected in order: ratio 5, the remaining life, control sign No, installed date not
        ' highlighted, no pending changes, and the ratio after the score edit. The life is
        ' computed at run time; with 1,826 days left it is Math.Round(1826 / 365, 1) = 5.0, which
        ' prints as 5.
        Assert.Equal(New Object() {"5", life, "No", False, False, "N/A"}, seen.ToArray())
        ' Only the legend's update flag is set; the serial number's flag stays null or 0.
        Assert.Equal("FADED", TestDatabase.Scalar("select LegendDetail from SignPlates where SignPlateID = 1 and UpdateLegendDetail = 1 and coalesce(UpdateSerialNumber, 0) = 0"))
        window.Close()
    End Sub

    <Fact>
    Public Sub APlateDeletedFromItsDialogIsSoftDeletedWithItsRemoval()
        Dim window As frmMain = Main()
        Dim postForm As frmSignpost = Post(window, 900)
        ' The answers follow the order the plate delete asks for them: Delete pressed on the
        ' plate, Yes to confirm, the REM removal code with OK, then the removal date and crew.
        Answer(Sub(plate) Click(plate, "btnDelete"), Press("Yes"), Code("REM - Remove", "btnOk"), History("12/13/2026", "Crew 5"))
        ' Row 1 of the plates grid opens plate 2, the plate expected to be soft-deleted below.
        PressCell(Find(Of DataGrid)(postForm, "dgSignplates"), 1, 0)
        ' The plate row stays and is marked by DeleteFlag and the removal date. The removal is
        ' also kept as a finished Maintenance row (Status 3, as Move to history sets), flagged for
        ' insert, with activity 3, the REM code picked.
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPlates where DeleteFlag = 1 and SignPlateID = 2 and DateRemoved like '2026-12-13%'"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where SignPlateID = 2 and MaintenanceActivityNumberID = 3 and Status = 3 and InsertFlag = 1"))
        window.Close()
    End Sub

    <Fact>
    Public Sub AReferencePointShowsTheRoadsThatMeetThere()
        Dim window As frmMain = Main()
        ' Reference point 2 has two roads meeting at it in the test data. drawMap is private, so
        ' it is invoked by reflection to set the compass captions.
        LoadFeature(window, "RP*2")
        Dim form As frmRefPoints = CType(window.MdiChildren.Last(), frmRefPoints)
        Dim grid As DataGrid = Find(Of DataGrid)(form, "dgRefPoint")
        Assert.Equal(2, form.BindingContext(grid.DataSource, grid.DataMember).Count)
        CType(GetType(frmRefPoints).GetMethod("drawMap", BindingFlags.NonPublic Or BindingFlags.Instance), MethodInfo).Invoke(form, Nothing)
        Dim compass As SignRateControlLib.RPCompass = Find(Of SignRateControlLib.RPCompass)(form, "visRefPoint")
        ' Captions run north, east, south, west: road 00005 on the north-south line and road 00012
        ' on the east-west line.
        Assert.Equal({"00005", "00012", "00005", "00012"}, {compass.CaptionNorth, compass.CaptionEast, compass.CaptionSouth, compass.CaptionWest})

        ' With its roads removed the node is refused, and a blank road row is offered under it.
        Dim roads As CurrencyManager = CType(form.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager)
        ' Both roads are removed through the currency manager, as the grid would remove them.
        roads.RemoveAt(0)
        roads.RemoveAt(0)
        ' Both saves must refuse the node with no roads. Afterwards the table holds a single row,
        ' the blank road the form offers in place of the removed ones.
        Click(form, "btnSave")
        Click(form, "btnSave")
        Assert.Equal("Please correct the highlighted fields.", window.sbpValidation.Text)
        Assert.Equal(1, CType(grid.DataSource, DataTable).Rows.Count)
        Assert.Equal(1, roads.Count)
        ' Undoes the removals and the blank row in memory, leaving the data set with no pending
        ' changes before the window closes.
        CType(grid.DataSource, DataTable).DataSet.RejectChanges()
        window.Close()
    End Sub

    ''' <summary>
    ''' Each GISView value must give the post form its own coordinate panel type on the GIS tab, and
    ''' coordinates saved through that panel must reach the post row.
    ''' </summary>
    <Theory>
    <InlineData(1, "GIS_OneMilepost_DD")>
    <InlineData(2, "GIS_OneMilepost_DMS")>
    <InlineData(3, "GIS_OneMilepost_SPC")>
    Public Sub TheGISViewSettingChoosesThePostsCoordinatePanel(ByVal view As Integer, ByVal panel As String)
        Dim settings As Object = UserSettings()
        ' The setting is changed by reflection before the window opens so that the post form
        ' builds the matching panel. It is set back to 1 at the end for the tests that follow.
        settings.GetType().GetProperty("GISView").SetValue(settings, view)
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        Dim gis As Control = Find(Of TabPage)(form, "tpGIS").Controls(1)
        Assert.Equal(panel, gis.GetType().Name)
        ' The panel and the form get the same coordinates: SetBinding fills the panel, and the
        ' form's handler is called directly with matching event data, as the panel would raise it.
        ' The save must then store X, Y and the spatial ID on post 900.
        CType(gis, SignRateControlLib.IGIS_OneMilepost).SetBinding(-122.25D, 47.5D, 0D, "S9")
        GetType(frmSignpost).GetMethod("GIS_CoordinatesChanged", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(form, {New SignRateControlLib.GIS_EventArgs(-122.25D, 47.5D, 0D, "S9")})
        Click(form, "btnSave")
        Assert.Equal("S9", TestDatabase.Scalar("select SpatialID from SignPosts where SignPostID = 900 and X = -122.25 and Y = 47.5"))
        settings.GetType().GetProperty("GISView").SetValue(settings, 1)
        window.Close()
    End Sub

    ''' <summary>The answer to the maintenance history dialog: a date, who did it, OK.</summary>
    Private Shared Function History(ByVal day As String, ByVal by As String) As Action(Of Form)
        ' The picker's text is set, then pushed into the bound data with its first binding's
        ' WriteValue, so the date is in the row before OK is pressed.
        Return Sub(dialog)
                   Dim picker As SignRateControlLib.MyDatePicker = Find(Of SignRateControlLib.MyDatePicker)(dialog, "mdpMaintDate")
                   picker.Value = day
                   picker.DataBindings(0).WriteValue()
                   Enter(dialog, "txtBy", by)
                   Click(dialog, "btnOk")
               End Sub
    End Function

    ''' <summary>The answer to the activity code selector: the code picked, then OK or Cancel.</summary>
    Private Shared Function Code(ByVal localCode As String, ByVal button As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim codes As ListBox = Find(Of ListBox)(dialog, "lstCodes")
                   ' With Nothing, no code is selected and the dialog is simply closed with the
                   ' given button. FindStringExact gives -1 for an unknown code, which clears the
                   ' selection.
                   If localCode IsNot Nothing Then codes.SelectedIndex = codes.FindStringExact(localCode)
                   Click(dialog, button)
               End Sub
    End Function

    <Fact>
    Public Sub ANewRequestRowIsFlaggedForInsertAndSavedUnderTheNextID()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        Dim requests As DataGridMaintenanceRequest = Find(Of DataGridMaintenanceRequest)(form, "dgMRequest")
        ' Mono raises Enter again each time a cell editor takes focus, and Leave once.
        Dim history As Control = Find(Of Control)(form, "dgMActivity")
        ' Replays the focus order Mono gives when leaving the history grid and entering the
        ' requests grid, so the form treats the new row as it would after real focus changes.
        Raise(history, "OnEnter", EventArgs.Empty)
        Raise(history, "OnEnter", EventArgs.Empty)
        Raise(history, "OnLeave", EventArgs.Empty)
        Raise(requests, "OnEnter", EventArgs.Empty)
        Raise(requests, "OnEnter", EventArgs.Empty)
        Dim row As DataRow = requests.DataTable.NewRow()
        row("MaintenanceRequestDate") = #12/15/2026#
        row("MaintenanceActivityNumberID") = 3
        row("WorkOrder") = "WO-7"
        ' The test data holds maintenance rows 1 and 2, so the new row must be saved as 3, as a
        ' request (Status 1) flagged for insert.
        requests.DataTable.Rows.Add(row)
        Click(form, "btnSave")
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where MaintenanceID = 3 and SignPostID = 900 and Status = 1 and InsertFlag = 1 and WorkOrder = 'WO-7'"))
        window.Close()
    End Sub

    ''' <summary>
    ''' Deleted rows are included in the search, so a row still counts after Delete. If nothing
    ''' matches, the (0) throws IndexOutOfRangeException.
    ''' </summary>
    Private Shared Function Row(ByVal maintenance As DataTable, ByVal id As Integer) As DataRow
        Return maintenance.Select("MaintenanceID = " & id, "", DataViewRowState.CurrentRows Or DataViewRowState.Deleted)(0)
    End Function

    <Fact>
    Public Sub ASavedMaintenanceRowThatIsClearedStaysMarkedInError()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' The grids take focus through the tab order before anything is bound to them.
        Raise(New DataGridMaintenanceRequest, "OnEnter", EventArgs.Empty)
        Raise(New DataGridMaintenanceActivity, "OnEnter", EventArgs.Empty)
        Dim requests As DataGridMaintenanceRequest = Find(Of DataGridMaintenanceRequest)(form, "dgMRequest")
        Dim history As DataGridMaintenanceActivity = Find(Of DataGridMaintenanceActivity)(form, "dgMActivity")
        Dim table As DataTable = requests.DataTable
        Raise(requests, "OnEnter", EventArgs.Empty)
        ' Request 1 and history row 2 are emptied of their required fields inside an edit, then
        ' focus leaves each grid. Both rows must stay Modified, not be dropped as blank rows, and
        ' must carry row errors.
        Dim request As DataRow = Row(table, 1)
        request.BeginEdit()
        request("MaintenanceRequestDate") = DBNull.Value
        request("RequestComment") = DBNull.Value
        request("MaintenanceActivityNumberID") = DBNull.Value
        request.EndEdit()
        Raise(requests, "OnLeave", EventArgs.Empty)
        Raise(history, "OnEnter", EventArgs.Empty)
        Dim done As DataRow = Row(table, 2)
        done.BeginEdit()
        For Each column As String In {"MaintenanceTime", "MaintenanceDate", "MaintenanceActivityNumberID", "MaintenanceActivityReasonTypeID", "MaintenanceBy"}
            done(column) = DBNull.Value
        Next
        done.EndEdit()
        Raise(history, "OnLeave", EventArgs.Empty)
        Assert.Equal({DataRowState.Modified, DataRowState.Modified}, {request.RowState, done.RowState})
        Assert.True(request.HasErrors AndAlso done.HasErrors)
        ' Undoes the cleared values in memory so the window closes with nothing pending.
        table.DataSet.RejectChanges()
        window.Close()
    End Sub

    <Fact>
    Public Sub RenumberedNewMaintenanceRowsKeepTheEditsAndDeletesBesideThem()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' Another form saved a maintenance row since this one was loaded, so the new row's key is taken.
        TestDatabase.Execute("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceDate, Status, SignPlateID) values (3, 2, '2026-12-01 00:00:00', 3, 1)")
        Dim table As DataTable = Find(Of DataGridMaintenanceRequest)(form, "dgMRequest").DataTable
        Row(table, 1)("RequestComment") = "Leaning more"
        Row(table, 2).Delete()
        Dim added As DataRow = table.NewRow()
        added("MaintenanceRequestDate") = #12/15/2026#
        added("MaintenanceActivityNumberID") = 2
        added("Status") = 1
        added("SignPostID") = 900
        table.Rows.Add(added)
        Click(form, "btnSave")
        Assert.Equal("Inventory item saved.", window.sbpMessage.Text)
        Assert.Equal("Leaning more", TestDatabase.Scalar("select RequestComment from Maintenance where MaintenanceID = 1"))
        ' A deleted row is soft-deleted: its DeleteFlag is set and the row remains, and the flag
        ' comes back as Boolean True.
        Assert.Equal(True, TestDatabase.Scalar("select DeleteFlag from Maintenance where MaintenanceID = 2"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where MaintenanceID = 4 and SignPostID = 900"))
        window.Close()
    End Sub

    <Fact>
    Public Sub MoveToHistoryFlagsOnlyTheChangedColumnsAndOffersTheInspectionDate()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' Tab 1 holds the maintenance grids. Pressing the first request row's first cell starts
        ' Move to history, which is answered with the date and crew, then Yes to the offer to make
        ' that date the post's last inspection.
        Find(Of TabControl)(form, "tabCtlSignpost").SelectedIndex = 1
        Answer(History("12/14/2026", "Crew 2"), Press("Yes"))
        PressCell(Find(Of DataGrid)(form, "dgMRequest"), 0, 0)
        Click(form, "btnSave")
        ' Only the columns that changed are flagged; WorkOrder was not touched, so its flag stays
        ' null or 0.
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where MaintenanceID = 1 and Status = 3 and MaintenanceDate like '2026-12-14%' and MaintenanceBy = 'Crew 2' and UpdateFlag = 1 and UpdateStatus = 1 and UpdateMaintenanceDate = 1 and coalesce(UpdateWorkOrder, 0) = 0"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and LastInspection like '2026-12-14%'"))
        window.Close()
    End Sub

    <Fact>
    Public Sub MoveToHistoryEditsTheRequestWhenARowBeforeItIsDeleted()
        Dim window As frmMain = Main()
        ' History row 3 is added before the form loads and is then deleted in the form, so a
        ' deleted row sits among the rows when the request is moved.
        TestDatabase.Execute("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceDate, Status, SignPostID) values (3, 2, '2026-12-01 00:00:00', 3, 900)")
        Dim form As frmSignpost = Post(window, 900)
        Dim table As DataTable = Find(Of DataGridMaintenanceRequest)(form, "dgMRequest").DataTable
        Row(table, 3).Delete()
        Find(Of TabControl)(form, "tabCtlSignpost").SelectedIndex = 1
        Answer(History("12/14/2026", "Crew 2"), Press("Yes"))
        PressCell(Find(Of DataGrid)(form, "dgMRequest"), 0, 0)
        ' Request 1 becomes history with the answered crew, while row 2 keeps its Crew 4 from the
        ' test data.
        Assert.Equal({3, 3}, {CInt(Row(table, 1)("Status")), CInt(Row(table, 2)("Status"))})
        Assert.Equal({"Crew 2", "Crew 4"}, {Row(table, 1)("MaintenanceBy"), Row(table, 2)("MaintenanceBy")})
        table.DataSet.RejectChanges()
        window.Close()
    End Sub

    <Fact>
    Public Sub CloneOnAHistoryRowCopiesTheActivityToTheTickedPlates()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        Find(Of TabControl)(form, "tabCtlSignpost").SelectedIndex = 1
        ' In the clone dialog, only the plate mounted in position B is ticked; the assertion below
        ' expects this to be plate 2.
        Answer(Sub(dialog)
                   For Each plate As DataRowView In CType(Find(Of DataGridView)(dialog, "dgvPlates").DataSource, DataView)
                       plate("DoClone") = (plate("MountPosition").ToString = "B")
                   Next
                   Click(dialog, "btnClone")
               End Sub)
        ' Column 7 of the first history row is the cell this test presses to open the clone
        ' dialog.
        PressCell(Find(Of DataGrid)(form, "dgMActivity"), 0, 7)
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where SignPlateID is not null"))
        ' Only plate 2 gets the copy: a finished activity 1 by Crew 4, as on the source row,
        ' flagged for insert.
        Assert.Equal(2L, TestDatabase.Scalar("select SignPlateID from Maintenance where SignPlateID is not null and Status = 3 and MaintenanceActivityNumberID = 1 and MaintenanceBy = 'Crew 4' and InsertFlag = 1"))
        window.Close()
    End Sub

    <Fact>
    Public Sub DeleteAsksForTheRemovalAndSoftDeletesThePostAndItsPlates()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' The post delete asks for Yes to confirm, then the REM removal code, then the removal
        ' date and crew. The post and both of its plates get DeleteFlag and that date, and one
        ' removal is written to history.
        Answer(Press("Yes"), Code("REM - Remove", "btnOk"), History("12/14/2026", "Crew 2"))
        Click(form, "btnDelete")
        Assert.False(form.Visible)
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and DeleteFlag = 1 and DateRemoved like '2026-12-14%'"))
        Assert.Equal(2L, TestDatabase.Scalar("select count(*) from SignPlates where SignPostID = 900 and DeleteFlag = 1 and DateRemoved like '2026-12-14%'"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where SignPostID = 900 and MaintenanceActivityNumberID = 3 and Status = 3 and InsertFlag = 1 and MaintenanceBy = 'Crew 2'"))
        ' The tree is refreshed on the second tick of the form's timer, about two seconds on.
        Dim tree As TreeView = Find(Of TreeView)(window, "trvFeatures")
        ' Polls with DoEvents so the form's timer can fire, giving up after ten seconds. The
        ' assertion after the loop fails if the node is still in the tree.
        Dim deadline As Date = Now.AddSeconds(10)
        While window.FeatureSelector.findNode("SI*900", tree.Nodes) IsNot Nothing AndAlso Now < deadline
            Application.DoEvents()
        End While
        Assert.Null(window.FeatureSelector.findNode("SI*900", tree.Nodes))
        window.Close()
    End Sub

    <Fact>
    Public Sub DeleteTakesTheDateOfARemovalAlreadyInHistoryWithoutAsking()
        Dim window As frmMain = Main()
        ' A removal (activity 3) is already in history, so the delete takes its date and asks only
        ' for confirmation. No maintenance row is added, and the count stays at the three rows.
        TestDatabase.Execute("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceDate, Status, SignPostID) values (3, 3, '2026-12-01 00:00:00', 3, 900)")
        Dim form As frmSignpost = Post(window, 900)
        Answer(Press("Yes"))
        Click(form, "btnDelete")
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and DeleteFlag = 1 and DateRemoved like '2026-12-01%'"))
        Assert.Equal(3L, TestDatabase.Scalar("select count(*) from Maintenance"))
        window.Close()
    End Sub

    <Fact>
    Public Sub DeleteOffersToMoveARemovalRequestToHistoryAndTakesItsDate()
        Dim window As frmMain = Main()
        ' A removal request (Status 1) exists. The first Yes confirms the delete and the second
        ' agrees to move the request to history, whose date then becomes the removal date.
        TestDatabase.Execute("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceRequestDate, Status, SignPostID) values (3, 3, '2026-12-10 00:00:00', 1, 900)")
        Dim form As frmSignpost = Post(window, 900)
        Answer(Press("Yes"), Press("Yes"), History("12/12/2026", "Crew 3"))
        Click(form, "btnDelete")
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and DeleteFlag = 1 and DateRemoved like '2026-12-12%'"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from Maintenance where MaintenanceID = 3 and Status = 3 and MaintenanceBy = 'Crew 3' and UpdateFlag = 1"))
        window.Close()
    End Sub

    <Fact>
    Public Sub CancellingTheMoveToHistoryLeavesTheRequestAndAsksForTheRemoval()
        Dim window As frmMain = Main()
        TestDatabase.Execute("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceRequestDate, Status, SignPostID) values (3, 3, '2026-12-10 00:00:00', 1, 900)")
        Dim form As frmSignpost = Post(window, 900)
        ' The third answer cancels the move, so the request keeps Status 1. The delete then asks
        ' for the removal code and date, just as when there is no request.
        Answer(Press("Yes"), Press("Yes"), Press("Cancel"), Code("REM - Remove", "btnOk"), History("12/13/2026", "Crew 5"))
        Click(form, "btnDelete")
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and DeleteFlag = 1 and DateRemoved like '2026-12-13%'"))
        Assert.Equal(1L, TestDatabase.Scalar("select Status from Maintenance where MaintenanceID = 3"))
        window.Close()
    End Sub

    <Fact>
    Public Sub CloneMakesANewPostWithItsPlatesAndAsksForAMilepost()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' The activity code selector that the clone shows is closed with Cancel, with no code
        ' picked.
        Answer(Code(Nothing, "btnCancel"))
        ' A press on the button gives it the focus first.
        form.ActiveControl = Find(Of Button)(form, "btnClone")
        Click(form, "btnClone")
        ' The clone is written at once as post 901 with Offset 6 and two plates. The form shows it
        ' with the milepost blank and highlighted for entry.
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 901 and InsertFlag = 1 and Offset = 6"))
        Assert.Equal(2L, TestDatabase.Scalar("select count(*) from SignPlates where SignPostID = 901 and InsertFlag = 1"))
        Assert.Equal("", Find(Of TextBox)(form, "txtMilePost").Text)
        Assert.Equal(Color.Yellow, Find(Of TextBox)(form, "txtMilePost").BackColor)
        Assert.True(form.UnsavedClone)
        ' Closing with the clone unsaved is confirmed with Yes, and the inserted post 901 is gone
        ' again afterwards.
        Answer(Press("Yes"))
        window.Close()
        Assert.Equal(0L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 901"))
    End Sub

    <Fact>
    Public Sub ACloneWhoseSaveFailsClonesNoPlatesAndStaysUnsaved()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        ' The trigger makes every insert into SignPosts fail. So the clone's save fails, no plates
        ' are cloned, and a later Save leaves the clone unsaved.
        TestDatabase.Execute("create trigger refuse before insert on SignPosts begin select raise(abort, 'disk full'); end")
        ' Each failed save shows the logged error, then its trace.
        Answer(Press("OK"), Press("OK"))
        ' Each failed save shows two message boxes, so two OK answers are queued before the clone
        ' and again before the Save.
        form.ActiveControl = Find(Of Button)(form, "btnClone")
        Click(form, "btnClone")
        Assert.Equal(0L, TestDatabase.Scalar("select count(*) from SignPlates where SignPostID <> 900"))
        Answer(Press("OK"), Press("OK"))
        Click(form, "btnSave")
        Assert.True(form.UnsavedClone)
        Answer(Press("Yes"))
        window.Close()
        ' A form whose post never loaded closes as well.
        Dim empty As New frmSignpost
        empty.Show()
        empty.Close()
        Assert.True(empty.IsDisposed)
    End Sub

    <Fact>
    Public Sub ANewPlateTakesItsTypesDefaultsAndIsSavedUnderTheNextID()
        Dim window As frmMain = Main()
        Dim postForm As frmSignpost = Post(window, 900)
        Answer(Code(Nothing, "btnCancel"))
        ' Plate ID 0 opens a new plate on post 900. Choosing the second plate type fills that
        ' type's size, color and sheeting, and the save uses 3, the next free plate ID.
        Dim plate As New frmSignplates(0, 900, "5", postForm)
        plate.Show()
        Find(Of ComboBox)(plate, "mcCboSignplateTypeId").SelectedIndex = 1
        Click(plate, "btnSave")
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPlates where SignPlateID = 3 and SignPostID = 900 and SignPlateTypeID = 2 and SignPlateSize = '18x12' and SignColorTypeID = 2 and SheetingMaterialTypeID = 2 and InsertFlag = 1"))
        plate.Dispose()
        window.Close()
    End Sub

    <Fact>
    Public Sub APostAndItsPlateOpenReadOnlyWhileAnUploadKeyIsStoredAndNothingWaits()
        Dim window As frmMain = Main()
        ' With UploadStarted set and an upload key stored, the post opens after a Record Locked
        ' message, read-only with Save disabled. A plate opened from it is read-only too.
        TestDatabase.Execute("insert into _ApplicationProperties (AdminUnitLicenseID, UploadStarted, UploadKey) values (1001, 1, '121526 10:00:00-adams')")
        Dim locked As String = Nothing
        Answer(Sub(box)
                   locked = box.Text
                   Press("OK")(box)
               End Sub)
        Dim form As frmSignpost = Post(window, 900)
        Assert.Equal("Record Locked", locked)
        Assert.True(form.IsReadOnly)
        Assert.False(Find(Of Button)(form, "btnSave").Enabled)
        Answer(Press("OK"))
        Dim plate As New frmSignplates(1, 900, "5", form)
        Assert.True(plate.IsReadOnly)
        plate.Dispose()

        ' Once the post carries a pending change (UpdateFlag), the same stored key no longer makes
        ' it read-only.
        TestDatabase.Execute("update SignPosts set UpdateFlag = 1")
        Assert.False(Post(window, 900).IsReadOnly)
        window.Close()
    End Sub

    <Fact>
    Public Sub TheMilepostCalculatorAddsAheadSubtractsBackAndRefusesWhatIsNotANumber()
        Dim calc As New frmMPCalc
        calc.Show()
        ' 2640 ft is half a mile. With N as the ahead direction and btnN chosen, 12 + 0.5 is shown
        ' as 12.500, to three places.
        Find(Of TextBox)(calc, "txtMilepost").Text = "12"
        Find(Of TextBox)(calc, "txtDistance").Text = "2640"
        Find(Of RadioButton)(calc, "radFt").Checked = True
        Find(Of ComboBox)(calc, "cboAhead").SelectedItem = "N"
        Find(Of ComboBox)(calc, "cboBack").SelectedItem = "S"
        Click(calc, "btnN")
        Click(calc, "Button1")
        Assert.Equal("12.500", Find(Of TextBox)(calc, "txtResult").Text)
        ' In miles, going S, the back direction, subtracts from the same milepost: 12 - 1.25 =
        ' 10.750.
        Find(Of RadioButton)(calc, "radMile").Checked = True
        Find(Of TextBox)(calc, "txtDistance").Text = "1.25"
        Click(calc, "btnS")
        Click(calc, "Button1")
        Assert.Equal("10.750", Find(Of TextBox)(calc, "txtResult").Text)

        ' Each non-number typed into distance or milepost must show one box titled Error, answered
        ' with OK.
        Dim errors As New List(Of String)
        Dim note As Action(Of Form) = Sub(box)
                                          errors.Add(box.Text)
                                          Press("OK")(box)
                                      End Sub
        Answer(note, note)
        Find(Of TextBox)(calc, "txtDistance").Text = "-"
        Find(Of TextBox)(calc, "txtMilepost").Text = "x"
        Assert.Equal({"Error", "Error"}, errors)
        calc.Close()
    End Sub
End Class
