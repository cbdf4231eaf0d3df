Imports System.Text
Imports System.Timers

''' <summary>
''' Type-ahead list box. Keys typed within TimeOut seconds of each other build one search prefix,
''' and the change notice waits until typing pauses.
''' </summary>
Public Class TypeAheadListBox
    Inherits ListBox

    ''' <summary>
    ''' Bounds of the printable character range. The search may step a character only within them.
    ''' </summary>
    Private Const LOW_END As String = " "
    Private Const HIGH_END As String = "~"

    Private _buffer As New StringBuilder

    Private _lastKeypress As Date = Nothing
    Private _acceptKeysInBuffer As Boolean = True
    Private _timeOut As Single = 1.25
    Private _interval As Integer = 675

    Private WithEvents _timer As New Timers.Timer(_interval)
    Private _bufferSelectedIndexChange As Boolean
    Private _sortOrder As SortOrder = SortOrder.Ascending

    Property Interval() As Integer
        Get
            Return _interval
        End Get
        Set(ByVal Value As Integer)
            _interval = Value
            _timer.Interval = Value
        End Set
    End Property

    Property SortOrder() As SortOrder
        Get
            Return _sortOrder
        End Get
        Set(ByVal Value As SortOrder)
            ' None maps to Ascending, so the search always has a direction.
            If Value = SortOrder.None Then Value = SortOrder.Ascending
            _sortOrder = Value
        End Set
    End Property

    Property TimeOut() As Single
        Get
            Return _timeOut
        End Get
        Set(ByVal Value As Single)
            _timeOut = Value
        End Set
    End Property

    Sub New()
        InitializeComponent()
        ' Fires once per pause rather than repeating.
        _timer.AutoReset = False
        ' Elapsed is raised on the list's own thread, as the change it stands for.
        _timer.SynchronizingObject = Me
    End Sub

    Private Sub TypeAheadListBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
     Handles MyBase.KeyPress

        Dim AscValue As Integer
        Dim CurrentKey As Char = Char.ToLower(e.KeyChar)
        AscValue = Asc(CurrentKey)

        ' Compared as strings after lowering the case, so only characters from space to tilde,
        ' plus Enter and Escape, reach the buffer.
        If (HIGH_END >= CurrentKey AndAlso CurrentKey >= LOW_END) Or AscValue = 32 Or AscValue = 13 Or AscValue = 27 Then
            'allow standard button characters to be intercepted, esc and enter keys, and space bar
        Else
            'ignore any other key
            Exit Sub
        End If

        Select Case AscValue
            Case 13
                'The enter key value - this is the interesting bit.
                'Just stop the timer, because we want this value anyway.
                _timer.Stop()
                If SelectedIndex > -1 Then
                    ' Enter with a selection raises the notice at once, then tabs on.
                    OnSelectedIndexChanged(e)
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                Else
                    ' Cleared so the index change caused by the Up key is raised directly, not
                    ' deferred.
                    _bufferSelectedIndexChange = False
                    System.Windows.Forms.SendKeys.Send("{UP}")
                End If
                _buffer.Length = 0
                _acceptKeysInBuffer = True
            Case 27
                ' esc
                _buffer.Length = 0
                _acceptKeysInBuffer = True
                _bufferSelectedIndexChange = False
                _timer.Stop()
                If Items.Count > 0 Then SelectedIndex = 0
            Case Else
                'Gosh, more sophisticated logic!
                If _lastKeypress = Nothing OrElse _
                   (_lastKeypress.AddSeconds(TimeOut) < Date.Now) Then
                    _acceptKeysInBuffer = True
                    _buffer.Length = 0
                    _buffer.Append(e.KeyChar.ToString)

                ElseIf _acceptKeysInBuffer Then
                    _buffer.Append(e.KeyChar.ToString)
                End If
                ' Suppresses the list box's own single-character search.
                e.Handled = True
                _lastKeypress = Date.Now

                If _acceptKeysInBuffer Then
                    ' Set before SelectedIndex changes, so the change notice starts the timer
                    ' instead of being raised.
                    _bufferSelectedIndexChange = True
                    Dim index As Integer = GetIndexToSelect(CurrentKey)
                    TopIndex = index
                    SelectedIndex = index
                End If

                'What's going on in here?  We're using a string builder to track the text
                'that the user types.  There are three 'states' that we will be in:
                '
                'State Zero: when the callback has just expired or we've not yet started.
                'This state is used as a marker more than anything else.
                '
                'State one:  The state we will be in when the first key is pressed, or when
                'the timer expires.  If this were the only state, the callback would always
                'show the first letter that was pressed.  This is at the heart
                'of the Type-Ahead code.  All keypresses are tracked until the timer expires,
                'and when that happens, all keypresses are ignored until the timer restarts, when
                'the user presses a key.  BOOM!
                '
                'State two: when the user has pressed a key.  After state two, it reverts to
                'state one and the buffer gets cleared.

        End Select
    End Sub

    Private Function GetIndexToSelect(ByVal c As Char) As Integer
        If SortOrder = SortOrder.Ascending Then
            Return SearchHigherForClosestIndex(c)
        Else
            Return SearchLowerForClosestIndex(c)
        End If
    End Function

    Private Function SearchHigherForClosestIndex(ByVal c As Char) As Integer

        'Bring me the first instance of a letter later in the alphabet
        'This search is inclusive of the '~' because search is only on a-z 0-9 and a-Z for matching
        While FindString(_buffer.ToString) = -1 And c <= HIGH_END
            ' With no item matching, the last character is bumped upward, e.g. "cx", then "cy",
            ' then "cz". Further keys are ignored until the prefix restarts.
            _acceptKeysInBuffer = False
            _buffer.Remove(_buffer.Length - 1, 1)
            c = Chr(Asc(c) + 1)
            _buffer.Append(c)
        End While

        Dim index As Integer

        If c <= HIGH_END Then
            index = FindString(_buffer.ToString)
            If Not _acceptKeysInBuffer Then
                ' After bumping, step back one item so the item before the higher match is
                ' selected.
                If index > 0 Then index -= 1
            End If

        Else   'the user keyed past the end of the list, so give them the last item
            _buffer.Remove(_buffer.Length - 1, 1)
            index = FindString(_buffer.ToString)

            '  Find any duplicates automatically

            If index < Items.Count - 1 Then
                Dim iCurrent As Integer = index
                While index < Items.Count - 1 AndAlso FindString(_buffer.ToString, index) > iCurrent
                    index += 1
                End While
            Else
                index = Items.Count - 1
            End If
        End If

        Return index
    End Function

    Private Function SearchLowerForClosestIndex(ByVal c As Char) As Integer
        Dim index As Integer

        c = Char.ToUpper(c)

        ' Mirror of the ascending search, stepping characters downward toward space.
        While FindString(_buffer.ToString) = -1 And c >= LOW_END
            _acceptKeysInBuffer = False
            _buffer.Remove(_buffer.Length - 1, 1)
            c = Chr(Asc(c) - 1)
            _buffer.Append(c)
        End While

        If c >= LOW_END Then
            index = FindString(_buffer.ToString)
            If Not _acceptKeysInBuffer Then
                If index > 0 Then index -= 1
            End If
        Else  'give them the first item
            _buffer.Remove(_buffer.Length - 1, 1)
            index = FindString(_buffer.ToString)

            If index < Items.Count - 1 Then
                Dim iCurrent As Integer = index
                While index < Items.Count - 1 AndAlso FindString(_buffer.ToString, index) > iCurrent
                    index += 1
                End While
            Else
                index = Items.Count - 1
            End If
        End If

        Return index
    End Function

    Private Sub me_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' The next key after losing focus always starts a new prefix.
        _lastKeypress = Nothing
        _acceptKeysInBuffer = True
        _timer.Stop()
        _bufferSelectedIndexChange = False
    End Sub

    Private Sub _timer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles _timer.Elapsed
        ' The flag is already cleared here, so this raises the base notice.
        OnSelectedIndexChanged(New EventArgs)
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        ' The first change after typing only starts the timer. Any other change is raised
        ' directly.
        If _bufferSelectedIndexChange Then
            _bufferSelectedIndexChange = False
            _timer.Start()
        Else
            MyBase.OnSelectedIndexChanged(e)
        End If
    End Sub
End Class
