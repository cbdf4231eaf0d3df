' Shows a list of roads and, for the selected road, a tree of its reference points, road log
' segments and sign posts, all read from a SQL Server Compact database through the nested
' FeatureData class. Picking a road sets _roadNumber and rebuilds the tree from GetFeatureList,
' whose rows arrive sorted by milepost so each segment or sign nests under the latest reference
' point before it. _lastNode holds the chosen tree node across rebuilds; its "table*id" key feeds
' LastSelectedType, LastSelectedID and the FeatureLoad event. An embedded frmFeatureList docked in
' Panel3 raises change and close events that rebuild the tree or hide the panel.
Imports SignRateClassLib

Public Class FeatureSelector
    Public Event FeatureSelected(ByVal FeatureKey As String)
    ''' <summary>
    ''' Raised with the selected node's key, such as "SI*345", when the tree is double-clicked or
    ''' Enter is pressed.
    ''' </summary>
    Public Event FeatureLoad(ByVal FeatureKey As String)
    ''' <summary>
    ''' When True, the public RefreshFeatureTree reloads the road list with the where clause saved
    ''' in _filterWhere instead of the unfiltered list.
    ''' </summary>
    Public blnFilterOn As Boolean = False
    ''' <summary>
    ''' The last where clause given to RefreshRoadList(String), reused when blnFilterOn asks for a
    ''' filtered reload.
    ''' </summary>
    Private _filterWhere As String

#Region "Property Definitions"

#Region "Private Declarations"
    ''' <summary>
    ''' Road whose features the tree shows; 0 until a road is picked, then set by the list's
    ''' selection handler or by RefreshRoadList(Integer).
    ''' </summary>
    Private _roadNumber As Integer = 0
    Private _roadList As DataSet
    Private _featureList As DataSet
    Private _featureData As New FeatureData
    Private _roadSort As FeatureData.enumSort
    ''' <summary>
    ''' Node last selected in the tree; rebuilds swap it for the new node with the same key, and a
    ''' right-click on empty tree space clears it.
    ''' </summary>
    Private _lastNode As DBNode
#End Region

#Region "Public Properties"

#Region "RoadSort"
    ''' <summary>
    ''' The stored value chooses the query and ORDER BY on the next GetRoadList call; the setter
    ''' also matches lstRoads.SortOrder, where name and number sorts share the same direction.
    ''' </summary>
    Public Property RoadSort() As FeatureData.enumSort
        Get
            Return _roadSort
        End Get
        Set(ByVal sort As FeatureData.enumSort)
            _roadSort = sort
            Select Case sort
                Case FeatureData.enumSort.byRoadNumberAscending, FeatureData.enumSort.byRoadNameAscending
                    lstRoads.SortOrder = SortOrder.Ascending
                Case FeatureData.enumSort.byRoadNumberDescending, FeatureData.enumSort.byRoadNameDescending
                    lstRoads.SortOrder = SortOrder.Descending
            End Select
        End Set
    End Property
#End Region

#Region "RoadNumber"
    Public ReadOnly Property RoadNumber() As Integer
        Get
            Return _roadNumber
        End Get
    End Property
#End Region

#Region "FeatureViewListVisible"
    Private _featureViewSelectorVisible As Boolean
    Public Property FeatureViewSelectorVisible() As Boolean
        Get
            Return _featureViewSelectorVisible
        End Get
        Set(ByVal value As Boolean)
            _featureViewSelectorVisible = value
        End Set
    End Property
#End Region

#Region "LastSelectedType"
    ''' <summary>
    ''' The table key is the first two characters of the node key, so "RP*12" gives "RP"; no node or
    ''' a key under two characters gives "".
    ''' </summary>
    Public ReadOnly Property LastSelectedType() As String
        Get
            If IsNothing(_lastNode) OrElse _lastNode.NodeKey.Length < 2 Then Return ""
            Return _lastNode.NodeKey.Substring(0, 2)
        End Get
    End Property
#End Region

#Region "LastSelectedID"
    ''' <summary>
    ''' Takes the text after the two-letter key and the "*" and relies on implicit conversion to
    ''' Integer, so "SI*345" gives 345; no node or a key under four characters gives 0.
    ''' </summary>
    Public ReadOnly Property LastSelectedID() As Integer
        Get
            If IsNothing(_lastNode) OrElse _lastNode.NodeKey.Length < 4 Then Return 0
            Return _lastNode.NodeKey.Substring(3)
        End Get
    End Property
#End Region

#End Region

#Region "Child Form"
    Private WithEvents frmFeatureViewList As New frmFeatureList
    ''' <summary>
    ''' Expand state remembered by ExpandRefPoints and applied again after every rebuild and road
    ''' change.
    ''' </summary>
    Private _expandAllFlag As Boolean = False
    Public Event SubFormClosed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FeatureListChange(ByVal sender As Object, ByVal e As EventArgs)
