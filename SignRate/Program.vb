Imports System.IO
Imports System.Data.SqlServerCe
Imports SignRateClassLib

''' <summary>
''' The start: the local database is made from SignRate.sql when its file is missing, then the
''' connection and the user's settings are checked before the main window opens.
''' </summary>
Public Module Program

    Public Sub Main()
        Application.EnableVisualStyles()
        Try
            CreateDatabase()
            If Not SignRateData.ValidateConnection() Then
                MessageBox.Show("Cannot open the local SignRate database:" & vbNewLine & SignRateData.SQLConnectionString, "SignRate")
                Exit Sub
            End If
        Catch ex As TypeInitializationException
            MessageBox.Show(ex.ToString, "SignRate")
            Exit Sub
        End Try
        If Not SignRateData.ValidateUser() Then
            MessageBox.Show("The saved road list settings could not be read.", "SignRate")
            Exit Sub
        End If
        Application.Run(New frmMain)
    End Sub

    ''' <summary>
    ''' The file that SignRateData.SQLConnectionString names, made from the shipped schema.
    ''' </summary>
    Public Sub CreateDatabase()
        Dim file As String = New Data.Common.DbConnectionStringBuilder() With {.ConnectionString = SignRateData.SQLConnectionString}("Data Source").ToString.Replace("\"c, Path.DirectorySeparatorChar)
        If IO.File.Exists(file) Then Exit Sub
        Dim schema As New SqlCeCommand(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SignRate.sql")), SignRateData.SignRateSQLConnection)
        schema.Connection.Open()
        Try
            schema.ExecuteNonQuery()
        Finally
            schema.Connection.Close()
        End Try
    End Sub
End Module
