' Provides an abstract list-and-detail form: lstAll lists entities, and choosing one loads and
' binds its details through methods that each derived form supplies. DisplayEntity clears the
' status bar and errors, drops the old bindings, calls GetEntity, then rebinds lookups and entity
' fields. The inherited new, save and delete actions detach the list's SelectedIndexChanged
' handler while the list is reloaded, so the reload cannot trigger a redisplay, and attach it
' again afterward. Save and delete also set CancelClose, which OnClosing consumes once and then
' resets.
Option Compare Text

Imports SignRate.Common

Partial Public MustInherit Class frmListDetail
    Inherits SignRate.frmInventoryButtons
#Region "Declarations"
    ''' <summary>
    ''' When true, the next closing attempt is cancelled; OnClosing resets it to False afterward.
    ''' </summary>
    Private _cancelClose As Boolean = False
    ''' <summary>
    ''' Remembers the selected row before a save so that PostSave can select the same position again
    ''' once the list has reloaded.
    ''' </summary>
    Private _listSelectedIndex As Integer
    Protected _newEntity As Boolean
    Protected _dataSet As New DataSet
    ''' <summary>
    ''' PostSave reads this flag to choose between reloading the list and asking the user to correct
    ''' fields.
    ''' </summary>
    Protected _isValid As Boolean
    ''' <summary>
    ''' Column names that ChangeListDataSource applies to lstAll; they stay empty until a derived
    ''' form assigns them.
    ''' </summary>
    Protected displayMember As String = ""
    Protected valueMember As String = ""
    Private Const SecurityTopic As String = "Security"
#End Region

#Region "Properties"
    Private Property ListSelectedIndex() As Integer
        Get
            Return _listSelectedIndex
        End Get
        Set(ByVal Value As Integer)
            _listSelectedIndex = Value
        End Set
    End Property

    Protected Overridable Property NewEntity() As Boolean
        Get
            Return _newEntity
        End Get
        Set(ByVal Value As Boolean)
            _newEntity = Value
        End Set
    End Property

    Protected Overridable Property CancelClose() As Boolean
        Get
            Return _cancelClose
        End Get
        Set(ByVal Value As Boolean)
            _cancelClose = Value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Enums"
    ''' <summary>
    ''' Values serve as panel indexes into sbSecurity.Panels (Name 0, Message 1, Status 2);
    ''' ClearMessageText treats All (3) as every panel rather than as an index.
    ''' </summary>
    Protected Enum StatusBarPanelNames
        Name
        Message
        Status
        All
    End Enum
#End Region

#Region "Events"
    Protected Sub frmListDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The inherited clone button is relabelled New, since CloneInventory here starts a blank
        ' entity instead of copying one.
        btnClone.Text = "&New"
        btnClone.ImageIndex = 3
    End Sub

    Protected Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearAll(True)
    End Sub

    Protected Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CancelClose = False
        Close()
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The filter is applied first, so the list's selection afterward shows whether any row
        ' matched.
        ClearMessageText(SignRate.frmListDetail.StatusBarPanelNames.All)
        SetRowFilter(txtSearchCriteria.Text)
        Try
            If lstAll.SelectedIndex <> -1 Then
                DisplayEntity(lstAll.SelectedValue.ToString)
            Else
                ' Passes "0" rather than "" so that GetEntity is still called when nothing
                ' matches.
                DisplayEntity("0")
                SetMessageText("No records matched your criteria.", StatusBarPanelNames.Message)
            End If

        Catch
        End Try
    End Sub

    Protected Sub lstAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Convert.ToString turns a Nothing SelectedValue into "", so DisplayEntity only clears the
        ' form when no row is selected.
        DisplayEntity(Convert.ToString(lstAll.SelectedValue))
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Cancels at most one closing attempt, because the flag is reset right after the base
        ' handler runs.
        e.Cancel = CancelClose
        MyBase.OnClosing(e)
        CancelClose = False
    End Sub
#End Region

#Region "Virtual Methods"
    Protected Overridable Sub InitLookupBindings()
        ' do nothing
    End Sub

    Protected Overridable Sub SetSecurityLevel()
        ' By default the form can be edited; derived forms can override this to restrict access.
        IsReadOnly = False
    End Sub

#End Region

#Region "Must Override "
    Protected MustOverride Sub InitEntityBindings()
    Protected MustOverride Sub ClearAllErrors()
    Protected MustOverride Function GetEntityList() As DataTable
    Protected MustOverride Sub GetEntity(ByVal ID As String)
    Protected MustOverride Sub RemoveEntityBindings()
    Protected MustOverride Sub SetRowFilter(ByVal criteria As String)

#End Region

#Region "Instance Methods"
    ''' <summary>
    ''' The handler is detached so that clearing the selection does not call DisplayEntity, which
    ''' would set NewEntity back to False.
    ''' </summary>
    Protected Overrides Sub CloneInventory()
        RemoveHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged
        ClearAll(False)
        data.Clear()
        NewEntity = True
        AddHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' A save needs either a selected row or a new entity; the handler detached here is attached
    ''' again only in PostSave, so the two must run as a pair.
    ''' </summary>
    Protected Overrides Sub SaveInventory()
        If lstAll.SelectedIndex <> -1 Or NewEntity Then
            ListSelectedIndex = lstAll.SelectedIndex
            RemoveHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged
            CancelClose = True
            MyBase.SaveInventory()
        Else
            CancelClose = True
            MessageBox.Show("Please select a rule collection from the" & Environment.NewLine & _
                "rule collections list to edit, or click" & Environment.NewLine & _
                "the 'New' button at the bottom of the form.")
        End If
    End Sub

    ''' <summary>
    ''' After a valid save, the remembered index is selected again and redisplayed; for example, a
    ''' row saved at index 4 is selected again at index 4. An invalid save shows icon 0 from
    ''' ilsFormImages instead.
    ''' </summary>
    Protected Overrides Sub PostSave()
        If _isValid Then
            GetEntityList()
            If ListSelectedIndex <> -1 Then lstAll.SelectedIndex = ListSelectedIndex
            DisplayEntity(Convert.ToString(lstAll.SelectedValue))
            SetMessageText("Record saved", StatusBarPanelNames.Message)
        Else
            SetMessageText("Please correct the highlighted fields.", StatusBarPanelNames.Message, 0)
        End If
        AddHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The handler stays detached while the list reloads after the delete, then the new current
    ''' row, or none, is displayed.
    ''' </summary>
    Protected Overrides Sub DeleteInventory()
        RemoveHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged
        CancelClose = True
        If PreDelete() Then
            data.Delete()
            ClearAll(False)
            GetEntityList()
            DisplayEntity(Convert.ToString(lstAll.SelectedValue))
            SetMessageText("Record deleted", StatusBarPanelNames.Message)
        Else
            SetMessageText("Delete cancelled.", StatusBarPanelNames.Message)
        End If
        AddHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' btnClear passes True to reset the filter as well; CloneInventory and DeleteInventory pass
    ''' False and keep the current filter.
    ''' </summary>
    Protected Overridable Sub ClearAll(ByVal setfilter As Boolean)
        ClearAllErrors()
        txtSearchCriteria.Text = ""
        ClearMessageText(StatusBarPanelNames.All)
        If setfilter Then SetRowFilter("")
        With lstAll
            .BeginUpdate()
            .SelectedIndex = -1
            .SelectedIndex = -1
            .EndUpdate()
        End With

    End Sub

    ''' <summary>
    ''' An empty ID only clears the form. Old bindings are removed before GetEntity replaces the
    ''' data, and lookup bindings are set up before entity bindings.
    ''' </summary>
    Protected Overridable Sub DisplayEntity(ByVal ID As String)
        ClearMessageText(StatusBarPanelNames.All)
        ClearAllErrors()
        NewEntity = False
        RemoveEntityBindings()
        If ID <> "" Then
            GetEntity(ID)
            InitLookupBindings()
            InitEntityBindings()
        End If
    End Sub

    Protected Overridable Sub ChangeListDataSource()
        RemoveHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged
        ClearMessageText(StatusBarPanelNames.All)
        With lstAll
            ' Setting Nothing first drops the old binding, so the new table fully replaces it.
            .DataSource = Nothing
            .DataSource = GetEntityList()
            .DisplayMember = displayMember
            .ValueMember = valueMember
        End With
        AddHandler lstAll.SelectedIndexChanged, AddressOf lstAll_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Doubles each single quote for use inside a quoted filter literal; for example, "it's"
    ''' becomes "it''s". The search restarts at index + 2 to skip the pair just created, so it finds
    ''' no further quote and the loop ends.
    ''' </summary>
    Protected Overridable Function FormatCriteria(ByVal criteria As String) As String
        Dim index As Integer
        index = criteria.IndexOf("'")
        While index <> -1
            criteria = criteria.Insert(index, "'")
            index = criteria.IndexOf("'", index + 2)
        End While
        Return criteria
    End Function

    'Sets the text of the specified panel.
    Protected Overridable Sub SetMessageText(ByVal message As String, ByVal panel As Integer)
        sbSecurity.Panels(panel).Text = message
    End Sub

    'Sets the text of the specified panel and sets the icon
    'based on the specified index of the global form images.
    Protected Overridable Sub SetMessageText(ByVal message As String, ByVal panel As Integer, ByVal iconIndex As Integer)
        SetMessageText(message, panel)
        ' The panel icon is built from a GDI handle taken from the bitmap in the form's image
        ' list.
        sbSecurity.Panels(panel).Icon = Icon.FromHandle(CType(ilsFormImages.Images(iconIndex), Bitmap).GetHicon)
    End Sub

    'Clear the text and Icon for the specified panel or
    'if the panel is set to All, clear all panels.
    Protected Overridable Sub ClearMessageText(ByVal panel As Integer)
        Dim pnl As Windows.Forms.StatusBarPanel

        If panel = StatusBarPanelNames.All Then
            For Each pnl In sbSecurity.Panels
                pnl.Text = ""
                pnl.Icon = Nothing
            Next
        Else
            pnl = sbSecurity.Panels(panel)
            pnl.Text = ""
            pnl.Icon = Nothing
        End If

    End Sub
#End Region


End Class
