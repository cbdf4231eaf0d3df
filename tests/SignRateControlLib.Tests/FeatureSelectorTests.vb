Imports SignRateClassLib
Imports Xunit

''' <summary>
''' Shares the "Database" collection so these tests never run at the same time as other tests that
''' reset the same database.
''' </summary>
<Collection("Database")>
Public Class FeatureSelectorTests

    ''' <summary>
    ''' Road 5 (MAIN ST): node 1 START at 0, a segment 0 to 1, post 900 at 0.5 with two plates, node 2
    ''' at 1 where road 12 (OAK AVE) crosses, post 901 at 1.2 with none. Road 7 has no name.
    ''' </summary>
    Private Shared Function Seeded() As FeatureSelector
        TestDatabase.Reset(
            "insert into RoadMaster (RoadID, RoadNumber) values (105, 5)",
            "insert into RoadMaster (RoadID, RoadNumber) values (107, 7)",
            "insert into RoadMaster (RoadID, RoadNumber) values (112, 12)",
            "insert into ReferencePointNode (ReferencePointNodeID, NodeName) values (1, 'START')",
            "insert into ReferencePointNode (ReferencePointNodeID, NodeName) values (2, NULL)",
            "insert into ReferencePointNode (ReferencePointNodeID, NodeName) values (3, 'END')",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, Priority) values (1, 105, 0, 'MAIN ST', 1)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, Priority) values (2, 105, 1, 'MAIN ST', 1)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, Priority) values (2, 112, 3, 'OAK AVE', 1)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, Priority) values (3, 107, 0, NULL, 1)",
            "insert into Roadlog (RoadLogID, RoadID, FromMilepost, ToMilepost, MaintenanceDistrict) values (50, 105, 0, 1, 3)",
            "insert into SignPlateType (SignPlateTypeID, Legend) values (1, 'STOP')",
            "insert into SignPlateType (SignPlateTypeID, Legend) values (2, 'ALL WAY')",
            "insert into SignPosts (SignPostID, RoadID, Milepost) values (900, 105, 0.5)",
            "insert into SignPosts (SignPostID, RoadID, Milepost) values (901, 105, 1.2)",
            "insert into SignPlates (SignPlateID, SignPostID, SignPlateTypeID, MountPosition) values (1, 900, 2, 'B')",
            "insert into SignPlates (SignPlateID, SignPostID, SignPlateTypeID, MountPosition) values (2, 900, 1, 'A')")
        ' The tree test expects sign nodes, so SI must be among the feature types.
        ' SignRateDataTests shows that ValidateUser leaves them as RP*SI*RL.
        SignRateData.ValidateUser()
        Dim host As New Form
        Dim selector As New FeatureSelector With {.Dock = DockStyle.Fill}
        host.Controls.Add(selector)
        ' The form is shown so the selector's list and tree controls exist and can be filled.
        host.Show()
        Return selector
    End Function

    Private Shared Function Roads(ByVal selector As FeatureSelector) As String()
        Dim list As ListBox = CType(selector.Controls.Find("lstRoads", True)(0), ListBox)
        ' The list items are DataRowView rows, and their RoadName column holds the full display
        ' text.
        Return (From item As DataRowView In list.Items Select CStr(item("RoadName"))).ToArray()
    End Function

    Private Shared Function Tree(ByVal selector As FeatureSelector) As String()
        Dim view As TreeView = CType(selector.Controls.Find("trvFeatures", True)(0), TreeView)
        Dim lines As New List(Of String)
        ' Reads two levels, reference points and their children. Each line is the node key and its
        ' text, with children indented by two spaces.
        For Each node As FeatureSelector.DBNode In view.Nodes
            lines.Add(node.NodeKey & " " & node.Text)
            For Each child As FeatureSelector.DBNode In node.Nodes
                lines.Add("  " & child.NodeKey & " " & child.Text)
            Next
        Next
        Return lines.ToArray()
    End Function

    <Fact>
    Public Sub TheRoadListFollowsEachSortAndTheFilter()
        Dim selector As FeatureSelector = Seeded()
        selector.RoadSort = FeatureSelector.FeatureData.enumSort.byRoadNameAscending
        selector.RefreshRoadList()
        ' In name-first sorts, a number is padded to five digits after the name, and road 7, which
        ' has no name, appears as "unknown".
        Assert.Equal({"MAIN ST - 00005", "OAK AVE - 00012", "unknown - 00007"}, Roads(selector))
        selector.RoadSort = FeatureSelector.FeatureData.enumSort.byRoadNameDescending
        selector.RefreshRoadList()
        Assert.Equal({"unknown - 00007", "OAK AVE - 00012", "MAIN ST - 00005"}, Roads(selector))
        selector.RoadSort = FeatureSelector.FeatureData.enumSort.byRoadNumberAscending
        selector.RefreshRoadList()
        ' In number-first sorts, the padded number comes before the name.
        Assert.Equal({"00005 - MAIN ST", "00007 - unknown", "00012 - OAK AVE"}, Roads(selector))
        selector.RoadSort = FeatureSelector.FeatureData.enumSort.byRoadNumberDescending
        selector.RefreshRoadList()
        Assert.Equal({"00012 - OAK AVE", "00007 - unknown", "00005 - MAIN ST"}, Roads(selector))
        ' findRoad returns the list index. In number-descending order road 5 is third, so the
        ' index is 2.
        Assert.Equal(2, selector.findRoad("5"))
        ' A refresh keeps the road the user chose.
        CType(selector.Controls.Find("lstRoads", True)(0), ListBox).SelectedIndex = 1
        selector.RefreshRoadList()
        Assert.Equal(7, selector.RoadNumber)
        ' The extra WHERE clause filters on the RL alias. Only road 5 has a Roadlog row in
        ' district 3. findRoad gives -1 for a road that is not in the list.
        selector.RefreshRoadList("WHERE RL.MaintenanceDistrict = 3")
        Assert.Equal({"00005 - MAIN ST"}, Roads(selector))
        Assert.Equal(-1, selector.findRoad("12"))
    End Sub

    <Fact>
    Public Sub ARoadsTreeHangsSegmentsAndSignsUnderTheirReferencePoints()
        Dim selector As FeatureSelector = Seeded()
        selector.RefreshRoadList()
        ' The key "SI*901" and road "5" load road 5's tree and select the sign node. The type and
        ' ID are then read back from the parts of the key.
        selector.SelectNode("SI*901", "5")
        Assert.Equal(5, selector.RoadNumber)
        ' The expected tree places post 900 (0.5) under RP 1 (0) and post 901 (1.2) under RP 2
        ' (1). Node 2 has a NULL name, so it shows its crossing road OAK AVE. Plates are listed by
        ' MountPosition, A then B, so STOP comes before ALL WAY even though B was inserted first.
        ' A post with no plates shows "<no plate>".
        Assert.Equal({"RP*1 0.000 START",
                      "  RL*50 0.000 Segment to 1.000",
                      "  SI*900 0.500 Sign(s) - STOP/ALL WAY",
                      "RP*2 1.000 OAK AVE",
                      "  SI*901 1.200 Sign(s) - <no plate>"}, Tree(selector))
        Assert.Equal("SI", selector.LastSelectedType)
        Assert.Equal(901, selector.LastSelectedID)

        ' Removing SI from the shared feature types and refreshing drops the sign nodes, while
        ' segments and reference points stay.
        SignRateData.RemoveFeatureType("SI")
        selector.RefreshFeatureTree(False, False)
        Assert.Equal({"RP*1 0.000 START", "  RL*50 0.000 Segment to 1.000", "RP*2 1.000 OAK AVE"}, Tree(selector))
    End Sub
