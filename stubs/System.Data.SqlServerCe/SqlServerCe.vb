' STAND-IN: a small replacement for SQL Server Compact (System.Data.SqlServerCe), which cannot be
' had on Linux. It offers only the members that SignRate calls and hands the work on to SQLite
' through Mono.Data.Sqlite. The SQL that the program sends is written for SQL Server Compact;
' SqlCeDialect turns it into SQLite's dialect just before it runs, so the callers' SQL stays as it is.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class SqlCeException
    Inherits DbException

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class SqlCeConnection
    Inherits DbConnection

    Friend ReadOnly Inner As SqliteConnection
    Private ReadOnly _connectionString As String

    ''' <summary>
    ''' The Data Source of a SQL Server Compact connection string may use backslashes; it names the
    ''' same file on this machine. WAL lets a reader left open coexist with a writer on another
    ''' connection, as in SQL Server Compact.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        _connectionString = connectionString
        Dim builder As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
        Dim file As String = CStr(builder("Data Source")).Replace("\"c, "/"c)
        Dim folder As String = Path.GetDirectoryName(file)
        If folder <> "" Then Directory.CreateDirectory(folder)
        ' Opening a path whose file does not exist creates an empty SQLite database here, whereas
        ' SQL Server Compact throws on a missing file and needs SqlCeEngine to create one.
        Inner = New SqliteConnection(String.Format("Data Source={0};Version=3;Journal Mode=Wal;Enlist=false;", file))
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            ' Setting the string always throws here, whereas SQL Server Compact accepts a new
            ' connection string while the connection is closed.
            Throw New NotSupportedException()
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return Inner.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Inner.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' Reports the SQLite library's version, not a SQL Server Compact version.
            Return Inner.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Inner.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Close()
        Inner.Close()
    End Sub

    Public Overrides Sub Open()
        If Inner.State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
        SqlCeDialect.Run(Sub() Inner.Open())
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return Inner.BeginTransaction(isolationLevel)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCeCommand(Nothing, Me)
    End Function
End Class

Public Class SqlCeParameter
    Inherits DbParameter

    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal type As SqlDbType)
        ParameterName = name
        SqlDbType = type
    End Sub

    Public Property SqlDbType As SqlDbType = SqlDbType.NVarChar
    Public Overrides Property DbType As DbType = DbType.String
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean
    Public Overrides Property ParameterName As String
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String
    Public Overrides Property SourceColumnNullMapping As Boolean
    Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
    Public Overrides Property Value As Object

    Public Overrides Sub ResetDbType()
        DbType = DbType.String
    End Sub

    ''' <summary>
    ''' The value as SQL Server Compact would store it: a bit is 1 for any true or non-zero value
    ''' (also the strings "True" and "False"), numbers and dates are converted from their text.
    ''' </summary>
    Friend Function StoredValue() As Object
        If Value Is Nothing OrElse Value Is DBNull.Value Then Return DBNull.Value
        Select Case SqlDbType
            Case SqlDbType.Bit
                Return If(Convert.ToBoolean(Value), 1, 0)
            Case SqlDbType.Int, SqlDbType.SmallInt, SqlDbType.TinyInt, SqlDbType.BigInt
                Return Convert.ToInt64(Value)
            Case SqlDbType.Decimal
                Return Convert.ToDecimal(Value)
            Case SqlDbType.DateTime
                Return Convert.ToDateTime(Value)
        End Select
        Return Value
    End Function
End Class

