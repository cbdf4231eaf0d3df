Imports System.IO
Imports System.Reflection
Imports SignRateClassLib
Imports Xunit

''' <summary>
''' The "Database" collection keeps these tests from running alongside ServiceTests, which is in the
''' same collection. The tests share the one test home, its database file and the user settings.
''' </summary>
<Collection("Database")>
Public Class MainWindowTests

    ''' <summary>A fresh database from the start itself, the test county in it, and the main window shown.</summary>
    Private Shared Function Started() As frmMain
        ' The old file is deleted before CreateDatabase runs, so the Exists assertion proves that
        ' the start wrote the file and did not find one left by an earlier test.
        TestDatabase.Reset()
        Dim file As String = Path.Combine(TestDatabase.Home, "config", "SignRate", "SignRate.sdf")
        SignRateData.RefreshConnection()
        IO.File.Delete(file)
        Program.CreateDatabase()
        Assert.True(IO.File.Exists(file))
        ' The county rows are loaded after the schema exists, from TestCounty.sql copied beside
        ' the test binaries, and every count the tests assert comes from that script.
        TestDatabase.Execute(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestCounty.sql")))
        ' If the connection or the user check fails, the test stops here, before a window is built
        ' on a bad database.
        Assert.True(SignRateData.ValidateConnection())
        Assert.True(SignRateData.ValidateUser())
        Dim main As New frmMain
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Find searches every nested control under the feature selector, and indexing the result with
    ''' (0) throws when no control named lstRoads exists.
    ''' </summary>
    Private Shared Function Roads(ByVal main As frmMain) As Integer
        Return CType(main.FeatureSelector.Controls.Find("lstRoads", True)(0), ListBox).Items.Count
    End Function

    <Fact>
    Public Sub TheStartCreatesTheDatabaseAndListsTheRoads()
        Dim main As frmMain = Started()
        Assert.Equal(2, Roads(main))
        Assert.Equal("Ready.", main.sbpMessage.Text)
        Assert.True(main.tbbFilterOff.Pushed)
        main.Close()
    End Sub

    <Fact>
    Public Sub FeatureKeysOpenTheirFormsAsChildrenOfTheMainWindow()
        Dim main As frmMain = Started()
        ' LoadFeature calls the window's private tree-node handler through reflection, so the key
        ' goes the same way a double click sends it.
        LoadFeature(main, "SI*900")
        Assert.IsType(Of frmSignpost)(main.MdiChildren.Single())
        Assert.Equal("Sign", main.sbpInvType.Text)
        LoadFeature(main, "RP*1")
        Assert.IsType(Of frmRefPoints)(main.MdiChildren.Last())
        ' The child count is still 2 after this third key, so this key leaves the window's
        ' children unchanged.
        LoadFeature(main, "RL*50")
        Assert.Equal(2, main.MdiChildren.Length)
        main.Close()
    End Sub

    <Fact>
    Public Sub TheRoadFilterSwitchesTheButtonsAndTheListAndLastsWithTheSort()
        Dim main As frmMain = Started()
        Dim filter As New frmRoadListFilter(main, main.Filter)
        filter.Show()
        ' The district box allows several selections, so the selection is cleared first. Choosing
        ' index 0 then leaves exactly one district, and the list drops to one road.
        Dim districts As ListBox = CType(filter.Controls.Find("mcboMaintDistrict", True)(0), ListBox)
        districts.ClearSelected()
        districts.SelectedIndex = 0
        CType(filter.Controls.Find("btnApply", True)(0), Button).PerformClick()
        Assert.True(main.tbbFilterOn.Pushed)
        Assert.False(main.tbbFilterOff.Pushed)
        Assert.Equal(1, Roads(main))
        Dim applied As String = main.Filter
        Assert.EndsWith("*True", applied)

        ' The sort is changed while the filter is on, so that one Close has to keep both values.
        main.mnuSortNumberDescending.PerformClick()
        main.Close()
        filter.Dispose()
        ' The shared values are blanked and the settings are reloaded from disk through
        ' reflection. The asserts below can then pass only if Close saved the filter and sort
        ' index 3, and ValidateUser read them back.
        SignRateData.RoadFilter = Nothing
        SignRateData.RoadSort = 0
        Dim settings As Object = UserSettings()
        settings.GetType().GetMethod("Reload").Invoke(settings, Nothing)
        Assert.True(SignRateData.ValidateUser())
        Assert.Equal(applied, SignRateData.RoadFilter)
        Assert.Equal(3, SignRateData.RoadSort)

        ' A second start begins with the saved filter on, and Clear must switch the buttons back
        ' and restore both roads.
        main = Started()
        filter = New frmRoadListFilter(main, main.Filter)
        filter.Show()
        CType(filter.Controls.Find("btnClear", True)(0), Button).PerformClick()
        Assert.True(main.tbbFilterOff.Pushed)
        Assert.False(main.tbbFilterOn.Pushed)
        Assert.Equal(2, Roads(main))
        Assert.Equal("****False", main.Filter)
        filter.Dispose()
        ' A new dialog built from the cleared filter string shows no district selected, so Clear
        ' emptied the selection that the filter string carries.
        filter = New frmRoadListFilter(main, main.Filter)
        filter.Show()
        Assert.Equal(0, CType(filter.Controls.Find("mcboMaintDistrict", True)(0), ListBox).SelectedItems.Count)
        filter.Dispose()
        main.Close()
    End Sub

    <Fact>
    Public Sub AFilterThatWasOnAtExitFiltersTheRoadListAtTheStart()
        Dim settings As Object = UserSettings()
        ' The filter is saved before Started, so the window finds it at start-up. The Finally
        ' blanks it again so that later tests start unfiltered.
        settings("Filter") = "*4***False*True"
        settings.Save()
        Dim main As frmMain = Started()
        Try
            Assert.Equal(1, Roads(main))
            Assert.True(main.tbbFilterOn.Pushed)
        Finally
            main.Close()
            settings("Filter") = ""
            settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub TheFeatureTypesPanelOpensAgainAfterItsCloseBox()
        Dim main As frmMain = Started()
        Dim types As CheckedListBox = CType(main.FeatureSelector.Controls.Find("clbFeatureList", True)(0), CheckedListBox)
        types.FindForm().Close()
        ' DoEvents runs the window messages queued by the close before the menu item is clicked.
        Application.DoEvents()
        ' With SI removed before the panel reopens, the check marks reflect the stored types
        ' rather than the panel's state when it was closed.
        SignRateData.RemoveFeatureType("SI")
        main.mnuFeatureTypes.PerformClick()
        main.mnuFeatureTypes.PerformClick()
        Assert.True(types.FindForm().Visible)
        Assert.Equal({True, True, False}, Enumerable.Range(0, types.Items.Count).Select(Function(i) types.GetItemChecked(i)).ToArray())
        main.Close()
    End Sub

    ''' <summary>An inventory form that raises the shared events as the inventory forms do.</summary>
    Private Class Inventory
        Inherits frmSignpost

        ''' <summary>
        ''' Tell exposes the protected raiser, so the test can fire the event from a form that the
        ''' main window never opened.
        ''' </summary>
        Public Sub Tell(ByVal message As String)
            RaiseEventValidationMessage(message)
        End Sub
    End Class

    <Fact>
    Public Sub TheSharedEventsReachTheStatusBar()
        Dim main As frmMain = Started()
        main.updateValidationMessage("Please correct the highlighted fields.")
        Assert.Equal("Please correct the highlighted fields.", main.sbpValidation.Text)
        Dim form As New Inventory
        ' The event is shared, so a Nothing message from this unshown form still reaches the main
        ' window and empties the validation panel.
        form.Tell(Nothing)
        Assert.True(String.IsNullOrEmpty(main.sbpValidation.Text))
        main.updateInventoryMessage("Inventory item saved.", 8)
        Assert.NotNull(main.sbpMessage.Icon)
        main.Close()
    End Sub
End Class
