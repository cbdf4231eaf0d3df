Imports System.IO
Imports System.Reflection
Imports SignRateClassLib
Imports Xunit

<Collection("Database")>
Public Class InventoryTests

    ''' <summary>The test county in a fresh database and the main window shown.</summary>
    Private Shared Function Main() As frmMain
        TestDatabase.Reset(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestCounty.sql")))
        SignRateData.ValidateUser()
        Dim window As New frmMain
        window.Show()
        Return window
    End Function

    ''' <summary>The sign post opened as the main window opens it from its tree node.</summary>
    Private Shared Function Post(ByVal window As frmMain, ByVal id As Integer) As frmSignpost
        window.FeatureSelector.SelectNode("SI*" & id, "5")
        LoadFeature(window, "SI*" & id)
        Return CType(window.MdiChildren.Last(), frmSignpost)
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The inventory form's data, as its own Save and Delete reach it.</summary>
    Private Shared Function Data(ByVal form As frmInventoryButtons) As IInventory
        Return CType(GetType(frmInventoryButtons).GetField("data", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), IInventory)
    End Function

    ''' <summary>Types into a bound box and leaves it, so its binding writes the value.</summary>
    Private Shared Sub Enter(ByVal form As Control, ByVal box As String, ByVal text As String)
        Dim field As TextBox = Find(Of TextBox)(form, box)
        field.Text = text
        field.DataBindings(0).WriteValue()
    End Sub

    ''' <summary>A click on the button, whether or not its form is the active window.</summary>
    Private Shared Sub Click(ByVal form As Control, ByVal button As String)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(Of Button)(form, button), {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ASignPostOpensWithItsFieldsAndSavesOnlyWhatChanged()
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        Assert.Equal("MAIN ST", Find(Of Control)(form, "txtRoadName").Text)
        Assert.Equal("0.500", Find(Of TextBox)(form, "txtMilePost").Text)
        Assert.Equal(1, Find(Of ComboBox)(form, "cboSignPostTypeID").SelectedValue)
        Assert.Equal("Good", Find(Of ComboBox)(form, "cCboConditionPost").Text)
        Assert.False(form.HasChanges)

        Find(Of TextBox)(form, "txtMilePost").Text = "abc"
        Click(form, "btnSave")
        Assert.Equal(Color.Yellow, Find(Of TextBox)(form, "txtMilePost").BackColor)
        Assert.Equal("Please correct the highlighted fields.", window.sbpValidation.Text)

        Find(Of TextBox)(form, "txtMilePost").Text = "0.500"
        Enter(form, "txtOffset", "7")
        Click(form, "btnSave")
        Assert.Equal("Inventory item saved.", window.sbpMessage.Text)
        Assert.Equal(7L, TestDatabase.Scalar("select Offset from SignPosts where SignPostID = 900"))
        Assert.Equal(1L, TestDatabase.Scalar("select count(*) from SignPosts where SignPostID = 900 and UpdateOffset = 1 and UpdateFlag = 1 and coalesce(UpdateMilepost, 0) = 0"))
        window.Close()
    End Sub

    <Fact>
    Public Sub ASignPlateShowsItsRatioAndSavesItsChange()
        Dim window As frmMain = Main()
        Dim postForm As frmSignpost = Post(window, 900)
        Dim plate As New frmSignplates(1, 900, "5", postForm)
        plate.Show()
        Assert.Equal("5", Find(Of Label)(plate, "lblRatio").Text)
        Assert.Equal("No", Find(Of ComboBox)(plate, "yCboControlSign").Text)
        Assert.NotEqual(Color.Yellow, Find(Of TextBox)(Find(Of Control)(plate, "mdpDateInstalled"), "txtDate").BackColor)
        Assert.False(plate.HasChanges)
        Find(Of TextBox)(plate, "txtScore2").Text = "0"
        Assert.Equal("N/A", Find(Of Label)(plate, "lblRatio").Text)
        Enter(plate, "txtLegendDetail", "FADED")
        Click(plate, "btnSave")
        Assert.Equal("FADED", TestDatabase.Scalar("select LegendDetail from SignPlates where SignPlateID = 1 and UpdateLegendDetail = 1 and coalesce(UpdateSerialNumber, 0) = 0"))
        plate.Dispose()
        window.Close()
    End Sub

    <Fact>
    Public Sub AReferencePointShowsTheRoadsThatMeetThere()
        Dim window As frmMain = Main()
        LoadFeature(window, "RP*2")
        Dim form As frmRefPoints = CType(window.MdiChildren.Last(), frmRefPoints)
        Dim grid As DataGrid = Find(Of DataGrid)(form, "dgRefPoint")
        Assert.Equal(2, form.BindingContext(grid.DataSource, grid.DataMember).Count)
        CType(GetType(frmRefPoints).GetMethod("drawMap", BindingFlags.NonPublic Or BindingFlags.Instance), MethodInfo).Invoke(form, Nothing)
        Dim compass As SignRateControlLib.RPCompass = Find(Of SignRateControlLib.RPCompass)(form, "visRefPoint")
        Assert.Equal({"00005", "00012", "00005", "00012"}, {compass.CaptionNorth, compass.CaptionEast, compass.CaptionSouth, compass.CaptionWest})
        window.Close()
    End Sub

    <Theory>
    <InlineData(1, "GIS_OneMilepost_DD")>
    <InlineData(2, "GIS_OneMilepost_DMS")>
    <InlineData(3, "GIS_OneMilepost_SPC")>
    Public Sub TheGISViewSettingChoosesThePostsCoordinatePanel(ByVal view As Integer, ByVal panel As String)
        Dim settings As Object = UserSettings()
        settings.GetType().GetProperty("GISView").SetValue(settings, view)
        Dim window As frmMain = Main()
        Dim form As frmSignpost = Post(window, 900)
        Dim gis As Control = Find(Of TabPage)(form, "tpGIS").Controls(1)
        Assert.Equal(panel, gis.GetType().Name)
        CType(gis, SignRateControlLib.IGIS_OneMilepost).SetBinding(-122.25D, 47.5D, 0D, "S9")
        GetType(frmSignpost).GetMethod("GIS_CoordinatesChanged", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(form, {New SignRateControlLib.GIS_EventArgs(-122.25D, 47.5D, 0D, "S9")})
        Click(form, "btnSave")
        Assert.Equal("S9", TestDatabase.Scalar("select SpatialID from SignPosts where SignPostID = 900 and X = -122.25 and Y = 47.5"))
        settings.GetType().GetProperty("GISView").SetValue(settings, 1)
        window.Close()
    End Sub

    <Fact>
    Public Sub TheMilepostCalculatorAddsAheadAndSubtractsBack()
        Dim calc As New frmMPCalc
        calc.Show()
        Find(Of TextBox)(calc, "txtMilepost").Text = "12"
        Find(Of TextBox)(calc, "txtDistance").Text = "2640"
        Find(Of RadioButton)(calc, "radFt").Checked = True
        Find(Of ComboBox)(calc, "cboAhead").SelectedItem = "N"
        Find(Of ComboBox)(calc, "cboBack").SelectedItem = "S"
        Click(calc, "btnN")
        Click(calc, "Button1")
        Assert.Equal("12.500", Find(Of TextBox)(calc, "txtResult").Text)
        Find(Of RadioButton)(calc, "radMile").Checked = True
        Find(Of TextBox)(calc, "txtDistance").Text = "1.25"
        Click(calc, "btnS")
        Click(calc, "Button1")
        Assert.Equal("10.750", Find(Of TextBox)(calc, "txtResult").Text)
        calc.Close()
    End Sub
End Class
