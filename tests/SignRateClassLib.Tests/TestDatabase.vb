Imports SignRateClassLib
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Points the user's folders at a fresh temporary folder before SignRateData is first used, so no
''' test reaches the user's real database or settings, and makes the local database there from the
''' shipped schema.
''' </summary>
Public Module TestDatabase

    Public ReadOnly Home As String = MakeHome()

    ''' <summary>
    ''' One folder per test process: an AppDomain that a test starts finds the folder already made.
    ''' </summary>
    Private Function MakeHome() As String
        Dim folder As String = Environment.GetEnvironmentVariable("SIGNRATE_TEST_HOME")
        If folder IsNot Nothing Then Return folder
        folder = Path.Combine(Path.GetTempPath(), "signrate-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("SIGNRATE_TEST_HOME", folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(folder, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(folder, "data"))
        Return folder
    End Function

    ''' <summary>A new empty local database from SignRate.sql, then the given SQL.</summary>
    Public Sub Reset(ParamArray statements() As String)
        Dim file As String = Path.Combine(Home, "config", "SignRate", "SignRate.sdf")
        SignRateData.RefreshConnection()
        For Each suffix As String In {"", "-wal", "-shm"}
            If IO.File.Exists(file & suffix) Then IO.File.Delete(file & suffix)
        Next
        Execute(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SignRate.sql")))
        For Each statement As String In statements
            Execute(statement)
        Next
    End Sub

    Public Sub Execute(ByVal sql As String)
        Dim command As New SqlCeCommand(sql, SignRateData.SignRateSQLConnection)
        command.Connection.Open()
        Try
            command.ExecuteNonQuery()
        Finally
            command.Connection.Close()
        End Try
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Dim command As New SqlCeCommand(sql, SignRateData.SignRateSQLConnection)
        command.Connection.Open()
        Try
            Return command.ExecuteScalar()
        Finally
            command.Connection.Close()
        End Try
    End Function
End Module
