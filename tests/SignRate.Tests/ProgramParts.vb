Imports System.Reflection
Imports SignRateClassLib

''' <summary>
''' What the program tests reach that the program keeps private (the main window's handler of a
''' tree node's FeatureLoad, the class library's user settings), and the user's hand on the forms:
''' typing, clicks, and the answers to modal dialogs.
''' </summary>
Public Module ProgramParts

    ''' <summary>Opens the feature as a double click on its tree node does.</summary>
    Public Sub LoadFeature(ByVal window As frmMain, ByVal featureKey As String)
        GetType(frmMain).GetMethod("FeatureSelector_FeatureLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window, {featureKey})
    End Sub

    Public Function UserSettings() As Object
        Return GetType(SignRateData).Assembly.GetType("SignRateClassLib.My.MySettings").GetProperty("Default").GetValue(Nothing)
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types into a bound box and leaves it, so its binding writes the value.</summary>
    Public Sub Enter(ByVal form As Control, ByVal box As String, ByVal text As String)
        Dim field As TextBox = Find(Of TextBox)(form, box)
        field.Text = text
        field.DataBindings(0).WriteValue()
    End Sub

    ''' <summary>A click on the button, whether or not its form is the active window.</summary>
    Public Sub Click(ByVal form As Control, ByVal button As String)
        Click(Find(Of Button)(form, button))
    End Sub

    Public Sub Click(ByVal button As Button)
        Raise(button, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Raises the control's event through its protected On... method, as the control itself does.</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>A mouse press in the middle of the grid's cell, as the user's click starts it.</summary>
    Public Sub PressCell(ByVal grid As DataGrid, ByVal row As Integer, ByVal column As Integer)
        grid.CurrentCell = New DataGridCell(row, column)
        Dim cell As Rectangle = grid.GetCellBounds(row, column)
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0))
    End Sub

    ''' <summary>
    ''' Answers the modal dialogs that the next steps open, in the order they open: a timer hands
    ''' the newest modal form not yet answered to the next answer.
    ''' </summary>
    Public Sub Answer(ParamArray answers() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                Dim reply As Action(Of Form) = pending.Dequeue()
                If pending.Count = 0 Then timer.Dispose()
                ' Replied to after this tick, so the timer ticks on inside the dialogs the reply opens.
                dialog.BeginInvoke(New Action(Sub() reply(dialog)))
            End Sub
        timer.Start()
    End Sub

    ''' <summary>The answer that clicks the dialog's button showing this text, as a message box's Yes.</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(dialog) Click(dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text))
    End Function
End Module
