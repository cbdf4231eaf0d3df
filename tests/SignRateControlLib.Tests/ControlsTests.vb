Imports System.Reflection
Imports Xunit

Public Class ControlsTests

    ''' <summary>
    ''' Searches the whole control tree and takes the first match. A name with no match throws,
    ''' because index 0 of an empty array does not exist.
    ''' </summary>
    Private Shared Function Box(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Runs a private event handler of the control as its event would.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, ByVal e As EventArgs)
        ' Looks up a private instance method by name and calls it with the control itself as the
        ' sender, so the method must accept (sender, e) with e compatible with the given args.
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, e})
    End Sub

    ''' <summary>Types the values into the named boxes, leaves one, and returns what the panel reported.</summary>
    Private Shared Function Entered(ByVal panel As IGIS_OneMilepost, ParamArray entries() As String) As GIS_EventArgs
        ' reported stays Nothing when leaving raises no CoordinatesChanged, which is how the tests
        ' detect rejected input. Each call attaches one more handler that stays attached. The
        ' earlier handlers only set their own captured variables, so results do not mix.
        Dim reported As GIS_EventArgs = Nothing
        AddHandler panel.CoordinatesChanged, Sub(e) reported = e
        ' The entries alternate between a box name and the text to type into it, hence Step 2.
        For i As Integer = 0 To entries.Length - 1 Step 2
            Box(CType(panel, Control), entries(i)).Text = entries(i + 1)
        Next
        ' Leaving the panel runs its validation and, on success, raises CoordinatesChanged.
        Raise(panel, "Control_Leave", EventArgs.Empty)
        Return reported
    End Function

    <Fact>
    Public Sub TheDecimalDegreesPanelReportsValidCoordinatesAndMarksInvalidOnes()
        Dim panel As New GIS_OneMilepost_DD(IGIS_OneMilepost.MilepostType.SignPost)
        Dim e As GIS_EventArgs = Entered(panel, "txtSpatialID", "A1", "txtLongitude", "-122.5", "txtLatitude", "47.25", "txtZ", "12.5")
        ' X carries the longitude, Y the latitude and Z the elevation, all as Decimal.
        Assert.Equal({-122.5D, 47.25D, 12.5D}, {e.X, e.Y, e.Z})
        Assert.Equal("A1", e.SpatialID)
        Assert.False(panel.HasErrors)
        ' Latitude 1234.5 is rejected: no event is raised, HasErrors turns true and the box turns
        ' yellow.
        Assert.Null(Entered(panel, "txtLatitude", "1234.5"))
        Assert.True(panel.HasErrors)
        Assert.Equal(Color.Yellow, Box(panel, "txtLatitude").BackColor)
        ' Bound to a record with no coordinates and no spatial ID, the boxes empty.
        panel.SetBinding(0D, 0D, 0D, Nothing)
        Assert.Equal({"", "", ""}, {Box(panel, "txtLongitude").Text, Box(panel, "txtSpatialID").Text, Box(panel, "txtZ").Text})
    End Sub

    <Fact>
    Public Sub TheStatePlanePanelReportsValidCoordinatesAndMarksInvalidOnes()
        Dim panel As New GIS_OneMilepost_SPC(IGIS_OneMilepost.MilepostType.ReferencePoint)
        ' An empty Z box is reported as 0.
        Dim e As GIS_EventArgs = Entered(panel, "txtX", "1234567.125", "txtY", "654321", "txtZ", "")
        Assert.Equal({1234567.125D, 654321D, 0D}, {e.X, e.Y, e.Z})
        ' After leaving, Y is shown again with three decimals.
        Assert.Equal("654321.000", Box(panel, "txtY").Text)
        Assert.Null(Entered(panel, "txtX", "1.2345"))
        Assert.True(panel.HasErrors)
        ' Zero coordinates clear X and Y even when a spatial ID is given.
        panel.SetBinding(0D, 0D, 0D, "B")
        Assert.Equal({"", ""}, {Box(panel, "txtX").Text, Box(panel, "txtY").Text})
    End Sub

    <Fact>
    Public Sub TheDegreesMinutesSecondsPanelTravelsAsSignedDecimalDegrees()
        Dim panel As New GIS_OneMilepost_DMS(IGIS_OneMilepost.MilepostType.SignPost)
        ' The group box caption names both the milepost type and the coordinate format.
        Assert.Equal("Spatial data for sign post (Degrees Minutes Seconds)", Box(panel, "GroupBox1").Text)
        ' The degrees box keeps the sign. For -122.5125, 0.5125 × 60 = 30.75 gives 30 minutes, and
        ' 0.75 × 60 = 45 gives 45 seconds. For 47.25, 0.25 × 60 gives 15 minutes and 0 seconds.
        panel.SetBinding(-122.5125D, 47.25D, 3D, "P7")
        Assert.Equal({"-122", "30", "45"}, {Box(panel, "txtLongDegrees").Text, Box(panel, "txtLongMinutes").Text, Box(panel, "txtLongSeconds").Text})
        Assert.Equal({"47", "15", "0"}, {Box(panel, "txtLatDegrees").Text, Box(panel, "txtLatMinutes").Text, Box(panel, "txtLatSeconds").Text})
        ' With the seconds changed to 36, the latitude becomes 47 + 15/60 + 36/3600 = 47.26. The
        ' unchanged longitude, Z and spatial ID are carried through into the event.
        Dim e As GIS_EventArgs = Entered(panel, "txtLatSeconds", "36")
        Assert.Equal({-122.5125D, 47.26D, 3D}, {e.X, e.Y, e.Z})
        Assert.Equal("P7", e.SpatialID)
        ' Sixty minutes is rejected.
        Assert.Null(Entered(panel, "txtLatMinutes", "60"))
        Assert.True(panel.HasErrors)
        ' With the minutes corrected but the longitude degrees set to -181, the input is still
        ' rejected, and the yellow mark lands on the box holding the bad value.
        Assert.Null(Entered(panel, "txtLatMinutes", "1", "txtLongDegrees", "-181"))
        Assert.Equal(Color.Yellow, Box(panel, "txtLongDegrees").BackColor)
    End Sub

    <Fact>
    Public Sub TimeInputShowsATwelveHourClockAndTheAmPmKeys()
        Dim input As New TimeInput
        Dim spinner As AM_PM = CType(Box(input, "AM_PM"), AM_PM)
        ' 14:05 shows on the 12-hour clock as hour "2", with the minutes padded to "05", and the
        ' spinner on PM.
        input.Time = New Date(2026, 1, 1, 14, 5, 0)
        Assert.Equal({"2", "05"}, {Box(input, "txtHour").Text, Box(input, "txtMin").Text})
        Assert.Equal(AM_PM.TimeOfDay.PM, spinner.TOD)
        Assert.Equal("PM", spinner.Text)
        Dim key As New KeyEventArgs(Keys.A)
        ' Pressing A in the spinner is marked handled and switches it to AM, changing both TOD and
        ' the shown text.
        Raise(input, "AM_PM_KeyDown", key)
        Assert.True(key.Handled)
        Assert.Equal(AM_PM.TimeOfDay.AM, spinner.TOD)
        Assert.Equal("AM", spinner.Text)
    End Sub

    <Fact>
    Public Sub TheCodeCombosBindTheirValuesToARow()
        Dim plates As New DataTable
        plates.Columns.Add("IsControlSign", GetType(Boolean))
        plates.Columns.Add("ConditionPlate", GetType(Byte))
        plates.Rows.Add(True, CByte(2))
        Dim host As New Form
        Dim yesNo As New YesNoCombo
        Dim condition As New ConditionsCombo
        host.Controls.AddRange({yesNo, condition})
        ' The shown form supplies the controls' BindingContext, which the bindings below use.
        host.Show()
        SignRateClassLib.BindingUtility.AddBinding(yesNo, "SelectedValue", plates, "IsControlSign", Nothing, Nothing)
        SignRateClassLib.BindingUtility.AddBinding(condition, "SelectedValue", plates, "ConditionPlate", Nothing, Nothing)
        ' True shows "Yes", and the byte 2 shows "Fair".
        Assert.Equal("Yes", yesNo.Text)
        Assert.Equal("Fair", condition.Text)
        yesNo.SelectedIndex = 1
        condition.SelectedIndex = 2
        ' WriteValue pushes each selection into the row at once. YesNo index 1 stores False, and
        ' condition index 2 stores the byte 3.
        yesNo.DataBindings(0).WriteValue()
        condition.DataBindings(0).WriteValue()
        Assert.Equal(False, plates.Rows(0)("IsControlSign"))
        Assert.Equal(CByte(3), plates.Rows(0)("ConditionPlate"))
    End Sub

    ''' <summary>Opens the protected members of the column that the grid calls.</summary>
    Private Class GridColumn
        Inherits DataGridForeignKeyComboBoxColumn

        ''' <summary>
        ''' The lookup table's Description is shown and its ReasonID is stored. MappingName ties the
        ''' column to the maintenance table's ReasonID.
        ''' </summary>
        Public Sub New(ByVal lookup As DataTable)
            MyBase.New(lookup, "Description", "ReasonID")
            MappingName = "ReasonID"
        End Sub

        ''' <summary>
        ''' Exposes the protected GetColumnValueAtRow. The test expects it to return the description
        ''' of the stored key.
        ''' </summary>
        Public Function Shown(ByVal source As CurrencyManager, ByVal row As Integer) As Object
            Return GetColumnValueAtRow(source, row)
        End Function

        ''' <summary>
        ''' Edit puts the column's combo box on the grid. The grid's only ComboBox is then taken
        ''' (Single throws if there are none or several), its selection is set, and Commit writes
        ''' the matching key into the row.
        ''' </summary>
        Public Sub Choose(ByVal source As CurrencyManager, ByVal row As Integer, ByVal index As Integer)
            Edit(source, row, New Rectangle(0, 0, 100, 20), False, Nothing, True)
            Dim combo As ComboBox = CType(DataGridTableStyle.DataGrid.Controls.OfType(Of ComboBox)().Single(), ComboBox)
            combo.SelectedIndex = index
            Commit(source, row)
        End Sub
    End Class

    <Fact>
    Public Sub TheForeignKeyColumnShowsTheDescriptionAndStoresTheKey()
        Dim reasons As New DataTable
        reasons.Columns.Add("ReasonID", GetType(Integer))
        reasons.Columns.Add("Description", GetType(String))
        reasons.Rows.Add(4, "Damaged")
        reasons.Rows.Add(9, "Faded")
        Dim maintenance As New DataTable("Maintenance")
        maintenance.Columns.Add("ReasonID", GetType(Integer))
        maintenance.Rows.Add(9)
        Dim host As New Form
        Dim grid As New DataGrid
        host.Controls.Add(grid)
        host.Show()
        Dim style As New DataGridTableStyle With {.MappingName = "Maintenance"}
        Dim column As New GridColumn(reasons)
        style.GridColumnStyles.Add(column)
        grid.TableStyles.Add(style)
        grid.SetDataBinding(maintenance, "")
        Dim source As CurrencyManager = CType(host.BindingContext(maintenance), CurrencyManager)
        ' The row stores 9, which is shown as "Faded".
        Assert.Equal("Faded", column.Shown(source, 0))
        column.Choose(source, 0, 0)
        Assert.Equal(4, maintenance.Rows(0)("ReasonID"))
        ' Index -1, meaning no selection, stores DBNull.
        column.Choose(source, 0, -1)
        Assert.Equal(DBNull.Value, maintenance.Rows(0)("ReasonID"))
    End Sub

    <Fact>
    Public Sub TheDatePickerMarksAnInvalidDateAndKeepsAValidOne()
        Dim picker As New MyDatePicker
        Dim text As TextBox = CType(Box(picker, "txtDate"), TextBox)
        ' 30 February followed by a stray character is invalid: the box turns yellow and Value is
        ' Nothing.
        text.Text = "2/30/2026x"
        Raise(picker, "txtDate_Leave", EventArgs.Empty)
        Assert.Equal(Color.Yellow, text.BackColor)
        Assert.Null(picker.Value)
        Dim day As New Date(2026, 3, 4)
        ' A yyyy-MM-dd entry is accepted, and Value gives it back as a short date string in the
        ' current culture.
        text.Text = day.ToString("yyyy-MM-dd")
        Raise(picker, "txtDate_Leave", EventArgs.Empty)
        Assert.Equal(day.ToShortDateString(), picker.Value)
        Assert.NotNull(CType(Box(picker, "btnDate"), Button).Image)
        ' Another picker's change is its own.
        Dim other As New MyDatePicker
        Dim heard As Integer = 0
        AddHandler other.ValueChanged, Sub() heard += 1
        picker.Value = "3/5/2026"
        Assert.Equal(0, heard)
    End Sub

    <Fact>
    Public Sub TheViewFilterFiltersByTheChosenColumn()
        Dim roads As New DataTable
        roads.Columns.Add("RoadName", GetType(String))
        roads.Columns.Add("RoadNumber", GetType(Integer))
        roads.Rows.Add("MAIN ST", 5)
        roads.Rows.Add("OAK AVE", 12)
        Dim filter As New ViewFilter
        filter.AddColumn("RoadName", "Name")
        filter.DataSource = roads
        ' "oak" matches "OAK AVE", so the filter on the chosen RoadName column ignores case.
        Box(filter, "txtFilter").Text = "oak"
        Assert.Equal(1, filter.DataView.Count)
        Assert.Equal(12, filter.DataView(0)("RoadNumber"))
        filter.AddColumn("RoadNumber", "Number")
        ' Columns are removed by caption, which leaves only "Number" in the column combo box.
        filter.RemoveColumn("Name")
        Assert.Equal({"Number"}, CType(Box(filter, "cboFilterColumn"), ComboBox).Items.Cast(Of Object)().ToArray())
        ' With no data source, typing filter text must not throw. The test passes simply by
        ' finishing.
        filter.DataSource = Nothing
        Box(filter, "txtFilter").Text = "12"
    End Sub

    <Fact>
    Public Sub TheNoDeleteGridSwallowsDeleteAndPassesOnWhatItsFormHandles()
        Dim host As New Form With {.Menu = New MainMenu}
        Dim refreshed As Boolean = False
        ' The form's menu carries F5 as a Refresh shortcut, so the grid's handling of F5 can be
        ' observed.
        host.Menu.MenuItems.Add(New MenuItem("Refresh", Sub() refreshed = True, Shortcut.F5))
        Dim grid As New NoDeleteDataGrid
        host.Controls.Add(grid)
        host.Show()
        Dim processCmdKey As MethodInfo = GetType(NoDeleteDataGrid).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Delete is consumed (True) without deleting anything. F5 is passed on to the form, whose
        ' menu shortcut runs Refresh.
        Assert.True(CBool(processCmdKey.Invoke(grid, {New Message, Keys.Delete})))
        Assert.True(CBool(processCmdKey.Invoke(grid, {New Message, Keys.F5})))
        Assert.True(refreshed)
    End Sub

    <Fact>
    Public Sub TheOrderingListBoxNumbersAndSwapsRows()
        Dim items As New DataTable
        items.Columns.Add("Name", GetType(String))
        items.Columns.Add("SortOrder", GetType(Integer))
        items.Rows.Add("A", 7)
        items.Rows.Add("B", 3)
        Dim host As New Form
        Dim ordering As New OrderingListBox
        host.Controls.Add(ordering)
        host.Show()
        Dim list As ListBox = ordering.Controls.OfType(Of ListBox)().Single()
        list.DisplayMember = "Name"
        list.DataSource = New DataView(items)
        ' Setting OrderMember renumbers SortOrder from 0 in the list's order, overwriting 7 and 3.
        ordering.OrderMember = "SortOrder"
        Assert.Equal({0, 1}, {items.Rows(0)("SortOrder"), items.Rows(1)("SortOrder")})
        list.SelectedIndex = 0
        ' A small increment on the selected first row moves it down one place, which swaps the two
        ' numbers.
        ordering.GetType().GetMethod("scrollArrows_Scroll", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(ordering, {ordering, New ScrollEventArgs(ScrollEventType.SmallIncrement, 0)})
        Assert.Equal({1, 0}, {items.Rows(0)("SortOrder"), items.Rows(1)("SortOrder")})
        ' A view sorted by the order column is numbered in the order it shows.
        items.Rows(0)("SortOrder") = 7
        items.Rows(1)("SortOrder") = 3
        list.DataSource = New DataView(items, "", "SortOrder", DataViewRowState.CurrentRows)
        Assert.Equal({1, 0}, {items.Rows(0)("SortOrder"), items.Rows(1)("SortOrder")})
    End Sub
End Class

<Collection("Database")>
Public Class IntelliSenseTextBoxTests

    ''' <summary>
    ''' Calls a private instance method of the box by name with the given arguments.
    ''' </summary>
    Private Shared Sub Run(ByVal box As IntelliSenseTextBox, ByVal method As String, ByVal ParamArray args() As Object)
        GetType(IntelliSenseTextBox).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, args)
    End Sub

    <Fact>
    Public Sub TheBoxSuggestsTheDownloadedCodesLevelByLevelAndRevertsAnUnknownCode()
        TestDatabase.Reset(
            "insert into StateBARSCodes (BARSCode, Description) values ('542', 'Roads and streets')",
            "insert into StateBARSCodes (BARSCode, Description) values ('542.6', 'Traffic')",
            "insert into StateBARSCodes (BARSCode, Description) values ('542.64', 'Traffic control devices')",
            "insert into LocalBARSCodes (BARSCode, Description) values ('543', 'Administration')")
        Dim host As New Form
        ' TextBoxText "543" is the starting value that an unknown entry later falls back to.
        Dim box As New IntelliSenseTextBox With {.TextBoxText = "543"}
        host.Controls.Add(box)
        host.Show()
        ' Entering the box comes before typing. Typing "54" then opens the IntelliSenseList form,
        ' which is searched for below.
        Run(box, "IntelliSenseTextBox_Enter", box, EventArgs.Empty)
        Dim text As Control = box.Controls.Find("txtResult", True)(0)
        text.Text = "54"
        Dim suggestions As ListBox = CType(Application.OpenForms.OfType(Of IntelliSenseList)().Single().Controls.Find("lstItems", True)(0), ListBox)
        Dim shown As Func(Of String()) = Function() suggestions.Items.Cast(Of Object)().Select(Function(item) suggestions.GetItemText(item)).ToArray()
        ' Codes come from both StateBARSCodes and LocalBARSCodes. Only first-level codes that
        ' match the prefix are listed, so 542.6 and 542.64 do not appear yet. The first item is
        ' selected.
        Assert.Equal({"542", "543"}, shown())
        Assert.Equal("542", suggestions.Text)
        ' A period moves down into the children of the selected 542. Only 542.6 is listed, because
        ' 542.64 sits one level deeper.
        Run(box, "ProcessDialogKey", Keys.OemPeriod)
        Assert.Equal({"542.6"}, shown())
        ' &H100 is the Windows WM_KEYDOWN message. Enter puts the selected suggestion into the
        ' text box.
        Run(box, "ProcessKeyPreview", Message.Create(text.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero))
        Assert.Equal("542.6", text.Text)
        text.Text = "999"
        ' Leaving with 999, which is not a known code, brings back 543.
        Run(box, "IntelliSenseTextBox_Leave", box, EventArgs.Empty)
        Assert.Equal("543", text.Text)
        host.Close()
    End Sub
End Class
