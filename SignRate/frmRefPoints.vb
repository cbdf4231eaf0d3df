' Edits one reference point node and the roads that meet at it. The constructor loads
' RefPointsData for the node and adds a blank road row if the node has none. It then runs
' InitInterface before InitRefPointBinding, because the binding reads the GIS control that
' InitInterface adds. Changes to road rows go to RefPoint_RowChanged, which sets column errors.
' IsValidTabControl reads those errors and the GIS control's HasErrors to put warning icons on the
' tabs, and each grid repaint redraws the compass from the road directions. Option Compare Text
' makes every string comparison here case-insensitive, including the Select Case direction checks
' and the duplicate road number test.
Option Compare Text

Imports SignRateClassLib
Imports SignRate.RefPointsData
Imports SignRateControlLib
Imports System.Windows.Forms

Public Class frmRefPoints
    Inherits frmInventoryButtons

#Region "  Member Variables  "
    ''' <summary>
    ''' Node id parsed from the RowKey given to the constructor.
    ''' </summary>
    Protected refPointNodeID As Integer
    ''' <summary>
    ''' Also assigned to the inherited data member. Its DataSet holds the ReferencePoint table,
    ''' where only Rows(0) is used, and the RoadReferencePoint table, which has one row per road at
    ''' this node.
    ''' </summary>
    Protected dataRefPoint As RefPointsData
    Protected bindingManagerBase As BindingManagerBase
    ''' <summary>
    ''' Holds the result of the most recent validation by IsValid or IsValidTabControl.
    ''' </summary>
    Private _valid As Boolean
    Private _dgSelectedCell As New DataGridCell
    Private Const SecurityTopic As String = "ReferencePoints"
    Private gis As IGIS_OneMilepost
    ''' <summary>
    ''' Road number passed to the constructor, which also writes it into a newly created road row.
    ''' </summary>
    Private _roadNumber As String
    ''' <summary>
    ''' The values match the page indexes of tcRefPoints. All (-1) tells IsValidTabControl to check
    ''' every page.
    ''' </summary>
    Private Enum Tabs As Integer
        All = -1
        Description = 0
        GIS = 1
    End Enum

#End Region

#Region "  Properties  "
    Private Shadows Property DGSelectedCell() As DataGridCell
        Set(ByVal Value As DataGridCell)
            _dgSelectedCell = Value
        End Set
        Get
            Return _dgSelectedCell
        End Get
    End Property
#End Region

#Region "  Public Methods  "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <param name="RowKey">The row to edit</param>
    Public Sub New(ByVal RowKey As String, ByVal RoadNumber As String)
        ' Runs InitializeComponent first, so the designer controls exist before the data and
        ' interface setup below uses them.
        Me.New()
        _roadNumber = RoadNumber
        IsReadOnly = True ' should Read only since we haven't filled it out yet.
        ' CInt throws if RowKey is not numeric.
        refPointNodeID = CInt(RowKey)
        dataRefPoint = New RefPointsData(refPointNodeID)
        Me.data = dataRefPoint
        ' No road rows means a new reference point. The blank row links to the node through the
        ' ReferencePointNodeID of ReferencePoint row 0, so that table must already have a row. The
        ' row-change handlers are not attached yet, so this Add is not validated here;
        ' frmRefPoints_Load validates it later.
        If dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows.Count <= 0 Then
            ' The user is creating a reference point, so add a new row
            Dim dr As DataRow
            dr = dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).NewRow
            dr("ReferencePointNodeID") = dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.ReferencePoint).Rows(0).Item("ReferencePointNodeID")
            dr("RoadNumber") = RoadNumber
            dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows.Add(dr)
        End If

        ' Order matters: InitRefPointBinding reads tpGIS.Controls(1), which only exists once
        ' InitInterface has added the GIS control.
        InitInterface()
        InitRefPointBinding()
    End Sub
#End Region