#End Region

    ''' <summary>
    ''' The inner join on RoadReferencePointNode keeps only roads that have a reference point row,
    ''' while the left join to Roadlog does not filter; the RM, RL and RN aliases are also open to a
    ''' where clause passed in.
    ''' </summary>
    Private Const FROM As String = "FROM RoadMaster RM left outer JOIN Roadlog RL " & _
                                   "ON RM.RoadID = RL.RoadID " & _
                                   "inner JOIN RoadReferencePointNode RN " & _
                                   "ON RN.RoadID = RM.RoadID"

#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmFeatureViewList.TopLevel = False
        frmFeatureViewList.TabIndex = 0
        ' A form can only be added to a control collection once TopLevel is False; docked to fill,
        ' it follows the Panel3 height that DisplayFeatureViewList and HideFeatureViewList set.
        Panel3.Controls.Add(frmFeatureViewList)
        frmFeatureViewList.Dock = DockStyle.Fill
        frmFeatureViewList.Show()

    End Sub

    Public Sub ExpandRefPoints(ByVal expand As Boolean)
        ' Stored so RefreshFeatureTree and later road changes keep the same expanded or collapsed
        ' state.
        _expandAllFlag = expand
        If expand Then
            trvFeatures.ExpandAll()
        Else
            trvFeatures.CollapseAll()
        End If
    End Sub

#Region "Refresh"
    Private Sub lstRoads_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstRoads.SelectedIndexChanged
        Dim selectedRoad As DataRowView
        ' Index -1 comes from a cleared selection or a road missing from the list; the tree is
        ' then left as it was.
        If lstRoads.SelectedIndex <> -1 Then
            selectedRoad = lstRoads.SelectedItem
            ' The bound items are DataRowViews of the road list, so the RoadNumber column is read
            ' directly from the selected row.
            _roadNumber = selectedRoad("RoadNumber")
            RefreshFeatureTree()
            ExpandRefPoints(_expandAllFlag)
        End If
    End Sub

    ''' <summary>
    ''' Filtered reload: the clause is saved for later refreshes, and the red text marks the list as
    ''' filtered, against black in the other overloads.
    ''' </summary>
    Public Sub RefreshRoadList(ByVal whereSQL As String)
        _filterWhere = whereSQL
        _roadList = _featureData.GetRoadList(_roadSort, _filterWhere)
        ' A failed query has shown its error; the list stays as it was.
        If _roadList Is Nothing Then Exit Sub
        ' Binding selects the first road, so the road to keep is read before.
        Dim road As String = Convert.ToString(RoadNumber)
        lstRoads.DataSource = _roadList.Tables(0).DefaultView
        ' Column 1 is the formatted RoadName text shown to the user, column 0 the RoadNumber used
        ' as the value and matched by findRoad.
        lstRoads.DisplayMember = _roadList.Tables(0).Columns(1).ToString
        lstRoads.ValueMember = _roadList.Tables(0).Columns(0).ToString
        lstRoads.ForeColor = Color.Red


        Try
            ' findRoad gives -1 when the kept road is not in the new list, which clears the
            ' selection; an exception also clears it.
            lstRoads.SelectedIndex = findRoad(road)
        Catch
            lstRoads.SelectedIndex = -1
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered reload that keeps the current road selected when it is still listed.
    ''' </summary>
    Public Sub RefreshRoadList()
        _roadList = _featureData.GetRoadList(_roadSort)
        If _roadList Is Nothing Then Exit Sub
        Dim road As String = Convert.ToString(RoadNumber)
        lstRoads.DataSource = _roadList.Tables(0).DefaultView
        lstRoads.DisplayMember = _roadList.Tables(0).Columns(1).ToString
        lstRoads.ValueMember = _roadList.Tables(0).Columns(0).ToString
        lstRoads.ForeColor = Color.Black
        Try
            lstRoads.SelectedIndex = findRoad(road)
        Catch
            lstRoads.SelectedIndex = -1
        End Try
        ' With no selection the list handler does nothing, so the tree is rebuilt here for the
        ' stored RoadNumber.
        If lstRoads.SelectedIndex = -1 Then RefreshFeatureTree()
    End Sub


    ''' <summary>
    ''' Reloads the full list and selects the given road; the selection change then rebuilds the
    ''' tree through the list handler.
    ''' </summary>
    Public Sub RefreshRoadList(ByVal RdNumber As Integer)
        _roadList = _featureData.GetRoadList(_roadSort)
        If _roadList Is Nothing Then Exit Sub
        lstRoads.DataSource = _roadList.Tables(0).DefaultView
        ' Set after binding, because binding can select the first road and its handler would
        ' otherwise overwrite _roadNumber.
        _roadNumber = RdNumber
        lstRoads.DisplayMember = _roadList.Tables(0).Columns(1).ToString
        lstRoads.ValueMember = _roadList.Tables(0).Columns(0).ToString
        lstRoads.ForeColor = Color.Black
        Try
            lstRoads.SelectedIndex = findRoad(Convert.ToString(RoadNumber))
        Catch
            lstRoads.SelectedIndex = -1
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree for RoadNumber from GetFeatureList, whose rows are ordered by milepost and
    ''' then RP, RL, SI, so each reference point comes before the segments and signs it will hold.
    ''' Rows before the first reference point, or all rows when RP is not in the feature type list,
    ''' go to the top level.
    ''' </summary>
    Private Sub RefreshFeatureTree()
        Dim featureRow As DataRow
        Dim tableType As String
        Dim rowid As Integer
        Dim tableName As String
        Dim nodeText As String
        Dim nodeKey As String
        Dim refPointNode As DBNode = Nothing
        Dim nodeIndex As Integer = -1

        ' Redraw is held off during the rebuild, so the early exit below must also call EndUpdate.
        trvFeatures.BeginUpdate()
        trvFeatures.SelectedNode = Nothing
        trvFeatures.Nodes.Clear()
        ' Sorting stays off because the nesting depends on the query's row order.
        trvFeatures.Sorted = False

        _featureList = _featureData.GetFeatureList(RoadNumber)
        ' A failed load has shown its error and leaves the tree empty.
        If _featureList Is Nothing Then trvFeatures.EndUpdate() : Exit Sub

        ' Columns are read by position: 0 TableKey, 1 RowKey, 2 FeatureMP, 3 Description; the
        ' Description ends up as the node text through tableType, and a blank one shows as
        ' UNKNOWN.
        For Each featureRow In _featureList.Tables(0).Rows
            tableName = featureRow(0).ToString
            rowid = CInt(featureRow(1))
            nodeText = featureRow(2).ToString
            tableType = featureRow(3).ToString

            If tableType = "" Then
                tableType = "UNKNOWN"
            End If
            ' Key format "RP*17": two-letter table key, asterisk, row id, which LastSelectedType
            ' and LastSelectedID parse.
            nodeKey = tableName & "*" & rowid.ToString
            Dim featureNode As New DBNode(tableType, nodeKey)

            ' A row is added only when its table key occurs in SignRateData.FeatureTypeList; InStr
            ' returns 0 for no match, which counts as False.
            Select Case tableName
                Case "RP"
                    If InStr(SignRateData.FeatureTypeList, "RP") Then
                        trvFeatures.Nodes.Add(featureNode)
                        ' nodeIndex grows with every top-level add in each branch, so it always
                        ' names the newest root node.
                        nodeIndex += 1
                        refPointNode = trvFeatures.Nodes(nodeIndex)
                        trvFeatures.Nodes(nodeIndex).ForeColor = Color.Green
                    End If
                Case "RL"
                    If InStr(SignRateData.FeatureTypeList, "RL") Then
                        If IsNothing(refPointNode) Then
                            trvFeatures.Nodes.Add(featureNode)
                            nodeIndex += 1
                            trvFeatures.Nodes(nodeIndex).ForeColor = Color.Blue
                        Else
                            refPointNode.Nodes.Add(featureNode)
                            ' Once refPointNode is set, only a new RP adds a root, so
                            ' Nodes(nodeIndex) is refPointNode here and its LastNode is the
                            ' segment just added.
                            trvFeatures.Nodes(nodeIndex).LastNode.ForeColor = Color.Blue
                        End If
                    End If
                Case Else
                    If InStr(SignRateData.FeatureTypeList, tableName) Then
                        If IsNothing(refPointNode) Then
                            trvFeatures.Nodes.Add(featureNode)
                            nodeIndex += 1
                        Else
                            ' Signs and other types keep the default color, which AfterSelect also
                            ' restores for them.
                            refPointNode.Nodes.Add(featureNode)
                        End If
                    End If
            End Select

            ' Pointing _lastNode at the rebuilt node with the same key lets selection and
            ' LastSelected values survive the rebuild.
            If _lastNode IsNot Nothing AndAlso _lastNode.NodeKey = nodeKey Then
                _lastNode = featureNode
            End If
        Next
        trvFeatures.EndUpdate()
        ExpandRefPoints(_expandAllFlag)
    End Sub

    ''' <summary>
    ''' Records which root nodes are expanded, reloads the road list (filtered or not) or just the
    ''' tree, re-expands the same keys when expanded is True, then reselects _lastNode.
    ''' </summary>
    Public Sub RefreshFeatureTree(ByVal expanded As Boolean, ByVal refreshRoadList As Boolean)
        ' VB arrays take an upper bound, so this has one slot more than the count of root nodes,
        ' enough for every expanded one.
        Dim expandedNodeKey(trvFeatures.GetNodeCount(False)) As DBNode
        Dim continueExpanding As Boolean = True
        Dim refPoint As DBNode
        Dim expandIndex As Integer = 0
        For Each refPoint In trvFeatures.Nodes

            ' Only expanded roots that have children are recorded.
            If refPoint.GetNodeCount(True) <> 0 AndAlso refPoint.IsExpanded Then
                expanded = expanded And continueExpanding
                expandedNodeKey(expandIndex) = refPoint
                expandIndex += 1
            End If
        Next

        If refreshRoadList AndAlso blnFilterOn Then
            Me.RefreshRoadList(_filterWhere)
        Else
            If refreshRoadList Then
                Me.RefreshRoadList()
            Else
                RefreshFeatureTree()
            End If
        End If

        If expanded Then
            Dim tNode As DBNode
            For nodeIdx As Integer = 0 To expandIndex - 1 Step 1
                ' Nodes are found again by key, because the rebuild cleared the old nodes.
                tNode = findNode(expandedNodeKey(nodeIdx).NodeKey, trvFeatures.Nodes)
                If Not tNode Is Nothing Then
                    tNode.Expand()
                End If

            Next

        End If

        ' Setting SelectedNode fires AfterSelect, which highlights the node again; expanding its
        ' parents first brings it into view.
        If Not IsNothing(_lastNode) Then
            If Not _lastNode.Parent Is Nothing Then
                expandParents(_lastNode)
            End If
            trvFeatures.SelectedNode = _lastNode
        End If
    End Sub


    ''' <summary>
    ''' Gives the previous node its normal colors back, matched by key prefix to the colors
    ''' RefreshFeatureTree uses, then highlights the new node and stores it as _lastNode.
    ''' </summary>
    Private Sub trvFeatures_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvFeatures.AfterSelect
        Dim selectedNode As DBNode
        Dim tableName As String
        selectedNode = CType(e.Node, DBNode)
        If Not IsNothing(_lastNode) Then
            _lastNode.BackColor = System.Drawing.SystemColors.Window
            tableName = Strings.Left(_lastNode.NodeKey, 2)

            Select Case tableName
                Case "RP"
                    _lastNode.ForeColor = Color.Green
                Case "RL"
                    _lastNode.ForeColor = Color.Blue
                Case Else
                    _lastNode.ForeColor = SystemColors.WindowText
            End Select
        End If
        selectedNode.BackColor = SystemColors.Highlight
        selectedNode.ForeColor = SystemColors.HighlightText
        _lastNode = selectedNode
    End Sub

    ''' <summary>
    ''' Toggles expansion of the selected node and asks the host to load the feature in _lastNode,
    ''' which AfterSelect has already set to that node.
    ''' </summary>
    Private Sub trvFeatures_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvFeatures.DoubleClick

        If trvFeatures.SelectedNode IsNot Nothing AndAlso trvFeatures.SelectedNode.IsExpanded Then
            trvFeatures.SelectedNode.Collapse()
        ElseIf trvFeatures.SelectedNode IsNot Nothing Then
            trvFeatures.SelectedNode.Expand()
        End If

        If _lastNode IsNot Nothing Then
            RaiseEvent FeatureLoad(_lastNode.NodeKey)
        End If
    End Sub

    Private Sub trvFeatures_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvFeatures.KeyDown
        ' Keys.Enter and Keys.Return share the same value, so either test matches the same key.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            If _lastNode IsNot Nothing Then
                RaiseEvent FeatureLoad(_lastNode.NodeKey)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree keeping its expansion, then selects the road when the list shows another
    ''' one; that selection change loads the road's features through the list handler. The number is
    ''' converted to text for findRoad, and any error clears the selection.
    ''' </summary>
    Public Sub SelectRoad(ByVal roadNumber As Integer, _
                          Optional ByVal refreshRoads As Boolean = False)
        Try
            RefreshFeatureTree(True, refreshRoads)

            If lstRoads.SelectedIndex = -1 OrElse CInt(lstRoads.SelectedValue) <> roadNumber Then
                lstRoads.SelectedIndex = findRoad(roadNumber)
            End If
        Catch
            lstRoads.SelectedIndex = -1

        End Try
    End Sub

    ''' <summary>
    ''' Selects the road first so the tree holds its features, then finds the node by key at any
    ''' depth; a non-numeric road number clears the road selection, and selecting the node fires
    ''' AfterSelect, which updates _lastNode.
    ''' </summary>
    Public Sub SelectNode(ByVal featurekey As String, ByVal roadnumber As String)
        Dim node As DBNode

        Try

            If IsNumeric(roadnumber) Then
                SelectRoad(CInt(roadnumber), False)
            Else
                lstRoads.SelectedIndex = -1
            End If

            node = findNode(featurekey, trvFeatures.Nodes)
            If Not node Is Nothing Then
                If Not node.Parent Is Nothing Then
                    expandParents(node)
                End If
                trvFeatures.SelectedNode = node
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Walks from the node up to the root and expands every collapsed ancestor so the node can be
    ''' seen.
    ''' </summary>
    Private Sub expandParents(ByVal childNode As DBNode)
        Try
            Do Until childNode.Parent Is Nothing
                If Not childNode.Parent.IsExpanded Then childNode.Parent.Expand()
                childNode = childNode.Parent
            Loop
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the text of column 0 (RoadNumber) with the given text and scans every item, so the
    ''' last match wins; no match gives -1. Example: road 42 matches "42" but not "00042".
    ''' </summary>
    Public Function findRoad(ByVal roadnumber As String) As Integer
        Dim roadRow As DataRowView
        Dim RoadIndex = -1
        Try
            For Each roadRow In lstRoads.Items
                If roadRow(0).ToString = roadnumber Then
                    RoadIndex = lstRoads.Items.IndexOf(roadRow)
                End If
            Next
            Return RoadIndex
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Depth-first search over the given nodes and their children, returning the first node whose
    ''' key equals featurekey, or Nothing.
    ''' </summary>
    Public Function findNode(ByVal featurekey As String, ByVal nodes As TreeNodeCollection) As DBNode
        Dim treeNode As DBNode
        Dim foundNode As DBNode
        Try
            For Each treeNode In nodes
                ' A match found by the recursive call on an earlier sibling stops the loop here.
                If Not foundNode Is Nothing Then
                    Exit For
                ElseIf treeNode.NodeKey = featurekey Then
                    foundNode = treeNode
                    Exit For
                ElseIf treeNode.GetNodeCount(True) > 0 Then
                    foundNode = findNode(featurekey, treeNode.Nodes)
                End If
            Next
            Return foundNode
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Private Sub lstRoads_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            lstRoads.SelectedIndex = lstRoads.IndexFromPoint(e.X, e.Y)
        End If
    End Sub

    Private Sub trvFeatures_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFeatures.MouseDown
        ' Right-click selects the node under the pointer; on empty space it clears both the
        ' selection and _lastNode, so LastSelectedType becomes "" and FeatureLoad is not raised.
        If e.Button = MouseButtons.Right Then
            If Not trvFeatures.GetNodeAt(e.X, e.Y) Is Nothing Then
                trvFeatures.SelectedNode = trvFeatures.GetNodeAt(e.X, e.Y)
            Else
                trvFeatures.SelectedNode = Nothing
                _lastNode = Nothing
            End If
        End If
    End Sub

