''' <summary>
''' A read-only drop-down list bound to its own two-column table. The id column has the type given
''' to the constructor (Int32 by default) and must be unique; the Description column is what the
''' user sees. Subclasses fill the table through AddRow in their constructors, after the base
''' constructor has built and bound it, and a repeated id makes AddRow throw. Assigning Size or
''' DropDownWidth applies mySize or dropWidth instead of the value given, so subclasses fix both by
''' setting those fields.
''' </summary>
Public MustInherit Class LookUpCombo

    Const NEW_WIDTH = 150
    Const NEW_HEIGHT = 24
    Const DROP_WIDTH = 190

    Private _IDType As Type
    Protected _myTable As New DataTable

    Private Sub MakeTable()
        Dim myColumn As DataColumn
        myColumn = New DataColumn
        myColumn.DataType = _IDType
        myColumn.ColumnName = "id"
        myColumn.ReadOnly = True
        myColumn.Unique = True
        _myTable.Columns.Add(myColumn)

        myColumn = New DataColumn
        myColumn.DataType = System.Type.GetType("System.String")
        myColumn.ColumnName = "Description"
        myColumn.AutoIncrement = False
        myColumn.Caption = "Description"
        myColumn.ReadOnly = True
        myColumn.Unique = False
        _myTable.Columns.Add(myColumn)
    End Sub

    Protected Sub AddRow(ByVal val As Object, ByVal display As String)
        Dim myRow As DataRow = _myTable.NewRow()
        myRow(0) = val
        myRow(1) = display
        _myTable.Rows.Add(myRow)
    End Sub

    Protected dropWidth As Integer = DROP_WIDTH
    Protected mySize As New Size(NEW_WIDTH, NEW_HEIGHT)

    <ComponentModel.Browsable(False)> _
    Overloads Property Size() As Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal Value As Size)
            MyBase.Size = mySize
        End Set
    End Property

    Overloads Property DropDownWidth() As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
        Set(ByVal Value As Integer)
            MyBase.DropDownWidth = dropWidth
        End Set
    End Property

#Region "Constructor"

    Sub New(ByVal IDType As System.Type)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _IDType = IDType
        MakeTable()
        DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValueMember = "ID"
        Me.DisplayMember = "Description"
        DataSource = _myTable

    End Sub

    Sub New()
        Me.New(System.Type.GetType("System.Int32"))

    End Sub


#End Region

End Class
