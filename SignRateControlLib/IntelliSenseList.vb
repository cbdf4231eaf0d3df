' A drop-down suggestion form that shows rows of a DataTable in the list box lstItems and lets a
' host pick one. The host binds data with SetIntelliSenseDataSource, narrows it with SetLevel as
' the user types, and moves the selection with FindMatch and SelectNext before reading it back
' through GetItemText. Hovering over an item opens a borderless top-most form beside the list
' showing that row's "Description" column, and later mouse moves rebuild it for the row under the
' pointer. Mouse presses, clicks and moves raise GiveBackFocus, and a double-click raises
' GiveBackFocusDoubleClick, so the host can take focus back and react.
Partial Public Class IntelliSenseList
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        tip = New ToolTip()
        ' Runs after InitializeComponent so the designer's child controls already exist when the
        ' MouseDown handlers are attached.
        SetEvent(Me)

    End Sub

    Private WithEvents DataSourceView As DataView
    Private tip As ToolTip
    Private ttMember As String
    Public Event GiveBackFocus()
    Public Event GiveBackFocusDoubleClick()


    Dim tipForm As Form
    ''' <summary>
    ''' Row whose description form is open; Nothing means no description is showing, which MouseMove
    ''' checks before rebuilding one.
    ''' </summary>
    Dim tipDataRowView As DataRowView = Nothing
    Const SCROLLBARWIDTH As Integer = 22
    Const MIN_LSTITEMS_HEIGHT As Integer = 169
    Const MIN_PANEL1_WIDTH As Integer = 152
    Const MAX_TIP_WIDTH As Integer = 128
    Const LEFT_BUFFER As Integer = 2
    Const TOP_BUFFER As Integer = 4
    ''' <summary>
    ''' Records whether the form has already been widened for the scroll bar, so the width changes
    ''' only once each time the list height crosses MIN_LSTITEMS_HEIGHT.
    ''' </summary>
    Dim IsScrolling As Boolean = False

    ''' <summary>
    ''' Assign event handler to every control on the form 
    ''' </summary>
    Private Sub SetEvent(ByVal Ctrl As Control)
        Dim c As Control
        ' Recurses into nested containers first, so every descendant gets the handler and a press
        ' anywhere on the form raises GiveBackFocus.
        For Each c In Ctrl.Controls
            If c.Controls.Count > 0 Then
                SetEvent(c)
            End If

            ' Skip list control
            If c.Name = "lstItems" Then
                Continue For

            End If

            ' Assign the event handler to the current control
            AddHandler c.MouseDown, New  _
                System.Windows.Forms.MouseEventHandler(AddressOf All_MouseDown)

        Next
    End Sub

    Public Sub SetIntelliSenseDataSource(ByVal dataSource As DataTable, ByVal DisplayMember As String, _
            ByVal ToolTipMember As String)

        ' The table is wrapped in a DataView so SetLevel can filter it through RowFilter without
        ' changing the table; the list then shows only the filtered rows.
        DataSourceView = New DataView(dataSource)
        lstItems.DataSource = DataSourceView
        lstItems.DisplayMember = DisplayMember
        ' The display column is also the value column, so GetItemText and the selected value both
        ' give the shown text.
        lstItems.ValueMember = DisplayMember
        ttMember = ToolTipMember

    End Sub

    Public Function FindMatch(ByVal searchString As String) As Boolean

        Dim intMatch As Integer = lstItems.FindString(searchString)

        ' Setting SelectedIndex to -1 clears the selection when no item starts with the search
        ' text; the function returns True either way.
        If intMatch = -1 Then
            lstItems.SelectedIndex = intMatch
        Else
            lstItems.SetSelected(intMatch, True)

        End If

        Return True

    End Function

    Public Function GetItemText() As String
        If lstItems.SelectedIndex = -1 Then
            Return ""
        Else

            Return (lstItems.GetItemText(lstItems.SelectedItem))
        End If

    End Function

    Public Overridable Sub SetLevel(ByVal text As String)

        ' Needs SetIntelliSenseDataSource first and a table with Level and Code columns. For
        ' example "AB" or "ABCD.1" give Level 1, "ABC." gives Level 2 and Code like 'ABC%', and
        ' "ABC.D" gives Level 3 and Code like 'ABC.D%'. Longer text with a dot at position 3
        ' matches no branch and keeps the current filter.
        If text.Length <= 3 Or (text.Length > 3 And text.IndexOf("."c) <> 3) Then
            DataSourceView.RowFilter = "Level = 1"
        ElseIf (text.Length = 4) Then
            ' Single quotes are doubled because the code is placed inside a quoted RowFilter
            ' string literal.
            DataSourceView.RowFilter = "Level = 2 and Code like '" & text.Substring(0, 3).Replace("'", "''") & "%'"
        ElseIf (text.Length = 5) Then
            DataSourceView.RowFilter = "Level = 3 and Code like '" & text.Substring(0, 5).Replace("'", "''") & "%'"
        End If

    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim t As DataRowView  'Variable t is assigned the currently selected item of the listbox
        t = lstItems.SelectedItem
        tip.RemoveAll()
        If Not ttMember Is Nothing And lstItems.SelectedIndex <> -1 Then
            ' The tooltip text is read from the column named when the data source was set.
            Me.tip.SetToolTip(Me.lstItems, t(ttMember))
            Me.tip.ShowAlways = True
            Me.tip.Active = True

        End If


    End Sub

    Private Sub lstItems_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        If lstItems.Height > MIN_LSTITEMS_HEIGHT And IsScrolling = False Then
            Me.Width = Me.Width + SCROLLBARWIDTH
            IsScrolling = True
        ElseIf lstItems.Height <= MIN_LSTITEMS_HEIGHT And IsScrolling = True Then
            Me.Width = Me.Width - SCROLLBARWIDTH
            IsScrolling = False
        End If
    End Sub


    Private Sub DataSourceView_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles DataSourceView.ListChanged

        RemoveHandler lstItems.Invalidated, AddressOf lstItems_Invalidated
        ' Removing before adding keeps exactly one subscription, however many times the list
        ' changes.
        AddHandler lstItems.Invalidated, AddressOf lstItems_Invalidated

    End Sub

    Private Sub lstItems_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.MouseLeave

        If tipForm IsNot Nothing Then
            Me.tipForm.Dispose()
        End If

        ' Clearing the row means moving back into the list shows nothing until a hover creates a
        ' new description form.
        Me.tipDataRowView = Nothing

    End Sub

    Private Sub lstItems_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstItems.MouseMove

        Dim listItemIndex As Integer

        Try

            ' Retrieve the (zero-based) index of the listbox item (if any) at the point under the mouse cursor 
            listItemIndex = Me.lstItems.IndexFromPoint(e.X, e.Y)

            ' Rebuilds only while a description is already showing and the pointer has reached a
            ' different row, so a plain move does not open one.
            If Me.tipDataRowView IsNot Nothing AndAlso listItemIndex <> -1 AndAlso Not (Me.tipDataRowView Is CType(Me.lstItems.Items.Item(listItemIndex), DataRowView)) Then
                Call Me.CreateToolTip(listItemIndex)
            End If

            RaiseEvent GiveBackFocus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub lstItems_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.MouseHover

        Dim listItemIndex As Integer

        Try

            ' Retrieve the (zero-based) index of the listbox item (if any) at the point under the mouse cursor 
            listItemIndex = Me.lstItems.IndexFromPoint(Me.lstItems.PointToClient(Cursor.Position).X, Me.lstItems.PointToClient(Cursor.Position).Y)
            If listItemIndex <> -1 Then
                Call Me.CreateToolTip(listItemIndex)
            End If

            RaiseEvent GiveBackFocus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub CreateToolTip(ByVal listItemIndex As Integer)
        Dim textSize As Integer
        Dim itemHeight As Integer
        Dim tipLabel As Label


        Try

            ' Items are DataRowViews because the list is bound to a DataView, and the row needs a
            ' "Description" column.
            Me.tipDataRowView = CType(Me.lstItems.Items.Item(listItemIndex), DataRowView)

            Dim lstItemsgraph As Graphics = Me.lstItems.CreateGraphics

            textSize = CInt(lstItemsgraph.MeasureString(Me.tipDataRowView.Item("Description").ToString, Me.lstItems.Font).Width)

            itemHeight = Me.lstItems.ItemHeight
            If Me.tipForm IsNot Nothing Then
                ' The previous description form is disposed first, so at most one is open at a
                ' time.
                Me.tipForm.Dispose()
            End If

            Me.tipForm = New Form
            Me.tipForm.SuspendLayout()
            Me.tipForm.FormBorderStyle = FormBorderStyle.None
            Me.tipForm.TopMost = True
            Me.tipForm.BackColor = SystemColors.Info ' The tooltip form's backcolor is set to default system tooltip color. (info)
            Me.tipForm.ShowInTaskbar = False
            Me.tipForm.StartPosition = FormStartPosition.Manual ' Set it to manual so we can relocate the tooltip form (x,y)
            Me.tipForm.Width = CInt(IIf(textSize > MAX_TIP_WIDTH, MAX_TIP_WIDTH, textSize))
            ' Long text wraps inside a fixed width, so extra height is added. For example, a width
            ' of 300 with an item height of 13 gives (300 / 128 + 3) * 13 = 69.4, which CInt
            ' rounds to 69; shorter text gets one item height.
            Me.tipForm.Height = CInt(IIf(textSize > MAX_TIP_WIDTH, ((textSize / MAX_TIP_WIDTH) + 3) * itemHeight, itemHeight))
            Me.tipForm.Location = Me.Location
            ' The vertical offset comes from the item's place among the visible items,
            ' (listItemIndex - TopIndex) * ItemHeight, plus TOP_BUFFER.
            Me.tipForm.Top = Me.tipForm.Top + (((listItemIndex - Me.lstItems.TopIndex) * itemHeight) + TOP_BUFFER)
            ' Places the description just to the right of this form, LEFT_BUFFER pixels past its
            ' right edge.
            Me.tipForm.Left = Me.tipForm.Left + (Me.Width + LEFT_BUFFER)
            tipLabel = New Label()
            tipLabel.Text = Me.tipDataRowView.Item("Description").ToString
            tipLabel.Dock = DockStyle.Fill
            tipLabel.BorderStyle = BorderStyle.FixedSingle
            Me.tipForm.Controls.Add(tipLabel)
            Me.tipForm.ResumeLayout()
            Me.tipForm.Show()

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

    Private Sub lstItems_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)

    End Sub

    Private Sub IntelliSenseList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'create an instance of the graphics class and
        'draw a line from coordinate (0,0) to the lower
        'right hand corner of the client area using a 
        'red pen of width 3.
        Dim formGraphics As Graphics = CreateGraphics()
        formGraphics.DrawLine(New Pen(Color.Red, 3), 0, 0, Width, Height)

    End Sub

    Public Sub SelectNext(ByVal forward As Boolean)

        If lstItems Is Nothing Then
            Exit Sub
        End If
        If lstItems.Items.Count = 0 Then
            Exit Sub
        End If

        Dim currentIndex As Integer = lstItems.SelectedIndex

        ' With nothing selected, forward picks the first item and backward picks the last.
        If currentIndex = -1 Then
            If forward Then
                lstItems.SetSelected(0, True)
            Else
                lstItems.SetSelected(lstItems.Items.Count - 1, True)
            End If
            Exit Sub
        End If

        If forward Then
            ' Selection wraps around. For example, with 5 items, forward from index 4 goes to 0
            ' and backward from index 0 goes to 4.
            If lstItems.SelectedIndex = (lstItems.Items.Count - 1) Then
                lstItems.SetSelected(0, True)
            Else
                lstItems.SetSelected(lstItems.SelectedIndex + 1, True)
            End If
        Else
            If lstItems.SelectedIndex = 0 Then
                lstItems.SetSelected(lstItems.Items.Count - 1, True)
            Else
                lstItems.SetSelected(lstItems.SelectedIndex - 1, True)
            End If
        End If

    End Sub

    Private Sub All_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent GiveBackFocus()
    End Sub

    Private Sub lstItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.Click

        RaiseEvent GiveBackFocus()

    End Sub

    Private Sub lstItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.DoubleClick

        RaiseEvent GiveBackFocusDoubleClick()

    End Sub

    Private Sub IntelliSenseList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' The description is a separate top-level form, so it is disposed here to keep it from
        ' staying on screen after this form closes.
        If Not Me.tipForm Is Nothing Then
            Me.tipForm.Dispose()
        End If

    End Sub

End Class