#Region "Feature View List"
    ''' <summary>
    ''' True moves focus into the tree; False focuses the control itself.
    ''' </summary>
    Public Overloads Sub Focus(ByVal FocusTreeview As Boolean)
        If FocusTreeview Then
            trvFeatures.Focus()
        Else
            MyBase.Focus()
        End If
    End Sub

    Public Sub DisplayFeatureViewList()
        ' A count of 0 from RefreshFeatureList hides the panel; otherwise Panel3 is opened to 340
        ' pixels and the form is shown.
        If frmFeatureViewList.RefreshFeatureList = 0 Then
            HideFeatureViewList()
        Else
            Me.Panel3.Height = 340
            If Not frmFeatureViewList.Visible Then frmFeatureViewList.Show()
            Me.FeatureViewSelectorVisible = True
        End If
    End Sub

    Public Sub HideFeatureViewList()
        ' Mono maps a child form that has shrunk to no height again in an endless loop when it grows
        ' or is shown; hidden first, it keeps its size, and DisplayFeatureViewList shows it again.
        frmFeatureViewList.Hide()
        Me.Panel3.Height = 0
        Me.FeatureViewSelectorVisible = False
    End Sub

    ''' <summary>
    ''' Closing the child form hides its panel, and the event is passed on with this control as
    ''' sender.
    ''' </summary>
    Public Sub frmFeatureViewList_SubFormClosed(ByVal sender As Object, ByVal e As EventArgs) Handles frmFeatureViewList.SubFormClosed
        HideFeatureViewList()
        RaiseEvent SubFormClosed(Me, e)
    End Sub

    ''' <summary>
    ''' A change in the child form rebuilds the tree, which reads SignRateData.FeatureTypeList
    ''' again, and is then passed on to the host.
    ''' </summary>
    Private Sub frmFeatureViewList_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles frmFeatureViewList.FeatureListChange
        RefreshFeatureTree()
        RaiseEvent FeatureListChange(Me, e)
    End Sub

    Public Sub RefreshFeatureTypeList()
        frmFeatureViewList.RefreshFeatureList()
    End Sub
#End Region

    'Programmatically eliminating the ListBox from the tab order
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        ' Tab from the road list goes to the tree, and Shift+Tab from the tree back to the list;
        ' any other tab moves are handled by the base class.
        If Me.ActiveControl Is lstRoads And forward Then
            Focus(True)
            Return True
        ElseIf Me.ActiveControl Is trvFeatures And Not forward Then
            lstRoads.Focus()
            Return True
        Else
            Return MyBase.ProcessTabKey(forward)
        End If

    End Function


#Region "Classes"
    ''' <summary>
    ''' Builds and runs the queries behind the road list and feature tree on
    ''' SignRateData.SignRateSQLConnection; on any error it shows a message box and returns Nothing,
    ''' which the callers check.
    ''' </summary>
    Public Class FeatureData

        Enum enumSort
            byRoadNameAscending
            byRoadNumberAscending
            byRoadNameDescending
            byRoadNumberDescending
        End Enum

        ''' <summary>
        ''' Road numbers are zero-padded to five digits, so road 42 with name Main shows as "Main -
        ''' 00042" in name sorts and "00042 - Main" in number sorts; a null name shows as 'unknown'.
        ''' </summary>
        Default Public ReadOnly Property GetRoadList(ByVal sortOrder As FeatureData.enumSort, Optional ByVal WhereSQL As String = "") As DataSet
            Get
                Dim selectClause As String
                Dim orderByClause As String

                Try
                    Dim selectCommand As New SqlServerCe.SqlCeCommand
                    Dim dataAdapter As New SqlServerCe.SqlCeDataAdapter

                    Select Case sortOrder
                        Case enumSort.byRoadNameAscending
                            selectClause = "SELECT DISTINCT RM.RoadNumber,case when RN.RoadName is null then 'unknown' else RN.RoadName end + ' - ' + replicate('0',5-Len(cast(RM.RoadNumber as nvarchar)))+cast(RM.RoadNumber as nvarchar) AS RoadName"
                            orderByClause = "ORDER BY RoadName"

                        Case enumSort.byRoadNameDescending
                            selectClause = "SELECT DISTINCT RM.RoadNumber,case when RN.RoadName is null then 'unknown' else RN.RoadName end + ' - ' + replicate('0',5-Len(cast(RM.RoadNumber as nvarchar)))+cast(RM.RoadNumber as nvarchar) AS RoadName"
                            orderByClause = "ORDER BY RoadName Desc"

                        Case enumSort.byRoadNumberAscending
                            selectClause = "SELECT DISTINCT RM.RoadNumber,replicate('0',5-Len(cast(RM.RoadNumber as nvarchar)))+cast(RM.RoadNumber as nvarchar) + ' - ' + case when RN.RoadName is null then 'unknown' else RN.RoadName end as RoadName"
                            orderByClause = "ORDER BY RoadNumber"

                        Case enumSort.byRoadNumberDescending
                            selectClause = "SELECT DISTINCT RM.RoadNumber,replicate('0',5-Len(cast(RM.RoadNumber as nvarchar)))+cast(RM.RoadNumber as nvarchar) + ' - ' + case when RN.RoadName is null then 'unknown' else RN.RoadName end as RoadName"
                            orderByClause = "ORDER BY RoadNumber Desc"
                    End Select

                    Dim selectCommandText As String
                    ' WhereSQL goes between the joins and ORDER BY, so it must begin with WHERE;
                    ' the default "" gives the full list.
                    selectCommandText = selectClause & " " & FROM & " " & WhereSQL & " " & orderByClause

                    With selectCommand
                        .CommandText = selectCommandText
                        .CommandType = CommandType.Text
                        .Connection = SignRateData.SignRateSQLConnection
                    End With

                    dataAdapter.SelectCommand = selectCommand
                    Dim RoadNamesDS As DataSet = New DataSet
                    dataAdapter.Fill(RoadNamesDS)
                    Return RoadNamesDS

                Catch exc As SqlServerCe.SqlCeException
                    MsgBox(exc.Message)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

                ' Reached only after an exception has been shown.
                Return Nothing

            End Get
        End Property

        ''' <summary>
        ''' Runs three queries into one "FeatureList" table (reference points, road log segments,
        ''' sign posts), adds sign plate legends to the sign rows, then rewrites the table in
        ''' milepost order.
        ''' </summary>
        Public ReadOnly Property GetFeatureList(ByVal RoadNumber As Integer) As DataSet
            Get
                Try
                    Dim selectCommand As New SqlServerCe.SqlCeCommand
                    Dim dataAdapter As New SqlServerCe.SqlCeDataAdapter
                    Dim returnValue As DataSet
                    Dim featureTables As DataTable

                    With selectCommand
                        ' Reference point text is its milepost to three decimals, with a '0'
                        ' prefix under 1, plus NodeName or, when that is null, the name of another
                        ' road at the same node, chosen by lowest priority (null counts as -1) and
                        ' then highest RoadID.
                        .CommandText = "select 'RP' as TableKey," & _
                                        "rp.ReferencePointNodeID as RowKey," & _
                                        "rrp.milepost as FeatureMP," & _
                                                "case when rrp.Milepost < 1 then '0' else '' end + convert(nvarchar(7),convert(numeric(6,3),rrp.Milepost)) + ' ' + " & _
                                                "coalesce(NodeName,rrp2.roadname) " & _
                                        "as [Description]," & _
                                        "1 as FeatureSort," & _
                                        "0 as FeatureSort2 " & _
                                        "from roadreferencepointnode rrp " & _
                                                "join roadmaster rm " & _
                                                "on rrp.roadid = rm.roadid " & _
                                                "join referencepointnode rp " & _
                                                "on rrp.referencepointnodeid = rp.referencepointnodeid " & _
                                                "left join roadreferencepointnode rrp2 " & _
                                                "on rrp2.referencepointnodeid = rp.referencepointnodeid " & _
                                                "and rrp2.roadid <> rrp.roadid " & _
                                        "where roadnumber = @roadnumber " & _
                                        "and (nodename is not null " & _
                                             "or rrp2.roadid in (select max(rrp3.roadid) " & _
                                                                "from roadreferencepointnode rrp3 " & _
                                                                 "where(rrp3.referencepointnodeid = rrp2.referencepointnodeid " & _
                                                                 "And rrp3.roadid <> rrp.roadid) " & _
                                                                 "and case when rrp3.priority is null " & _
                                                                    "then -1 " & _
                                                                     "else rrp3.priority " & _
                                                                 "end in (select min(case when rrp4.priority is null " & _
                                                                                        "then -1 " & _
                                                                                        "else rrp4.priority " & _
                                                                                        "end) " & _
                                                                 "from roadreferencepointnode rrp4 " & _
                                                                 "where rrp4.referencepointnodeid=rrp2.referencepointnodeid " & _
                                                                 "and rrp4.roadid <> rrp.roadid) " & _
                                                                ")" & _
                                            ")"
                        .CommandType = CommandType.Text
                        .Connection = SignRateData.SignRateSQLConnection
                    End With

                    selectCommand.Parameters.AddWithValue("@RoadNumber", RoadNumber)

                    dataAdapter.SelectCommand = selectCommand
                    returnValue = New DataSet
                    ' Filling with the same table name appends rows, so all three queries collect
                    ' in one table whose columns line up by name.
                    dataAdapter.Fill(returnValue, "FeatureList")

                    'The SignPlates are shown on each line, thus to concatenate them I will have to create a dynamic select statement that cycles
                    'thought every SignPost to get the SignPlates.
                    dataAdapter.SelectCommand.CommandText = "select 'RL' as TableKey," & _
                                                            "RL.RoadLogID as RowKey," & _
                                                            "RL.FromMilepost as FeatureMP," & _
                                                            "case when RL.FromMilepost < 1 then '0' else '' end + " & _
                                                                "convert(nvarchar(7),convert(numeric(6,3),RL.FromMilepost)) + " & _
                                                                "' Segment to ' + " & _
                                                                "case when RL.ToMilepost < 1 then '0' else '' end + " & _
                                                                "convert(nvarchar(7),convert(numeric(6,3),RL.ToMilepost)) " & _
                                                            "as [Description]," & _
                                                            "2 as FeatureSort," & _
                                                            "0 as FeatureSort2 " & _
                                                            "From Roadlog RL,RoadMaster RM " & _
                                                            "where RL.RoadID = RM.RoadID " & _
                                                            "and RM.RoadNumber = @RoadNumber"

                    ' Each segment reads "from Segment to to" with both mileposts to three
                    ' decimals.
                    dataAdapter.Fill(returnValue, "FeatureList")

                    ' Only sign posts with no removal date or one in the future are listed; '<no
                    ' plate>' stays as the text unless plates are found below.
                    dataAdapter.SelectCommand.CommandText = "select 'SI' as TableKey," & _
                                                            "SP.SignPostID as RowKey," & _
                                                            "SP.Milepost as FeatureMP," & _
                                                            "case when sp.milepost < 1 then '0' + convert(nvarchar(7),convert(numeric(6,3), SP.Milepost)) + ' Sign(s) - ' + '<no plate>' else " & _
                                                               "convert(nvarchar(7),convert(numeric(6,3), SP.Milepost)) + ' Sign(s) - ' + '<no plate>' END as [Description]," & _
                                                            "3 as FeatureSort," & _
                                                            "0 as FeatureSort2 " & _
                                                            "From SignPosts SP,RoadMaster RM " & _
                                                            "where SP.RoadID = RM.RoadID and (SP.DateRemoved is null or SP.DateRemoved > GetDate()) " & _
                                                            "and RM.RoadNumber = @RoadNumber"

                    dataAdapter.Fill(returnValue, "FeatureList")

                    'put everything into a temp tabled that is writeable (ie not from a stored procedure)
                    featureTables = New DataTable
                    ' Clone copies the schema only, giving an empty table for the sorted rows.
                    featureTables = returnValue.Tables("FeatureList").Clone
                    'add to temp table, and sort by fromMP
                    Dim shallowDV As DataView = New DataView(returnValue.Tables("FeatureList"))
                    ' At the same milepost FeatureSort puts RP (1) before RL (2) before SI (3),
                    ' which the tree's nesting depends on.
                    shallowDV.Sort = "FeatureMP,FeatureSort,FeatureSort2"
                    ' Only sign post rows need legends.
                    shallowDV.RowFilter = "tablekey='SI'"

                    Dim counter As Integer = 0
                    Dim MPMemory As Decimal = Nothing
                    Dim currentPlateList As String = Nothing
                    Dim legendCommand As New SqlServerCe.SqlCeCommand
                    With legendCommand
                        .Connection = SignRateData.SignRateSQLConnection
                        .CommandType = CommandType.Text
                    End With

                    ' Each post's current plates are read in mount position order and joined with
                    ' "/", e.g. "12.500 Sign(s) - STOP/ALL WAY"; a post with no plates keeps its
                    ' '<no plate>' text.
                    For Each RowView As DataRowView In shallowDV
                        'bring in the SignPlates for each signpost, text fields in case there are more than one SignPlate for each SignPost

                        legendCommand.CommandText = "select legend " & _
                        "from SignPlates SP join SignPlateType ST " & _
                            "on sp.signplatetypeid = st.signplatetypeid " & _
                        "where (sp.dateremoved is null or sp.dateremoved > GetDate()) " & _
                            "and sp.signpostid = @SignPostID " & _
                        "order by mountposition"
                        ' The command is reused for every post, so the previous post's parameter
                        ' is removed first.
                        legendCommand.Parameters.Clear()
                        legendCommand.Parameters.AddWithValue("@SignPostID", RowView("RowKey"))

                        ' The connection is opened and closed around each reader, so it must be
                        ' closed when this loop starts.
                        legendCommand.Connection.Open()
                        Dim legendReader As SqlServerCe.SqlCeDataReader = legendCommand.ExecuteReader
                        Dim FirstTime As Boolean = True
                        Do While legendReader.Read
                            If FirstTime Then
                                RowView("Description") = Format(RowView("FeatureMP"), "0.000") + " Sign(s) - " & legendReader("legend").ToString
                                FirstTime = False
                            Else
                                RowView("Description") = RowView("Description").ToString + "/" & legendReader("legend").ToString
                            End If
                        Loop
                        legendCommand.Connection.Close()
                    Next

                    'clear any row filter settings
                    shallowDV.RowFilter = ""

                    'add these records to the temp table
                    For Each RowView As DataRowView In shallowDV
                        'copy all the rowvalues
                        Dim newRow As DataRow = featureTables.NewRow
                        ' Values are copied by column name into the cloned table in the view's
                        ' sorted order.
                        For Each colValue As DataColumn In featureTables.Columns
                            newRow(colValue.ColumnName) = RowView.Row(colValue.ColumnName)
                        Next
                        'add the completed row
                        featureTables.Rows.Add(newRow)
                    Next

                    'now clear out the returnValue.tables("FeatureList") table and add all the new rows
                    returnValue.Tables("FeatureList").Clear()
                    ' Writing the rows back puts the table itself in sorted order, which
                    ' RefreshFeatureTree needs because it walks Rows and not a view.
                    For Each dr As DataRow In featureTables.Rows
                        Dim drv As DataRow = returnValue.Tables("FeatureList").NewRow
                        For Each dc As DataColumn In featureTables.Columns
                            drv(dc.ColumnName) = dr(dc.ColumnName)
                        Next
                        returnValue.Tables("FeatureList").Rows.Add(drv)
                    Next
                    SignRateClassLib.SignRateData.GetSingleRoad(RoadNumber)

                    Return returnValue

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A TreeNode that carries the feature key "table*id" next to its display text.
    ''' </summary>
    Public Class DBNode
        Inherits TreeNode
        Private _nodeKey As Object
        Public Sub New(ByVal [Text] As String, ByVal NodeKey As String)
            MyBase.new([Text])
            _nodeKey = NodeKey
        End Sub

        Public Property NodeKey() As String
            Get
                Return _nodeKey.ToString
            End Get
            Set(ByVal Value As String)
                _nodeKey = Value
            End Set
        End Property
    End Class
#End Region
End Class
