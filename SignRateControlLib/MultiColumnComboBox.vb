''' <summary>
''' An owner-drawn combo box that shows each item as two columns: the CodeMember value in a strip
''' CodeWidth pixels wide, and the DisplayMember value after it. The DrawItem handler reads both
''' values by index from a DataTable or DataView, or by reflection from any other item. It fills the
''' row with highlight or window colours according to the selected state. With CodeWidth 30 and a
''' row starting at x 0, the code is drawn at x 1 and the description at x 31. SelectedCode is set
''' only while the selected item is drawn, so it is Nothing until then. BindLookup sets the members
''' before DataSource.
''' </summary>
Public Class MultiColumnComboBox

    Private _codeMember As String
    <ComponentModel.Browsable(True)> _
    Public Property CodeMember() As String
        Get
            Return _codeMember
        End Get
        Set(ByVal Value As String)
            _codeMember = Value
        End Set
    End Property

    Private _codeWidth As Integer = 30
    <ComponentModel.Browsable(True)> _
    Public Property CodeWidth() As Integer
        Get
            Return _codeWidth
        End Get
        Set(ByVal Value As Integer)
            _codeWidth = Value
        End Set
    End Property

    Private _selectedCode As String
    Public ReadOnly Property SelectedCode() As String
        Get
            Return _selectedCode
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub DrawCodeMember(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
        Dim showString As String
        Dim g As Graphics = e.Graphics
        Dim mySolidBrush As New SolidBrush(SystemColors.WindowText)

        If DataSource Is Nothing Or e.Index = -1 Then
            Exit Sub
        End If

        Dim myPropertyInfo As Reflection.PropertyInfo
        ' Populate the selected code member.
        If CodeMember Is Nothing Then
            showString = ""
        Else
            If TypeOf DataSource Is System.Data.DataTable Then
                showString = CType(DataSource, DataTable).Rows(e.Index).Item(CodeMember).ToString
            ElseIf TypeOf DataSource Is System.Data.DataView Then
                showString = CType(DataSource, DataView).Item(e.Index).Item(CodeMember).ToString
            Else
                myPropertyInfo = Items(e.Index).GetType().GetProperty(CodeMember)
                showString = CStr(myPropertyInfo.GetValue(Items(e.Index), Nothing))
            End If
        End If
        ' Every item is drawn here; only the selected one gives the selected code.
        If e.Index = SelectedIndex Then _selectedCode = showString

        ' Populate the selected display member.
        Dim displayString As String
        If DisplayMember Is Nothing Then
            displayString = ""
        Else
            If TypeOf DataSource Is System.Data.DataTable Then
                displayString = CType(DataSource, DataTable).Rows(e.Index).Item(DisplayMember).ToString
            ElseIf TypeOf DataSource Is System.Data.DataView Then
                displayString = CType(DataSource, DataView).Item(e.Index).Item(DisplayMember).ToString
            Else
                myPropertyInfo = Items(e.Index).GetType().GetProperty(DisplayMember)
                displayString = CStr(myPropertyInfo.GetValue(Items(e.Index), Nothing))
            End If
        End If

        Dim myCodeFrame As Rectangle = e.Bounds
        myCodeFrame.X += 1
        myCodeFrame.Y += 1
        myCodeFrame.Height = e.Font.Height
        myCodeFrame.Width = CodeWidth

        Dim myDisplayFrame As Rectangle = e.Bounds
        myDisplayFrame.X = myCodeFrame.X + myCodeFrame.Width
        myDisplayFrame.Y += 1
        myDisplayFrame.Height = e.Font.Height
        myDisplayFrame.Width = e.Bounds.Width - myCodeFrame.Width

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            mySolidBrush.Color = SystemColors.Highlight
            g.FillRectangle(mySolidBrush, e.Bounds)
            mySolidBrush.Color = SystemColors.HighlightText

            g.DrawString(showString, e.Font, mySolidBrush, CType(myCodeFrame.X, Single), CType(myCodeFrame.Y, Single))
            g.DrawString(displayString, e.Font, mySolidBrush, CType(myDisplayFrame.X, Single), CType(myDisplayFrame.Y, Single))
        Else
            mySolidBrush.Color = SystemColors.Window
            g.FillRectangle(mySolidBrush, e.Bounds)
            mySolidBrush.Color = SystemColors.WindowText

            g.DrawString(showString, e.Font, mySolidBrush, CType(myCodeFrame.X, Single), CType(myCodeFrame.Y, Single))
            g.DrawString(displayString, e.Font, mySolidBrush, CType(myDisplayFrame.X, Single), CType(myDisplayFrame.Y, Single))
        End If

        mySolidBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Multicolumn ComboBox initialize.
    ''' </summary>
    ''' <param name="code">Code field.</param>
    ''' <param name="display">Display field.</param>
    ''' <param name="value">Value field.</param>
    ''' <param name="data">DataSource</param>
    ''' <remarks>Should call after Me.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed <br/>
    ''' (Call this Method in Me.DrawMode = not Me.DrawMode.Normal)
    ''' </remarks>
    Public Overloads Sub BindLookup(ByVal code As String, ByVal display As String, ByVal value As String, ByVal data As Object)
        Me.CodeMember = code
        Me.DisplayMember = display
        Me.ValueMember = value
        Me.DataSource = data
    End Sub

    Public Overloads Shared Sub BindLookup(ByVal combo As MultiColumnComboBox, ByVal code As String, ByVal display As String, ByVal value As String, ByVal data As Object)
        combo.BindLookup(code, display, value, data)
    End Sub

End Class