#Region "  Protected Methods  "
    Private Sub InitRefPointBinding()
        Try
            Dim dt As DataTable = dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.ReferencePoint)
            Dim dtChild As DataTable = dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint)
            ' Binds the node name text box to the parent table's NodeName column, with
            ' ParseTextNull handling the text on the way back to the row.
            BindingUtility.AddBinding(txtNodeName, _
                                      "Text", _
                                      dt, _
                                      "NodeName", _
                                      Nothing, _
                                      AddressOf BindingUtility.ParseTextNull)

            ' The data member is the relation name, so the grid shows the road rows that belong to
            ' the current node row.
            dgRefPoint.SetDataBinding(dt, "fkRefPtNodeRoad")
            Dim x As Decimal
            Dim y As Decimal
            Dim z As Decimal
            Dim spatialID As String
            ' Index 1 is the GIS control added by InitInterface. Index 0 is the designer control
            ' that InitInterface hides.
            Dim GIS As IGIS_OneMilepost = tpGIS.Controls(1)
            ' A DBNull coordinate becomes Nothing, which for a Decimal is 0. This is the same
            ' zero-means-empty encoding that GIS_CoordinatesChanged uses when it writes values
            ' back.
            If dtChild.Rows(0).Item("X") Is DBNull.Value Then x = Nothing Else x = dtChild.Rows(0).Item("X")
            If dtChild.Rows(0).Item("Y") Is DBNull.Value Then y = Nothing Else y = dtChild.Rows(0).Item("Y")
            If dtChild.Rows(0).Item("Z") Is DBNull.Value Then z = Nothing Else z = dtChild.Rows(0).Item("Z")
            If dtChild.Rows(0).Item("SpatialID") Is DBNull.Value Then spatialID = "" Else spatialID = dtChild.Rows(0).Item("SpatialID").ToString
            GIS.SetBinding(x, y, z, spatialID)

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error initializing data bindings for reference points.", ex, "frmRefPoints", "InitRefPointBindings()"))
            ' The exception is logged and then rethrown, so the constructor fails instead of
            ' showing a half-bound form.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Picks the GIS control that matches the user's chosen coordinate view. All three are cast to
    ''' UserControl below, hidden behind the designer control at index 0, and hooked so that
    ''' coordinate edits reach the data row.
    ''' </summary>
    Private Sub InitInterface()

        Dim GIS As IGIS_OneMilepost = Nothing
        Select Case SignRateData.GIS_View
            Case SignRateData.GISView.DecimalDegrees
                GIS = New GIS_OneMilepost_DD(IGIS_OneMilepost.MilepostType.ReferencePoint)
            Case SignRateData.GISView.DegreesMinutesSeconds
                GIS = New GIS_OneMilepost_DMS(IGIS_OneMilepost.MilepostType.ReferencePoint)
            Case SignRateData.GISView.StatePlaneCoordinates
                GIS = New GIS_OneMilepost_SPC(IGIS_OneMilepost.MilepostType.ReferencePoint)
        End Select
        btnClone.Visible = False
        btnDelete.Visible = False
        btnSave.Visible = False
        ' Fill docking lets the added control take over the tab page.
        CType(GIS, UserControl).Dock = DockStyle.Fill
        tpGIS.Controls(0).Visible = False
        ' After the add, this control sits at index 1, which InitRefPointBinding and
        ' IsValidTabControl both depend on.
        tpGIS.Controls.Add(GIS)

        ' Coordinate edits in the GIS control are written into road row 0 by
        ' GIS_CoordinatesChanged.
        AddHandler GIS.CoordinatesChanged, AddressOf GIS_CoordinatesChanged
        btnClone.Visible = False
        ' Besides styling the grid, this attaches RefPoint_RowChanged to the road table.
        Me.ApplyRefPointNodeGridStyle()

        Me.tcRefPoints.ImageList = Me.ilsFormImages
        AddHandler tcRefPoints.SelectedIndexChanged, AddressOf SetInvalidTabs

    End Sub

    ''' <summary>
    ''' Copies the coordinates from the GIS control into road row 0. A zero X, Y or Z is stored as
    ''' DBNull: e.X = 0 stores DBNull, while e.X = 47.5 stores 47.5. InitRefPointBinding turns
    ''' DBNull back into 0 when it fills the control.
    ''' </summary>
    Protected Sub GIS_CoordinatesChanged(ByVal e As GIS_EventArgs)
        Dim row As DataRow = Me.dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows(0)
        ' This clears every column error on road row 0. Each write below raises
        ' RefPoint_RowChanged, which sets the road number, milepost and direction errors again.
        row.ClearErrors()
        If e.X = 0 Then row("X") = DBNull.Value Else row("X") = e.X
        If e.Y = 0 Then row("Y") = DBNull.Value Else row("Y") = e.Y
        If e.Z = 0 Then row("Z") = DBNull.Value Else row("Z") = e.Z
        If e.SpatialID = Nothing Then row("SpatialID") = DBNull.Value Else row("SpatialID") = e.SpatialID
        row = Nothing
    End Sub

    ''' <summary>
    ''' Apply the style to the datagrid used for the road/refpoint table.
    ''' </summary>
    Private Sub ApplyRefPointNodeGridStyle()
        ' The MappingName must equal the road table's name for the grid to use this style when it
        ' shows the related rows.
        With Me.dataRefPoint.DataSet
            Dim dgTableStyle As New DataGridTableStyle
            dgTableStyle.MappingName = .Tables(RefPointsData.TableIndex.RoadReferencePoint).TableName

            Dim dgTextColumn As DataGridTextBoxColumn
            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "RoadNumber"
            dgTextColumn.HeaderText = "Road Number"
            dgTextColumn.Width = 90
            ' A numeric road number of 42 shows as 00042. drawMap uses the same format for the
            ' compass captions.
            dgTextColumn.Format = "00000"
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "Milepost"
            dgTextColumn.HeaderText = "Milepost"
            ' A milepost of 12.5 shows as 12.500.
            dgTextColumn.Format = "0.000"
            dgTextColumn.Width = 50
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "RoadName"
            dgTextColumn.HeaderText = "Road Name"
            dgTextColumn.Width = 250
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "DirectionBack"
            dgTextColumn.HeaderText = "Back"
            dgTextColumn.Width = 60
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "DirectionAhead"
            dgTextColumn.HeaderText = "Ahead"
            dgTextColumn.Width = 60
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            dgTextColumn = New DataGridTextBoxColumn
            dgTextColumn.MappingName = "Priority"
            dgTextColumn.HeaderText = "Priority"
            dgTextColumn.Width = 50
            dgTextColumn.NullText = ""
            dgTableStyle.GridColumnStyles.Add(dgTextColumn)

            Try
                dgRefPoint.TableStyles.Add(dgTableStyle)
                ' RowChanged and RowDeleted both call RefPoint_RowChanged, which tells them apart
                ' by e.Action. frmRefPoints_Disposed removes both handlers.
                AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
                AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged

            Catch ex As Exception
                SignRateData.LogException(New MobilityException("Error adding datagrid table style to datagrid.", ex, "frmRefPoints", "ApplyRefPointNodeGridStyle"))
                Throw ex
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Checks every tab and caches the result in _valid.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        _valid = IsValidTabControl(Tabs.All)
        Return _valid
    End Function

    Protected Overrides Function IsValidTabControl(ByVal index As Integer) As Boolean
        Dim valid As Boolean = True
        Try
            If index = Tabs.All Or index = Tabs.Description Then
                ' DataSource is the parent ReferencePoint table, so Rows(0) below is the node row,
                ' not a road row.
                Dim dt As DataTable = dgRefPoint.DataSource
                'grab the datagrid in the tab
                Try
                    ' The count comes from the currency manager for the relation path, so it is
                    ' the number of road rows under the current node. When it is zero, a blank
                    ' road row is added. The node row then gets a row error, which makes
                    ' dt.HasErrors true and fails validation.
                    If Me.dgRefPoint.BindingContext(Me.dgRefPoint.DataSource, Me.dgRefPoint.DataMember).Count < 1 Then
                        valid = False
                        ' A blank road row under this node, for the user to fill in.
                        Me.dgRefPoint.BindingContext(Me.dgRefPoint.DataSource, Me.dgRefPoint.DataMember).AddNew()
                        dt.Rows(0).ClearErrors()
                        dt.Rows(0).RowError = "You must have a road entry."
                    Else
                        ' Clears the "must have a road entry" message once at least one road row
                        ' exists.
                        dt.Rows(0).RowError = Nothing
                    End If
                    ' Column errors on road rows come from RefPoint_RowChanged. Any error left on
                    ' the node table or on the child road table fails the Description tab.
                    If dt.HasErrors Or CType(dgRefPoint.DataSource, DataTable).ChildRelations(0).ChildTable.HasErrors Then valid = False
                Catch ex As Exception
                    SignRateData.LogException(New MobilityException("Error validating reference point.", ex, "frmRefPoints", "IsValid()"))
                    valid = False
                End Try
                _valid = valid

                If Not _valid Then
                    valid = False
                    ' The warning icon marks the page that holds the problem. Invalidate at the
                    ' end of the method repaints the tab headers with the new icons.
                    tcRefPoints.TabPages(CInt(Tabs.Description)).ImageIndex = ImageIndex.WarningSign
                Else
                    tcRefPoints.TabPages(CInt(Tabs.Description)).ImageIndex = ImageIndex.NoImage
                End If

            End If

            If index = Tabs.All Or index = Tabs.GIS Then
                Dim gis As IGIS_OneMilepost = tpGIS.Controls(1)
                ' The GIS control reports its own coordinate errors; this form stores none for it.
                If gis.HasErrors Then
                    valid = False
                    tcRefPoints.TabPages(CInt(Tabs.GIS)).ImageIndex = ImageIndex.WarningSign
                Else
                    tcRefPoints.TabPages(CInt(Tabs.GIS)).ImageIndex = ImageIndex.NoImage
                End If

            End If

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred during tab validation in reference points.", ex, "frmRefPoints", String.Format("IsValidTabControl(index = {0})", index)))
            valid = False
        End Try
        tcRefPoints.Invalidate()
        Return valid
    End Function

#End Region

#Region "  Private Methods  "
    ''' <summary>
    ''' Check the following before allowing the save:
    ''' * RoadNumber - must be valid
    ''' * RoadName - must be valid.
    ''' * Milepost - must be valid
    ''' * Cardinal directions - must be valid
    ''' </summary>
    Private Sub RefPoint_RowChanged(ByVal sender As System.Object, ByVal e As System.Data.DataRowChangeEventArgs)
        ' Road columns by index: 1 RoadNumber, 3 Milepost, 4 RoadName, 5 DirectionAhead, 6
        ' DirectionBack. drawMap reads the same indexes. Each check sets an error text on failure,
        ' or sets "" to clear that column's error.
        Dim row As DataRow = e.Row
        Dim identical As Boolean = False
        Try
            'Join of road+reference point id must be unique and required/validated.
            If (e.Action And (DataRowAction.Change Or DataRowAction.Add)) <> 0 Then
                ' Clears the node row's errors, including "You must have a road entry", as soon as
                ' any road row is added or changed.
                dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.ReferencePoint).Rows(0).ClearErrors()
                'RoadNumber
                If row(1) Is DBNull.Value Then
                    row.SetColumnError("RoadNumber", "Must specify a valid road number")
                ElseIf (CType(Me.MdiParent, frmMain)).FeatureSelector.findRoad(row(1).ToString) = -1 Then
                    row.SetColumnError("RoadNumber", "Must specify an existing road number")
                Else
                    'Compare with other road numbers in the table
                    Dim roadRow As DataRow
                    ' Only the row being edited is flagged. For example, if two rows both hold
                    ' road 5, the row just changed gets the uniqueness error and the other row
                    ' keeps whatever errors it had.
                    For Each roadRow In dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows
                        If Not roadRow Is row Then
                            If roadRow(1).ToString = row(1).ToString Then
                                identical = True
                                Exit For
                            End If
                        End If
                    Next
                    If identical = True Then
                        row.SetColumnError("RoadNumber", "Road number must be unique for this reference point.")
                    Else
                        row.SetColumnError("RoadNumber", "")
                    End If
                End If
                'RoadName
                If row(4) Is DBNull.Value Then
                    row.SetColumnError("RoadName", "Must specify a road name")
                Else
                    row.SetColumnError("RoadName", "")
                End If

                'Milepost
                If row(3) Is DBNull.Value Then
                    row.SetColumnError("Milepost", "Must specify a milepost")
                Else
                    row.SetColumnError("Milepost", "")
                End If

                'DirAhead
                If Not (row(5) Is DBNull.Value) Then
                    ' Writing row(5) would raise RowChanged again and re-enter this handler, so
                    ' the handlers are detached for the write and reattached afterwards. For
                    ' example, "ne" is stored as "NE".
                    RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
                    RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged
                    row(5) = row(5).ToString.ToUpper
                    AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
                    AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged
                    If IsCardinalDirection(row(5).ToString) Then
                        row.SetColumnError("DirectionAhead", "")
                    Else
                        row.SetColumnError("DirectionAhead", "Direction ahead must be a cardinal direction.")
                    End If
                End If

                'DirBack
                If Not (row(6) Is DBNull.Value) Then
                    ' Same detach, uppercase and reattach sequence as for DirectionAhead, so the
                    ' write does not re-enter this handler.
                    RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
                    RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged
                    row(6) = row(6).ToString.ToUpper
                    AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
                    AddHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged
                    If IsCardinalDirection(row(6).ToString) Then
                        row.SetColumnError("DirectionBack", "")
                    Else
                        row.SetColumnError("DirectionBack", "Direction back must be a cardinal direction.")
                    End If
                End If
            ElseIf (e.Action And DataRowAction.Delete) <> 0 Then
                ' Clears the deleted row's errors so they are not left behind on the table.
                row.ClearErrors()
            End If
        Catch ex As Exception
            ' Exceptions are only logged. Any column errors set before the failure stay on the
            ' row.
            SignRateData.LogException(New MobilityException("Error occurred while validating reference point data row.", ex, "frmRefPoints", "RefPoint_RowChanged(sender, e)"))
        End Try

    End Sub

    ''' <summary>
    ''' Draws the compass for the reference point.
    ''' </summary>
    Private Sub dgRefPoint_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgRefPoint.Paint
        ' The compass is rebuilt each time the grid paints, so it follows edits to the road rows.
        Call drawMap()
    End Sub

    ''' <summary>
    ''' Clears the compass, then labels the compass points with road numbers. For each road row that
    ''' is not deleted, its five-digit road number goes on the point named by DirectionAhead and the
    ''' point named by DirectionBack. A caption is only written while it is still empty, so the
    ''' first row to claim a point keeps it. For example, road 12 with ahead N and back S labels
    ''' North and South "00012", and a later road heading N does not change North. Directions
    ''' outside the eight points are ignored.
    ''' </summary>
    Private Sub drawMap()
        Dim dsRefPoint As DataSet = dataRefPoint.DataSet
        Dim dr As DataRow
        Dim strDirAhead As String = ""
        Dim strDirBack As String = ""
        Dim strRoadNumber As String = ""

        visRefPoint.clearCompass()
        Try
            If dsRefPoint.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows.Count > 0 Then
                For Each dr In dsRefPoint.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows
                    ' A deleted row's values can no longer be read through Item, so deleted rows
                    ' are skipped.
                    If dr.RowState <> DataRowState.Deleted Then
                        strRoadNumber = Format(dr.Item(1), "00000")
                        strDirAhead = dr.Item(5).ToString
                        strDirBack = dr.Item(6).ToString

                        Select Case strDirAhead
                            Case "N"
                                If visRefPoint.CaptionNorth = "" Then visRefPoint.CaptionNorth = strRoadNumber
                            Case "NE"
                                If visRefPoint.CaptionNE = "" Then visRefPoint.CaptionNE = strRoadNumber
                            Case "E"
                                If visRefPoint.CaptionEast = "" Then visRefPoint.CaptionEast = strRoadNumber
                            Case "SE"
                                If visRefPoint.CaptionSE = "" Then visRefPoint.CaptionSE = strRoadNumber
                            Case "S"
                                If visRefPoint.CaptionSouth = "" Then visRefPoint.CaptionSouth = strRoadNumber
                            Case "SW"
                                If visRefPoint.CaptionSW = "" Then visRefPoint.CaptionSW = strRoadNumber
                            Case "W"
                                If visRefPoint.CaptionWest = "" Then visRefPoint.CaptionWest = strRoadNumber
                            Case "NW"
                                If visRefPoint.CaptionNW = "" Then visRefPoint.CaptionNW = strRoadNumber
                        End Select

                        Select Case strDirBack
                            Case "N"
                                If visRefPoint.CaptionNorth = "" Then visRefPoint.CaptionNorth = strRoadNumber
                            Case "NE"
                                If visRefPoint.CaptionNE = "" Then visRefPoint.CaptionNE = strRoadNumber
                            Case "E"
                                If visRefPoint.CaptionEast = "" Then visRefPoint.CaptionEast = strRoadNumber
                            Case "SE"
                                If visRefPoint.CaptionSE = "" Then visRefPoint.CaptionSE = strRoadNumber
                            Case "S"
                                If visRefPoint.CaptionSouth = "" Then visRefPoint.CaptionSouth = strRoadNumber
                            Case "SW"
                                If visRefPoint.CaptionSW = "" Then visRefPoint.CaptionSW = strRoadNumber
                            Case "W"
                                If visRefPoint.CaptionWest = "" Then visRefPoint.CaptionWest = strRoadNumber
                            Case "NW"
                                If visRefPoint.CaptionNW = "" Then visRefPoint.CaptionNW = strRoadNumber
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred while painting compass on reference point form.", ex, "frmRefPoints", "DrawMap()", String.Format("strDirAhead = {0}, strDirBack= {1}, strRoadNumber = {2}", strDirAhead, strDirBack, strRoadNumber)))
        End Try
        ' Repaints the compass after the captions change.
        visRefPoint.Invalidate()
    End Sub

    ''' <summary>
    ''' Detaches both road table handlers so the data table no longer calls into the disposed form.
    ''' </summary>
    Private Sub frmRefPoints_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowChanged, AddressOf RefPoint_RowChanged
        RemoveHandler dataRefPoint.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).RowDeleted, AddressOf RefPoint_RowChanged
    End Sub

    ''' <summary>
    ''' Accepts the eight compass points. Under Option Compare Text, lowercase input such as "sw"
    ''' also matches.
    ''' </summary>
    Private Function IsCardinalDirection(ByVal newDirection As String) As Boolean
        Select Case newDirection
            Case "N", "NE", "E", "SE", "S", "SW", "W", "NW"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Road row 0 always exists because the constructor adds one when the node has none. A row
    ''' still in the Added state was created before the handlers were attached, so it is validated
    ''' here, and its missing fields show errors as soon as the form opens.
    ''' </summary>
    Private Sub frmRefPoints_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim row As DataRow = Me.data.DataSet.Tables(RefPointsData.TableIndex.RoadReferencePoint).Rows(0)
        If row.RowState = DataRowState.Added Then Me.RefPoint_RowChanged(Me, New System.Data.DataRowChangeEventArgs(row, DataRowAction.Add))
    End Sub

#End Region

End Class
