' Lets the user enter a code from two code tables, with a suggestion list that pops up as they
' type. Typing opens the list through the TextChanged handler, and further typing refilters it.
' Arrow keys move the list's selection, while Enter, Space, Tab, a period or a double-click copy
' the selected code into the box. toggleIntelliSense is where the list is opened and closed,
' keeping intelliSense, isOpen and the parent Resize handler in step. Entering the control
' remembers the text if it is a known code, and leaving puts that back in place of any unknown
' text.
Imports System.ComponentModel

Public Class IntelliSenseTextBox
    Inherits System.Windows.Forms.UserControl

    Sub New()
        InitializeComponent()
        ' Both code tables: the download stores the state codes and the local ones in the same
        ' columns, and a local code is as valid an entry as a state one. Level and Code are what
        ' IntelliSenseList.SetLevel filters on; a level ends where SetLevel's typed lengths do.
        Dim codes As String = "select BARSCode, Description, BARSCode as Code, case when len(BARSCode) <= 3 then 1 " _
                              & "when len(BARSCode) <= 5 then 2 else 3 end as Level from "
        ' Filled only here, once per control; every list opened later binds to this same table.
        intelliData = New DataTable
        ' UNION drops rows that are identical in both tables, but a code found in both with
        ' different descriptions appears twice.
        Dim da As New SqlServerCe.SqlCeDataAdapter(New SqlServerCe.SqlCeCommand(codes & "StateBARSCodes union " _
            & codes & "LocalBARSCodes order by BARSCode", SignRateClassLib.SignRateData.SignRateSQLConnection))
        da.Fill(intelliData)
    End Sub


    Dim intelliData As DataTable
    ''' <summary>
    ''' Set and cleared together with intelliSense, so a second open or a second close is ignored.
    ''' </summary>
    Dim isOpen As Boolean = False

    ''' <summary>
    ''' WithEvents so the list's focus events reach the handlers below; a new list is made on each
    ''' open and dropped on close.
    ''' </summary>
    Private WithEvents intelliSense As IntelliSenseList

    <Browsable(True), _
        Category("Properties"), _
        Description("The tool tip text that will display on mouse hover.")> _
    Public Property ToolTipText() As String
        Get
            If Not tip Is Nothing Then
                Return tip.GetToolTip(Me.txtResult)
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing drops the tooltip entirely, off the box too; the getter then returns an empty
            ' string.
            If Value Is Nothing Then
                If tip IsNot Nothing Then tip.Dispose()
                tip = Nothing
            Else
                If tip Is Nothing Then tip = New ToolTip
                ' Cleared first so the box carries only the newest text.
                tip.RemoveAll()
                tip.SetToolTip(Me.txtResult, Value)
            End If

        End Set
    End Property
    Private tip As ToolTip

    <Browsable(True), _
        Category("Properties"), _
        Description("Text of the textbox.")> _
    Public Property TextBoxText() As String
        Get
            Return Me.txtResult.Text
        End Get
        Set(ByVal Value As String)
            'need to remove the event listener while setting the value
            RemoveHandler txtResult.TextChanged, AddressOf txtResult_TextChanged
            Me.txtResult.Text = Value
            AddHandler txtResult.TextChanged, AddressOf txtResult_TextChanged
        End Set
    End Property

    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
        ' Static, so it keeps its value between calls on this instance. Key-down and key-up both
        ' arrive here with the same key, and the flag flips on each arrow message, so of each pair
        ' only the first moves the selection; both are swallowed.
        Static handleArrowKeys As Boolean = True
        Dim handled As Boolean = False
        ' Only key messages carry a key; a character message with the same number is typing.
        Select Case If(m.Msg = &H102, Keys.None, CType(m.WParam.ToInt32, Keys))

            ' Because of the mapping above, a typed '&' (value 38, the same as Keys.Up) or '('
            ' (40, the same as Keys.Down) cannot reach these cases.
            Case Keys.Escape
                ' Closing on both the key-down and the key-up is harmless, since a close with
                ' nothing open does nothing.
                toggleIntelliSense(False)
                m = Nothing
                handled = True

            Case Keys.Up
                If handleArrowKeys Then
                    ' Opening first makes sure intelliSense exists before SelectNext is called; a
                    ' list that is already open is left as it is.
                    toggleIntelliSense(True)
                    intelliSense.SelectNext(False)
                    m = Nothing
                    handled = True
                    handleArrowKeys = False
                Else
                    ' Second message of the pair: swallowed without moving, and the flag is reset
                    ' for the next press.
                    m = Nothing
                    handled = True
                    handleArrowKeys = True
                End If


            ' Same two-message scheme as Up, sharing the one flag.
            Case Keys.Down
                If handleArrowKeys Then
                    toggleIntelliSense(True)
                    intelliSense.SelectNext(True)
                    m = Nothing
                    handled = True
                    handleArrowKeys = False
                Else
                    m = Nothing
                    handled = True
                    handleArrowKeys = True
                End If

            Case Keys.Enter
                ' The text is copied before the close. Assigning it fires TextChanged, which only
                ' refilters a list that is still open; copying after the close would reopen the
                ' list. With no list or an empty selection, the box is left unchanged.
                If Not intelliSense Is Nothing Then
                    If intelliSense.GetItemText <> "" Then
                        txtResult.Text = intelliSense.GetItemText
                    End If
                End If
                toggleIntelliSense(False)
                m = Nothing
                handled = True
            ' Space accepts the selection the same way as Enter.
            Case Keys.Space
                If Not intelliSense Is Nothing Then
                    If intelliSense.GetItemText <> "" Then
                        txtResult.Text = intelliSense.GetItemText
                    End If
                End If
                toggleIntelliSense(False)
                m = Nothing
                handled = True
        End Select

        ' Anything not swallowed, every character message included, goes on to the default
        ' handling.
        If Not handled Then
            handled = MyBase.ProcessKeyPreview(m)
        End If
        Return handled

    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' A period from either the keypad or the main keyboard accepts the selected code and
        ' appends a period. For example, selected 123 puts 123. in the box, and the resulting
        ' TextChanged refilters the list. With no list or no selection, the period is handled
        ' normally.
        If keyData = Keys.Decimal Then
            If Not intelliSense Is Nothing Then
                If intelliSense.GetItemText <> "" Then
                    txtResult.Text = intelliSense.GetItemText & "."
                    keyData = Keys.None
                    Return True

                End If
            End If
        ElseIf keyData = Keys.OemPeriod Then
            If Not intelliSense Is Nothing Then
                If intelliSense.GetItemText <> "" Then
                    txtResult.Text = intelliSense.GetItemText & "."
                    keyData = Keys.None
                    Return True
                End If
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        ' Copies the selection before the base moves focus, so the Leave check below tests the
        ' chosen code rather than the partial text.
        If Not intelliSense Is Nothing Then
            If (intelliSense.GetItemText <> "") Then
                txtResult.Text = intelliSense.GetItemText
            End If
        End If
        Return MyBase.ProcessTabKey(forward)
    End Function

    Private Sub IntelliSenseTextBox_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Places the list at the box's screen position, pushed down by the box's height so it sits
        ' just under the text.
        If Not intelliSense Is Nothing Then
            intelliSense.Location = txtResult.PointToScreen(txtResult.Location)
            intelliSense.Top += txtResult.Height
        End If
    End Sub

    Private Sub IntelliSenseTextBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Repeated on every repaint of the control, so the list's position is refreshed whenever
        ' it redraws.
        If Not intelliSense Is Nothing Then
            intelliSense.Location = txtResult.PointToScreen(txtResult.Location)
            intelliSense.Top += txtResult.Height
        End If

    End Sub

    Private Sub MyParent_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Attached only while a list is open, so resizing the owning form closes the list.
        toggleIntelliSense(False)
    End Sub
    Private Sub toggleIntelliSense(ByVal Open As Boolean)
        ' Opening an open list or closing a closed one does nothing except refocus the box.
        If Open And Not isOpen Then
            intelliSense = New IntelliSenseList
            intelliSense.Location = txtResult.PointToScreen(txtResult.Location)
            intelliSense.Top += txtResult.Height
            intelliSense.SetIntelliSenseDataSource(intelliData, "BARSCode", "Description")
            ' Requires the control to be on a form: ParentForm owns the list and supplies the
            ' Resize event.
            intelliSense.Owner = ParentForm
            AddHandler ParentForm.Resize, AddressOf MyParent_Resize
            intelliSense.Show()
            ' Takes the current text in the same order as the TextChanged handler, so a list
            ' opened by an arrow key starts where typing would have left it.
            intelliSense.SetLevel(txtResult.Text)
            intelliSense.FindMatch(txtResult.Text)
            isOpen = True

        ElseIf Not Open And isOpen Then
            intelliSense.Close()
            intelliSense = Nothing
            RemoveHandler ParentForm.Resize, AddressOf MyParent_Resize
            isOpen = False
        End If
        ' Runs on every call, open or close, so typing goes back to the box even after Show.
        txtResult.Focus()
    End Sub

    Private Sub intelliSense_GiveBackFocus() Handles intelliSense.GiveBackFocus
        txtResult.Focus()
    End Sub

    Private Sub intelliSense_GiveBackFocusDoubleClick() Handles intelliSense.GiveBackFocusDoubleClick
        ' Same copy as Enter, but the list stays open and is refiltered by the resulting
        ' TextChanged; the caret is then put after the text.
        If Not intelliSense Is Nothing Then
            If (intelliSense.GetItemText <> "") Then
                txtResult.Text = intelliSense.GetItemText
            End If
        End If
        txtResult.Focus()
        txtResult.SelectionStart = txtResult.Text.Length
        txtResult.SelectionLength = 0
    End Sub

    Private Sub txtResult_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResult.TextChanged
        If (intelliSense Is Nothing) Then
            ' Opening applies SetLevel and FindMatch to the text itself.
            toggleIntelliSense(True)
        Else
            intelliSense.SetLevel(txtResult.Text)
            intelliSense.FindMatch(txtResult.Text)
        End If
        ' Assigning Text from code leaves the caret at the start, so it is moved to the end after
        ' any change, typed or copied from the list.
        txtResult.SelectionStart = txtResult.Text.Length
        txtResult.SelectionLength = 0


    End Sub

    Dim _orgCode As String
    Private Sub IntelliSenseTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Remembers the text on entry only if it exactly matches a code in the table; otherwise
        ' the remembered code is empty, so the Leave check clears unknown text instead of
        ' restoring it.
        Dim myDV As New DataView(intelliData)
        ' Find needs the view sorted on the column it searches; it returns the row index, or -1
        ' when there is no match.
        myDV.Sort = "BARSCode"
        Dim foundAt As Integer

        foundAt = myDV.Find(txtResult.Text)
        If foundAt <> -1 Then
            _orgCode = txtResult.Text
        Else
            _orgCode = ""
        End If
        myDV = Nothing

    End Sub

    Private Sub IntelliSenseTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If isOpen Then
            intelliSense.Close()
            intelliSense = Nothing
            ' The form check lets the close run even when the control has no parent form.
            If ParentForm IsNot Nothing Then
                RemoveHandler ParentForm.Resize, AddressOf MyParent_Resize
            End If
            isOpen = False
        End If
        ' Empty text is kept as it is. For example, entering on 123, typing 12x and leaving puts
        ' 123 back.
        If txtResult.Text.Length > 0 Then
            Dim myDV As New DataView(intelliData)
            myDV.Sort = "BARSCode"
            Dim foundAt As Integer
            foundAt = myDV.Find(txtResult.Text)
            If foundAt = -1 And txtResult.Text.Length > 0 Then
                ' Reverting is no typing, so the suggestion list stays closed.
                RemoveHandler txtResult.TextChanged, AddressOf txtResult_TextChanged
                txtResult.Text = _orgCode
                AddHandler txtResult.TextChanged, AddressOf txtResult_TextChanged
            End If
            myDV = Nothing
        End If

    End Sub

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            ' Reads and sets the colour of the inner box, not the control's own background.
            Return Me.txtResult.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.txtResult.BackColor = Value
        End Set
    End Property

    Private Sub txtResult_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResult.Move
        If Not intelliSense Is Nothing Then
            ' Keeps the list under the box when the box moves within this control.
            intelliSense.Location = txtResult.PointToScreen(txtResult.Location)
            intelliSense.Top += txtResult.Height
        End If
    End Sub

End Class
