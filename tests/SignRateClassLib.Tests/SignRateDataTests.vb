Imports Xunit

''' <summary>
''' xUnit runs the classes of one collection one after another. These classes share it because each
''' one resets the same local database file.
''' </summary>
<Collection("Database")>
Public Class SignRateDataTests

    ''' <summary>
    ''' Road 5 (MAIN ST) from node 1 (START, mp 0) to node 2 (mp 1), where road 12 (OAK AVE) crosses,
    ''' on to node 3 (mp 2), which has no name and no other road.
    ''' </summary>
    Private Shared Sub SeedRoads()
        TestDatabase.Reset(
            "insert into RoadMaster (RoadID, RoadNumber) values (105, 5)",
            "insert into RoadMaster (RoadID, RoadNumber) values (112, 12)",
            "insert into ReferencePointNode (ReferencePointNodeID, NodeName) values (1, 'START')",
            "insert into ReferencePointNode (ReferencePointNodeID, NodeName) values (2, 'JUNCTION')",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, DirectionAhead, DirectionBack, Priority) values (1, 105, 0, 'MAIN ST', 'N', 'S', 1)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, DirectionAhead, DirectionBack, Priority) values (2, 105, 1, 'MAIN ST', 'N', 'S', 2)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, DirectionAhead, DirectionBack, Priority) values (2, 112, 3, 'OAK AVE', 'E', 'W', 1)",
            "insert into ReferencePointNode (ReferencePointNodeID) values (3)",
            "insert into RoadReferencePointNode (ReferencePointNodeID, RoadID, Milepost, RoadName, DirectionAhead, DirectionBack, Priority) values (3, 105, 2, 'MAIN ST', 'N', 'S', 3)")
    End Sub

    <Fact>
    Public Sub GetRoadIDFindsTheRoadOrZero()
        SeedRoads()
        ' RoadNumber 12 maps to RoadID 112. A number with no row gives 0 rather than an error.
        Assert.Equal(112, SignRateData.GetRoadID(12))
        Assert.Equal(0, SignRateData.GetRoadID(99))
    End Sub

    <Fact>
    Public Sub GetSeedIsMaxPlusOneAndOneOnAnEmptyTable()
        TestDatabase.Reset()
        ' On an empty table the seed is 1. After SignPostID 41 is inserted it is max + 1 = 42.
        Assert.Equal(1L, SignRateData.GetSeed("Signposts", "SignpostID"))
        TestDatabase.Execute("insert into SignPosts (SignPostID) values (41)")
        Assert.Equal(42L, SignRateData.GetSeed("Signposts", "SignpostID"))
    End Sub

    ''' <summary>
    ''' The expected texts show the rules at work. At 0.4, START (0.4 away) is named, with
    ''' DirectionAhead N. At 0.7, node 2 is 0.3 away and the point lies before it, so DirectionBack
    ''' S is used. Node 2 is named by its crossing road OAK AVE, not by JUNCTION. At 1.9, node 3 is
    ''' nearer but has neither a name nor a crossing road, so node 2, 0.9 away, is named. At 1.05,
    ''' the 0.05 mi gap is shown as 0.05 × 5280 = 264 ft.
    ''' </summary>
    <Theory>
    <InlineData(1.05F, "264 ft. North of OAK AVE")>
    <InlineData(1.0F, "at OAK AVE")>
    <InlineData(0.4F, "0.400 mi. North of START")>
    <InlineData(0.7F, "0.300 mi. South of OAK AVE")>
    <InlineData(1.9F, "0.900 mi. North of OAK AVE")>
    Public Sub GetLocationNamesTheDistanceDirectionAndCrossingRoad(ByVal milepost As Single, ByVal expected As String)
        SeedRoads()
        ' Road 5 is loaded first. GetRoadname and GetLocation then answer from that loaded road.
        SignRateData.GetSingleRoad(5)
        Assert.Equal("MAIN ST", SignRateData.GetRoadname(5, milepost))
        Assert.Equal(expected, SignRateData.GetLocation(5, milepost))
    End Sub

    <Fact>
    Public Sub TheSlowFunctionsLoadTheRoadThemselves()
        SeedRoads()
        ' Loading road 12 before each call means that each slow function gives MAIN ST results
        ' only by loading road 5 itself. The reload before each call keeps any call from
        ' benefiting from the one before.
        SignRateData.GetSingleRoad(12)
        Assert.Equal("MAIN ST", SignRateData.GetCurrentRoadname(5, 0.2F))
        SignRateData.GetSingleRoad(12)
        Assert.Equal("MAIN ST", SignRateData.GetRoadnameSlow(5, 0.2F))
        SignRateData.GetSingleRoad(12)
        Assert.Equal("0.300 mi. South of OAK AVE", SignRateData.GetLocationSlow(5, 0.7F))
    End Sub

    <Fact>
    Public Sub AdminUnitLicenseIDIsNothingUntilADownloadStoresIt()
        TestDatabase.Reset()
        Assert.True(SignRateData.ValidateConnection())
        ' The value is Nothing while _ApplicationProperties has no row. The value inserted next
        ' shows up on the following read, so the first read is not kept.
        Assert.Null(SignRateData.AdminUnitLicenseID)
        TestDatabase.Execute("insert into _ApplicationProperties (AdminUnitLicenseID) values (17)")
        Assert.Equal(17, SignRateData.AdminUnitLicenseID)
    End Sub

    <Fact>
    Public Sub FeatureTypesAreAddedAndRemovedAsStarJoinedCodes()
        Assert.True(SignRateData.ValidateUser())
        ' After ValidateUser the defaults are three feature codes joined by '*', sort 0, the
        ' filter text shown and the decimal-degree view.
        Assert.Equal("RP*SI*RL", SignRateData.FeatureTypeList)
        Assert.Equal(0, SignRateData.RoadSort)
        Assert.Equal("****False", SignRateData.RoadFilter)
        Assert.Equal(SignRateData.GISView.DecimalDegrees, SignRateData.GIS_View)
        SignRateData.RemoveFeatureType("SI")
        Assert.Equal("RP*RL", SignRateData.FeatureTypeList)
        SignRateData.RemoveFeatureType("RL")
        Assert.Equal("RP", SignRateData.FeatureTypeList)
        SignRateData.AddFeatureType("SI")
        ' Adding SI twice keeps a single copy, appended at the end. Removing the first or the last
        ' code leaves no stray '*'.
        SignRateData.AddFeatureType("SI")
        Assert.Equal("RP*SI", SignRateData.FeatureTypeList)
        SignRateData.RemoveFeatureType("RP")
        Assert.Equal("SI", SignRateData.FeatureTypeList)
    End Sub
End Class