End Class

<Collection("Database")>
Public Class UploadFailedPanelTests

    <Fact>
    Public Sub ThePanelListsTheRecordsWhoseUploadIsUnfinished()
        TestDatabase.Reset(
            "insert into RoadMaster (RoadID, RoadNumber) values (105, 5)",
            "insert into SignPostType (SignPostTypeID, SignPostTypeCode) values (1, 'WOOD')",
            "insert into SignPosts (SignPostID, RoadID, SignPostTypeID, Milepost, InsertFlag, syncInsertFinished, syncInsertError) values (900, 105, 1, 0.5, 1, 0, 'Unknown road')",
            "insert into SignPosts (SignPostID, RoadID, SignPostTypeID, Milepost, InsertFlag, syncInsertFinished) values (901, 105, 1, 0.7, 1, 1)")
        Dim panel As New UploadFailedPanel(UploadFailedPanel.UploadCategory.Post)
        Dim grid As DataTable = CType(CType(panel.Controls.Find("DataGridView1", True)(0), DataGridView).DataSource, DataTable)
        ' Only post 900, whose syncInsertFinished is 0, is listed. Post 901 finished its upload
        ' and is left out. InsertFlag 1 shows as INSERT along with its syncInsertError, and the
        ' count label reads "1".
        Assert.Equal(1, grid.Rows.Count)
        Assert.Equal("INSERT", grid.Rows(0)("FailedAction"))
        Assert.Equal("Unknown road", grid.Rows(0)("ErrorMessage"))
        Assert.Equal("1", panel.Controls.Find("lblFailedCount", True)(0).Text)
    End Sub
End Class