''' <summary>
''' Parameters by name, matched without regard to case as in SQL Server Compact.
''' </summary>
Public Class SqlCeParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _items As New List(Of SqlCeParameter)

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType) As SqlCeParameter
        Dim parameter As New SqlCeParameter(parameterName, type)
        _items.Add(parameter)
        Return parameter
    End Function

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType, ByVal size As Integer) As SqlCeParameter
        Dim parameter As SqlCeParameter = Add(parameterName, type)
        parameter.Size = size
        Return parameter
    End Function

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType, ByVal size As Integer, ByVal sourceColumn As String) As SqlCeParameter
        Dim parameter As SqlCeParameter = Add(parameterName, type, size)
        parameter.SourceColumn = sourceColumn
        Return parameter
    End Function

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
        Dim parameter As New SqlCeParameter With {.ParameterName = parameterName, .Value = value, .SqlDbType = SqlDbType.Variant}
        _items.Add(parameter)
        Return parameter
    End Function

    Default Public Shadows Property Item(ByVal parameterName As String) As SqlCeParameter
        Get
            Return _items(IndexOf(parameterName))
        End Get
        Set(ByVal value As SqlCeParameter)
            _items(IndexOf(parameterName)) = value
        End Set
    End Property

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return _items
        End Get
    End Property

    Public Overrides Function Add(ByVal value As Object) As Integer
        _items.Add(CType(value, SqlCeParameter))
        Return _items.Count - 1
    End Function

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each value As Object In values
            Add(value)
        Next
    End Sub

    Public Overrides Sub Clear()
        _items.Clear()
    End Sub

    Public Overrides Function Contains(ByVal value As Object) As Boolean
        Return _items.Contains(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        CType(_items, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _items.GetEnumerator()
    End Function

    Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return _items(index)
    End Function

    Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return Item(parameterName)
    End Function

    Public Overrides Function IndexOf(ByVal value As Object) As Integer
        Return _items.IndexOf(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        _items.Insert(index, CType(value, SqlCeParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        _items.Remove(CType(value, SqlCeParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        _items.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(ByVal parameterName As String)
        _items.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        _items(index) = CType(value, SqlCeParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        Item(parameterName) = CType(value, SqlCeParameter)
    End Sub
End Class

Public Class SqlCeCommand
    Inherits DbCommand

    Private ReadOnly _parameters As New SqlCeParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal commandText As String)
        Me.CommandText = commandText
    End Sub

    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
        Me.CommandText = commandText
        Me.Connection = connection
    End Sub

    Public Overrides Property CommandText As String
    Public Overrides Property CommandTimeout As Integer = 30
    Public Overrides Property CommandType As CommandType = CommandType.Text
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None
    Public Shadows Property Connection As SqlCeConnection

    Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return Connection
        End Get
        Set(ByVal value As DbConnection)
            Connection = CType(value, SqlCeConnection)
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction

    ''' <summary>
    ''' A SQLite command for the current text and parameter values: made anew each time, since the
    ''' callers change CommandText and values between runs.
    ''' </summary>
    Private Function ToSqlite() As SqliteCommand
        If CommandType <> CommandType.Text Then Throw New SqlCeException("Stored procedures are not supported.", Nothing)
        ' The text SQLite runs is the output of SqlCeDialect.Translate, not the caller's SQL.
        ' Parameter names are lowercased to match the names Translate lowercases in the text. The
        ' command's DbTransaction is not handed to the SQLite command.
        Dim command As New SqliteCommand(SqlCeDialect.Translate(CommandText), Connection.Inner)
        command.CommandTimeout = CommandTimeout
        For Each parameter As SqlCeParameter In _parameters
            command.Parameters.AddWithValue(parameter.ParameterName.ToLowerInvariant(), parameter.StoredValue())
        Next
        Return command
    End Function

    Public Overrides Sub Cancel()
    End Sub

    ''' <summary>
    ''' Does nothing here, whereas SQL Server Compact creates a prepared, compiled version of the
    ''' command on the data source.
    ''' </summary>
    Public Overrides Sub Prepare()
    End Sub

    Public Overrides Function ExecuteNonQuery() As Integer
        Return SqlCeDialect.Run(Function() ToSqlite().ExecuteNonQuery())
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return SqlCeDialect.Run(Function() ToSqlite().ExecuteScalar())
    End Function

    Public Shadows Function ExecuteReader() As SqlCeDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
        Return New SqlCeDataReader(SqlCeDialect.Run(Function() ToSqlite().ExecuteReader(behavior)))
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(behavior)
    End Function

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqlCeParameter()
    End Function
End Class

Public NotInheritable Class SqlCeDataReader
    Inherits DbDataReader

    Private ReadOnly _inner As SqliteDataReader

    Friend Sub New(ByVal inner As SqliteDataReader)
        _inner = inner
    End Sub

    Public Overrides Function Read() As Boolean
        Return SqlCeDialect.Run(Function() _inner.Read())
    End Function

    Public Overrides Function NextResult() As Boolean
        Return SqlCeDialect.Run(Function() _inner.NextResult())
    End Function

    Public Overrides Sub Close()
        _inner.Close()
    End Sub

    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return _inner(ordinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return _inner(name)
        End Get
    End Property

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return _inner.Depth
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return _inner.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return _inner.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return _inner.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return _inner.RecordsAffected
        End Get
    End Property

    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return _inner.GetBoolean(ordinal)
    End Function

    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return _inner.GetByte(ordinal)
    End Function

    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return _inner.GetChar(ordinal)
    End Function

    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        Return _inner.GetDataTypeName(ordinal)
    End Function

    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
        Return _inner.GetDateTime(ordinal)
    End Function

    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return _inner.GetDecimal(ordinal)
    End Function

    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return _inner.GetDouble(ordinal)
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _inner.GetEnumerator()
    End Function

    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        Return _inner.GetFieldType(ordinal)
    End Function

    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return _inner.GetFloat(ordinal)
    End Function

    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Return _inner.GetGuid(ordinal)
    End Function

    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return _inner.GetInt16(ordinal)
    End Function

    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return _inner.GetInt32(ordinal)
    End Function

    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return _inner.GetInt64(ordinal)
    End Function

    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        Return _inner.GetName(ordinal)
    End Function

    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        Return _inner.GetOrdinal(name)
    End Function

    Public Overrides Function GetSchemaTable() As DataTable
        Return _inner.GetSchemaTable()
    End Function

    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return _inner.GetString(ordinal)
    End Function

    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        Return _inner.GetValue(ordinal)
    End Function

    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Return _inner.GetValues(values)
    End Function

    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return _inner.IsDBNull(ordinal)
    End Function
End Class

Public Class SqlCeDataAdapter
    Inherits DbDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(ByVal selectCommand As SqlCeCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Shadows Property SelectCommand As SqlCeCommand
        Get
            Return CType(MyBase.SelectCommand, SqlCeCommand)
        End Get
        Set(ByVal value As SqlCeCommand)
            MyBase.SelectCommand = value
        End Set
    End Property

    Public Shadows Property InsertCommand As SqlCeCommand
        Get
            Return CType(MyBase.InsertCommand, SqlCeCommand)
        End Get
        Set(ByVal value As SqlCeCommand)
            MyBase.InsertCommand = value
        End Set
    End Property

    Public Shadows Property UpdateCommand As SqlCeCommand
        Get
            Return CType(MyBase.UpdateCommand, SqlCeCommand)
        End Get
        Set(ByVal value As SqlCeCommand)
            MyBase.UpdateCommand = value
        End Set
    End Property

    Public Shadows Property DeleteCommand As SqlCeCommand
        Get
            Return CType(MyBase.DeleteCommand, SqlCeCommand)
        End Get
        Set(ByVal value As SqlCeCommand)
            MyBase.DeleteCommand = value
        End Set
    End Property
End Class

''' <summary>
''' Derives the INSERT for the table of the adapter's select, with a parameter per selected column.
''' </summary>
Public Class SqlCeCommandBuilder
    Inherits System.ComponentModel.Component

    Private ReadOnly _adapter As SqlCeDataAdapter

    Public Sub New(ByVal adapter As SqlCeDataAdapter)
        _adapter = adapter
    End Sub

    ''' <summary>
    ''' Only an INSERT is derived, whereas SQL Server Compact's builder also derives UPDATE and
    ''' DELETE commands. The table is taken by regex from the select's FROM, so "select * from
    ''' SignPosts where X = 1" gives SignPosts. The columns are those a schema-only read reports, in
    ''' select order.
    ''' </summary>
    Public Function GetInsertCommand() As SqlCeCommand
        Dim selectCommand As SqlCeCommand = _adapter.SelectCommand
        Dim table As String = Regex.Match(selectCommand.CommandText, "\bfrom\s+([\w\[\]]+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim columns As New List(Of String)
        Dim wasClosed As Boolean = selectCommand.Connection.State = ConnectionState.Closed
        If wasClosed Then selectCommand.Connection.Open()
        Try
            Using reader As SqlCeDataReader = selectCommand.ExecuteReader(CommandBehavior.SchemaOnly)
                For i As Integer = 0 To reader.FieldCount - 1
                    columns.Add(reader.GetName(i))
                Next
            End Using
        Finally
            If wasClosed Then selectCommand.Connection.Close()
        End Try
        Dim insert As New SqlCeCommand(String.Format("INSERT INTO {0} ([{1}]) VALUES (@p{2})", table,
                                                     String.Join("], [", columns),
                                                     String.Join(", @p", Enumerable.Range(0, columns.Count))),
                                       selectCommand.Connection)
        For i As Integer = 0 To columns.Count - 1
            insert.Parameters.AddWithValue("@p" & i, Nothing).SourceColumn = columns(i)
        Next
        Return insert
    End Function
End Class

''' <summary>
''' SQL Server Compact's dialect as SQLite runs it. Only the text outside string literals is changed.
''' </summary>
Friend NotInheritable Class SqlCeDialect

    Private Shared ReadOnly Literal As New Regex("('(?:[^']|'')*')")

    Private Shared ReadOnly Rules As KeyValuePair(Of Regex, String)() = {
        Rule("^(\s*)insert\s+(?!into\b)", "$1INSERT INTO "),
        Rule("\b(\d+)(?=[a-z_])", "$1 "),
        Rule("\bgetdate\s*\(\s*\)", "datetime('now','localtime')"),
        Rule("\bisnull\s*\(", "ifnull("),
        Rule("\blen\s*\(", "length("),
        Rule("\bconvert\s*\(\s*nvarchar\s*\(\s*\d+\s*\)\s*,\s*convert\s*\(\s*numeric\s*\(\s*\d+\s*,\s*(\d+)\s*\)\s*,\s*([\w.\[\]]+)\s*\)\s*\)",
             "ltrim(printf('%.$1f',$2),'0')"),
        Rule("\+", "||")}

    Private Shared ReadOnly TextColumn As New Regex("\bnvarchar\s*\(\s*\d+\s*\)|\bnvarchar\b|\bntext\b", RegexOptions.IgnoreCase)

    Private Shared Function Rule(ByVal pattern As String, ByVal replacement As String) As KeyValuePair(Of Regex, String)
        Return New KeyValuePair(Of Regex, String)(New Regex(pattern, RegexOptions.IgnoreCase), replacement)
    End Function

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(ReplicateFunction))
    End Sub

    ''' <summary>
    ''' INSERT without INTO, a number run into a keyword, GetDate(), isnull, Len, replicate, the
    ''' convert-to-text idiom (".500" below 1, as the callers expect), "+" as concatenation, a bit
    ''' literal -1 written as 1, table-qualified SET targets, one spelling per parameter name, and
    ''' text columns that compare without regard to case.
    ''' </summary>
    Public Shared Function Translate(ByVal sql As String) As String
        ' Split keeps each captured literal at an odd index, so the loop rewrites only the even
        ' parts. For example, select isnull(a,'x+y') + b becomes select ifnull(a,'x+y') || b, and
        ' the "+" inside the literal is kept.
        Dim parts() As String = Literal.Split(sql)
        Dim isInsert As Boolean = Regex.IsMatch(parts(0), "^\s*insert\b", RegexOptions.IgnoreCase)
        Dim createsTables As Boolean = Regex.IsMatch(sql, "\bcreate\s+table\b", RegexOptions.IgnoreCase)
        Dim target As String = Regex.Match(parts(0), "^\s*update\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        For i As Integer = 0 To parts.Length - 1 Step 2
            Dim part As String = parts(i)
            For Each r As KeyValuePair(Of Regex, String) In Rules
                part = r.Key.Replace(part, r.Value)
            Next
            part = Regex.Replace(part, "@\w+", Function(m) m.Value.ToLowerInvariant())
            If isInsert Then part = Regex.Replace(part, "(?<=[,(]\s*)-1(?=\s*[,)])", "1")
            If target <> "" Then part = Regex.Replace(part, "\b" & target & "\.(?=\w+\s*=)", "", RegexOptions.IgnoreCase)
            If createsTables Then part = TextColumn.Replace(part, "$0 COLLATE NOCASE")
            parts(i) = part
        Next
        Return String.Concat(parts)
    End Function

    Public Shared Function Run(Of T)(ByVal work As Func(Of T)) As T
        Try
            Return work()
        Catch ex As SqliteException
            ' Only SqliteException is wrapped, and it keeps SQLite's message. The SqlCeException
            ' here has no Errors collection or native error number, unlike SQL Server Compact's.
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Public Shared Sub Run(ByVal work As Action)
        Run(Function()
                work()
                Return True
            End Function)
    End Sub

    ''' <summary>replicate(text, count): the text repeated; NULL for a negative count.</summary>
    <SqliteFunction(Name:="replicate", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Private Class ReplicateFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim count As Long = Convert.ToInt64(args(1))
            If count < 0 Then Return DBNull.Value
            Return String.Concat(Enumerable.Repeat(Convert.ToString(args(0)), CInt(count)))
        End Function
    End Class
End Class
