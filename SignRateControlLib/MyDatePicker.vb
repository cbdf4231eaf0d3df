''' <summary>
''' Wraps a text box and a button around a pop-up calendar form, so a date can be typed or picked,
''' and holds the result as a short date string. The button toggles the calendar. It opens just
''' below the text box in screen coordinates and is owned by the parent form. While it is shown, the
''' parent's Resize and Move events are hooked. Picking a date hides the calendar and sets Value.
''' Value raises ValueChanged, which is handled here to copy the string back into the text box.
''' </summary>
Public Class MyDatePicker

    ''' <summary>
    ''' Tracks whether the calendar is shown, so the button knows whether to show or hide it.
    ''' </summary>
    Private IsOpen As Boolean = False

    Private _date As String

    Public Event ValueChanged()

    Private tp As New System.Windows.Forms.ToolTip

    Private WithEvents calendar As frmMyDatePickerCalendar

    Public Sub New()
        InitializeComponent()
        ' Handling its own event keeps the text box in step with every Value assignment, including
        ' those made from outside the control.
        AddHandler ValueChanged, AddressOf me_ValueChanged
    End Sub

    Public Property Value() As String
        Get
            Return _date
        End Get
        Set(ByVal Value As String)
            _date = Value
            ' Raised on every set, even when the new string equals the old one.
            RaiseEvent ValueChanged()
        End Set
    End Property

    Private Sub btnDate_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles btnDate.Click
        If Not IsOpen Then
            ShowCalendar()
        Else
            HideCalendar()
        End If
    End Sub
    Private Sub ShowCalendar()
        If calendar Is Nothing Then
            calendar = New frmMyDatePickerCalendar
        End If

        ' The calendar is placed in screen coordinates, then moved down by the text box height so
        ' it opens beneath the box.
        calendar.Location = Me.txtDate.PointToScreen(Me.txtDate.Location)
        calendar.Top += Me.txtDate.Height
        calendar.Owner = Me.ParentForm
        ' These two handlers stay attached only while the calendar is open; HideCalendar removes
        ' the same pair.
        AddHandler Me.ParentForm.Resize, AddressOf MyParent_Resize
        AddHandler Me.ParentForm.Move, AddressOf MyDatePicker_Move
        calendar.Show()
        IsOpen = True
        ' Only text that parses as a date seeds the calendar; otherwise the calendar keeps
        ' whatever selection it last had.
        If IsDate(Me.txtDate.Text) Then
            calendar.mcDate.SetDate(CType(Me.txtDate.Text, Date))
        End If
        ' Focus returns to the text box so the user can keep typing while the calendar floats over
        ' the form.
        Me.txtDate.Focus()

    End Sub
    Private Sub HideCalendar()
        If Not calendar Is Nothing Then
            calendar.Hide()
            RemoveHandler Me.ParentForm.Resize, AddressOf MyParent_Resize
            RemoveHandler Me.ParentForm.Move, AddressOf MyDatePicker_Move
        End If
        IsOpen = False
    End Sub

    Private Sub me_ValueChanged()
        txtDate.Text = Value
    End Sub


    Private Sub MyDatePicker_Leave( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles Me.Leave
        HideCalendar()
    End Sub


    Private Sub mcDate_DateSelected( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DateRangeEventArgs _
        ) Handles calendar.DateSelected
        HideCalendar()
        ' The calendar is hidden first. Setting Value then raises ValueChanged, which writes the
        ' chosen date into the text box.
        Value = e.Start.ToShortDateString()
    End Sub

    Private Sub txtDate_Leave( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles txtDate.Leave
        tp.RemoveAll()

        ' Empty text is accepted and clears Value. Only non-empty text that does not parse is
        ' flagged, and in that case Value keeps its previous string.
        If Not IsDate(txtDate.Text) And txtDate.Text <> "" Then
            tp.SetToolTip(txtDate, txtDate.Text & " is an invalid date")
            txtDate.BackColor = Color.Yellow
            txtDate.SelectAll()
        Else
            If txtDate.Text = "" Then
                Value = ""
            Else
                ' Converting to Date and back rewrites typed input in the current culture's short
                ' date format.
                Value = CType(txtDate.Text, Date).ToShortDateString()
            End If
            ' An empty colour returns the box to its default background after a yellow flag.
            txtDate.BackColor = Nothing
        End If
    End Sub

    Private Sub MyDatePicker_BackColorChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles Me.BackColorChanged
        ' The colour given to the picker marks its date box (yellow for an invalid date, any other
        ' colour clears the mark); the picker keeps its own background.
        If _resetting Then Exit Sub
        Me.txtDate.BackColor = IIf(Me.BackColor = Color.Yellow, Color.Yellow, SystemColors.Window)
        ' The flag stops the reset of the picker's own colour from re-entering this handler and
        ' overwriting the box colour just set.
        _resetting = True
        Me.BackColor = SystemColors.Control
        _resetting = False
    End Sub

    Private _resetting As Boolean = False

    Private Sub calendar_Deactivate( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles calendar.Deactivate
        txtDate.Focus()
    End Sub

    Private Sub MyDatePicker_Move( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles Me.Move
        ' Realigns an open calendar with the text box, using the same offset as ShowCalendar; this
        ' handler is also attached to the parent form's Move while the calendar is shown.
        If Not calendar Is Nothing Then
            calendar.Location = Me.txtDate.PointToScreen(Me.txtDate.Location)
            calendar.Top += Me.txtDate.Height
        End If
    End Sub

    Private Sub MyDatePicker_Paint( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs _
        ) Handles Me.Paint
        ' Each repaint repeats the same alignment, so the calendar follows the text box.
        If Not calendar Is Nothing Then
            calendar.Location = Me.txtDate.PointToScreen(Me.txtDate.Location)
            calendar.Top += Me.txtDate.Height
        End If
    End Sub

    ''' <summary>
    ''' A resize of the parent closes the calendar instead of realigning it.
    ''' </summary>
    Private Sub MyParent_Resize( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        )
        HideCalendar()
    End Sub
End Class
