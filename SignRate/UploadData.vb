' Pushes locally flagged sign post, sign plate and maintenance rows from a SQL Server Compact
' database to a WCF service, and records on each local row whether it went through. Each entity
' has three private workers, for inserts, updates and deletes, that follow one pattern. Each
' worker reads the upload key stored in _ApplicationProperties (creating it when absent), encrypts
' the credentials, and selects flagged rows not yet finished. It then sends those rows in chunks,
' reads the error list the service returns for each chunk, and finally writes a finished bit and
' error text back onto every row it sent. The public Upload methods run a type's three workers in
' insert, update, delete order and stop at the first failure. UploadImportNumber sends the same
' key with the credentials and no rows, while UploadFinished and GetAllChanges read the local
' flags to report what is still pending.
Imports System.Data.SqlServerCe
Imports System.ServiceModel
Imports SignRateClassLib
Imports SignRate.SignRateService

''' <summary>
''' Every member is Shared, so the class holds no instance state. What carries over between calls
''' lives in the database, chiefly the key row in _ApplicationProperties, and in the single
''' connection object exposed by SignRateData.SignRateSQLConnection, which all queries here share.
''' </summary>
Public Class UploadData

#Region "Events"
    ''' <summary>
    ''' Raised once per chunk by every upload worker. The first argument is counter - 1 after a
    ''' chunk's loop, that is the last index the chunk covered (25 after the first chunk, 51 after
    ''' the second). The second argument is the number of rows that worker selected. Because the
    ''' event is Shared, handlers attach with AddHandler on the class itself, and each worker
    ''' restarts the count from its own total.
    ''' </summary>
    Public Shared Event RecordsProcessed(ByVal recordsProcessed As Int32, ByVal totalRecords As Int32)
    Public Shared Event ProcessingError(ByVal err As String)
#End Region

    ''' <summary>
    ''' Asks the service whether the credentials are valid for the admin ID. Both strings are
    ''' encrypted with SignRateSettings.EncryptString128Bit and the same key string the upload
    ''' workers use, so the server receives them in the same form as during an upload. Any exception
    ''' shows a message box and the method returns False, so False means either rejected or not
    ''' checked.
    ''' </summary>
    Public Shared Function ValidateUser(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim endPoint As New EndpointAddress("http://sync-server.example/wcf/signrate_service.svc")
        ' The proxy is built from the endpoint configuration named
        ' BasicHttpBinding_ISignRateService, so the address and binding settings come from the
        ' application configuration file.
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
        ' Stays False unless the service call itself returns True.
        Dim valid As Boolean = False


        Try
        Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")
            ' This is the only network call here; an exception before or during it leaves valid at
            ' False.
            valid = sr.ValidateUser(adminID, userIDEncrypted, passwordEncrypted)
        Catch ex As Exception
            ' The inner exception object is passed straight to String.Format, so the second
            ' placeholder shows its ToString text, or nothing when there is no inner exception.
            MessageBox.Show(String.Format("Error Message: {0}" & vbCrLf & vbCrLf & "Inner Exception:{1}", ex.Message, ex.InnerException), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs whether or not the call succeeded. Each method creates its own client and never
            ' reuses it, so this line ends that client's lifetime.
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        Return valid
    End Function

#Region "Maintenance"
    ''' <summary>
    ''' Sends every Maintenance row with insertFlag=1 whose syncInsertFinished is not yet set, then
    ''' stores each row's outcome in syncInsertFinished and syncInsertError. It returns False when
    ''' any row came back with an error entry or when any exception was caught. Rows recorded as not
    ''' finished are selected again on the next run; rows recorded as finished are not sent again.
    ''' </summary>
    Private Shared Function UploadMaintenanceInserts(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        ' Starts True and is only ever turned False, by a row-level error or a caught exception.
        ' One failed row therefore makes the whole step report failure, even though the other rows
        ' are still recorded as finished.
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
        Try

            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' GetUploadKey returns Nothing when the stored key is null or cannot be read, and only
            ' then is a new key written. Once a key is stored, every worker in this run and in
            ' later calls reuses it, so all chunks of all three entity types carry the same
            ' ImportNumber.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            ' Encrypted once per worker; the same encrypted strings go with every chunk call
            ' below.
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to insert. --------------
            'Get all records from database where insert flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            ' The CASE expression treats a null syncInsertFinished as 0. Rows never attempted and
            ' rows that failed earlier are both picked up, while rows already marked finished are
            ' skipped. MaintenanceID is also selected a second time as OrgMaintenanceID, so each
            ' row reaches the service with its local ID in two columns.
            cmdBuilder.Append("SELECT Maintenance.MaintenanceID, Maintenance.MaintenanceActivityNumberID, Maintenance.MaintenanceActivityReasonTypeID, Maintenance.maintenanceRequestDate, Maintenance.MaintenanceRequestByID, Maintenance.MaintenanceDate, Maintenance.MaintenanceTime, Maintenance.MaintenanceBy, Maintenance.WorkOrder, Maintenance.RequestComment, Maintenance.ActivityComment, Maintenance.Status, Maintenance.SignPlateID, Maintenance.SignPostID, Maintenance.DeleteFlag, Maintenance.InsertFlag, Maintenance.UpdateFlag, Maintenance.UpdateMaintenanceActivityNumberID, Maintenance.UpdateMaintenanceActivityReasonTypeID, Maintenance.UpdateMaintenanceRequestDate, Maintenance.UpdateMaintenanceRequestByID, Maintenance.UpdateMaintenanceDate, Maintenance.UpdateMaintenanceTime, Maintenance.UpdateWorkOrder, Maintenance.UpdateRequestComment, Maintenance.UpdateActivityComment, Maintenance.UpdateStatus, Maintenance.UpdateMaintenanceBy, MaintenanceID as OrgMaintenanceID FROM Maintenance WHERE case when syncInsertFinished is null then 0 else syncInsertFinished end = 0 and insertFlag=1")
            With cmd
                ' The shared connection is not opened here. SqlCeDataAdapter.Fill opens a closed
                ' connection for the duration of the fill and closes it again afterwards.
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With
            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("Maintenance")
            Dim uploadDT As DataTable

            ' If nothing matches, oDT is empty: the chunk loop never runs, no service call is
            ' made, no event is raised, the write-back has no rows, and the worker returns True.
            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                ' Every row gets the key's text. The same text is passed as the last argument of
                ' each service call below, so the rows and the call carry one matching value.
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' Clone copies only the schema, including the ImportNumber column just added. uploadDT
            ' therefore starts empty and receives copies of each chunk's rows through ImportRow.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            ' counter is both the outer loop position and the variable of the inner For. After
            ' each inner loop it holds the first index not yet covered.
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            ' dtProcessed holds one status row per record sent, and it is the only table written
            ' back to the database. Its columns are added without a type, so they are String
            ' columns.
            With dtProcessed.Columns
                .Add("MaintenanceID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            ' The key lets Rows.Find locate a record's status row by ID. A second status row with
            ' the same ID would make Rows.Add throw a constraint exception.
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("MaintenanceID")}

            ' Worked example with 60 matching rows. The first pass covers indices 0 to 25 (26
            ' rows) and leaves counter at 26. The second covers 26 to 51 and leaves 52. The third
            ' covers 52 to 77, but only 52 to 59 exist, so 8 rows are sent and counter ends at 78,
            ' which stops the loop.
            Do While counter < oDT.Rows.Count
                ' Clearing here limits each service call to the current chunk; without it every
                ' call would resend all earlier rows.
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                ' tot is inclusive in the For below, so one chunk spans chunkSize + 1 indices.
                tot = counter + chunkSize

                ' Reusing counter as the loop variable is what advances the outer position: when
                ' this For exits, counter equals tot + 1.
                For counter = idx To tot
                    ' Guards the last chunk, where tot runs past the final row index.
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("MaintenanceID") = oDT.Rows(counter).Item("MaintenanceID")
                        newRow("syncFinished") = False
                        ' DBNull here makes the write-back set syncInsertError to null, clearing
                        ' any message left from an earlier failed attempt on the same row.
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' One service call per chunk. Bad rows are reported through the returned array of
                ' error entries, not as exceptions. A transport failure or timeout throws instead
                ' and lands in the catch blocks below, which skip the write-back.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadMaintenanceInserts(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                ' With no entries, every row of the chunk is marked finished without scanning for
                ' IDs.
                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        ' Set to True below only when an error entry was applied to this row. True
                        ' leads to success = False; False leads to syncFinished = True.
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                ' The first entry with IsPreProcessingError set is applied to
                                ' whichever row is being checked, without comparing IDs. Such an
                                ' entry therefore marks every row of the chunk as not finished
                                ' with the same PreProcessingErrorMessage, unless an entry
                                ' matching the row's ID comes earlier in the array.
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                ' Exit For keeps only the first applicable entry; later entries
                                ' for the same row are ignored.
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("MaintenanceID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                    ' The match compares the entry's ID with CInt of the local
                                    ' MaintenanceID, so both sides are compared as integers.
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' A row with no applicable entry is marked finished even in a chunk that
                        ' had errors for other rows, so one bad record does not hold back the
                        ' rest.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                        Else
                            ' Only the return value changes; the loop goes on with the remaining
                            ' rows and chunks.
                            success = False
                        End If
                    Next
                End If

                ' Raised after the chunk's outcomes are set in dtProcessed but before any of them
                ' reach the database, which happens once after the loop.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Rows added with Rows.Add are in the Added state, and an adapter with only an
            ' UpdateCommand cannot process Added rows. AcceptChanges makes them Unchanged, and
            ' SetModified in the loop below then marks each one Modified, so Update issues the
            ' UPDATE for every status row.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Each parameter takes its value from dtProcessed through SourceColumn, giving one
            ' UPDATE per status row keyed by MaintenanceID. @id is BigInt here, while the plate
            ' and post workers declare Int.
            Dim cmdUpdate As New SqlCeCommand("update Maintenance set syncInsertFinished=@finished,syncInsertError=@error where MaintenanceID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.BigInt)
            cmdUpdate.Parameters("@id").SourceColumn = "MaintenanceID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' This write-back happens once, after every chunk was sent. If an exception is raised
            ' mid-run it is skipped, none of this run's outcomes are stored, and all selected rows
            ' are picked up again by the next run.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' Each catch shows a fixed message and does not rethrow; the caller only sees False.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            ' Runs on success and failure alike and closes the client created for this call. A client
            ' faulted by a failed call can only be aborted; Close would throw over the handled error.
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' True only when no row had an error entry applied and no exception was caught.
        Return success

    End Function

    ''' <summary>
    ''' Follows the same cycle as the insert worker, but selects rows with updateFlag=1 whose
    ''' syncUpdateFinished is not set, calls the service's UploadMaintenanceUpdates, and records
    ''' outcomes in syncUpdateFinished and syncUpdateError. The update command and adapter are built
    ''' before the chunk loop here, but they are used only after it ends.
    ''' </summary>
    Private Shared Function UploadMaintenanceUpdates(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean

        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' Reads the same stored key as the insert worker, so when UploadMaintenance runs both
            ' workers in one call, they send the same ImportNumber.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to update. --------------
            'Get all records from database where update flag is true.

            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            ' Differs from the insert query only in its WHERE clause, which uses updateFlag and
            ' syncUpdateFinished. A row with both insertFlag and updateFlag set is sent by both
            ' workers.
            cmdBuilder.Append("SELECT Maintenance.MaintenanceID, Maintenance.MaintenanceActivityNumberID, Maintenance.MaintenanceActivityReasonTypeID, Maintenance.maintenanceRequestDate, Maintenance.MaintenanceRequestByID, Maintenance.MaintenanceDate, Maintenance.MaintenanceTime, Maintenance.MaintenanceBy, Maintenance.WorkOrder, Maintenance.RequestComment, Maintenance.ActivityComment, Maintenance.Status, Maintenance.SignPlateID, Maintenance.SignPostID, Maintenance.DeleteFlag, Maintenance.InsertFlag, Maintenance.UpdateFlag, Maintenance.UpdateMaintenanceActivityNumberID, Maintenance.UpdateMaintenanceActivityReasonTypeID, Maintenance.UpdateMaintenanceRequestDate, Maintenance.UpdateMaintenanceRequestByID, Maintenance.UpdateMaintenanceDate, Maintenance.UpdateMaintenanceTime, Maintenance.UpdateWorkOrder, Maintenance.UpdateRequestComment, Maintenance.UpdateActivityComment, Maintenance.UpdateStatus, Maintenance.UpdateMaintenanceBy, MaintenanceID as OrgMaintenanceID FROM Maintenance WHERE case when syncUpdateFinished is null then 0 else syncUpdateFinished end = 0 and updateFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("Maintenance")
            ' An empty result means no service call and a True return, exactly as in the insert
            ' worker.
            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                ' Stamped before cloning, so every chunk carries the key in its ImportNumber
                ' column.
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next

            ' Writes only to the update status columns, so the insert outcome stored by the other
            ' worker stays as it was.
            Dim cmdUpdate As New SqlCeCommand("update Maintenance set syncUpdateFinished=@finished,syncUpdateError=@error where MaintenanceID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.BigInt)
            cmdUpdate.Parameters("@id").SourceColumn = "MaintenanceID"

            Dim daUpdate As New SqlCeDataAdapter()
            daUpdate.UpdateCommand = cmdUpdate

            ' Cloned after ImportNumber was added, so each uploaded chunk includes the key column.
            Dim uploadDT As DataTable = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("MaintenanceID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("MaintenanceID")}

            ' Chunking works as in the insert worker: each pass takes up to 26 rows, from counter
            ' through counter + 25.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("MaintenanceID") = oDT.Rows(counter).Item("MaintenanceID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' Uses the same client for every chunk; it stays open across the loop and is
                ' closed or aborted once in Finally.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadMaintenanceUpdates(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                ' Example: if the array holds a pre-processing entry followed by
                                ' an entry with ID 12, every row in the chunk, row 12 included,
                                ' receives the pre-processing message. With the order reversed,
                                ' row 12 gets its own ErrorMessage and the others get the
                                ' pre-processing one.
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("MaintenanceID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' No applicable entry means the update for this row is recorded as
                        ' finished.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Reports counter - 1, the last index the pass covered, with the total selected
                ' for updates.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' AcceptChanges followed by SetModified turns each added status row into a modified
            ' one, so the UpdateCommand handles it.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' One UPDATE per status row on the shared connection. Records that errored get
            ' syncUpdateFinished false and the error text, so the next run selects them again.
            daUpdate.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' All three catch blocks leave the status columns untouched, because the write-back
            ' above is never reached.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' False on any row error or caught exception, True otherwise.
        Return success
    End Function

    ''' <summary>
    ''' Runs the same send-and-record cycle for deletions: deleteFlag and syncDeleteFinished select
    ''' the rows, and syncDeleteFinished and syncDeleteError receive the outcome. No local row is
    ''' removed here; only its sync status columns change.
    ''' </summary>
    Private Shared Function UploadMaintenanceDeletes(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean

        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' The key was normally created by the insert worker earlier in UploadMaintenance, so
            ' this branch runs only when that key is missing or unreadable.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to delete. --------------
            'Get all records from database where delete flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            ' The full row is sent for a delete, not just its ID; the WHERE clause is the only
            ' change from the insert and update queries.
            cmdBuilder.Append("SELECT Maintenance.MaintenanceID, Maintenance.MaintenanceActivityNumberID, Maintenance.MaintenanceActivityReasonTypeID, Maintenance.maintenanceRequestDate, Maintenance.MaintenanceRequestByID, Maintenance.MaintenanceDate, Maintenance.MaintenanceTime, Maintenance.MaintenanceBy, Maintenance.WorkOrder, Maintenance.RequestComment, Maintenance.ActivityComment, Maintenance.Status, Maintenance.SignPlateID, Maintenance.SignPostID, Maintenance.DeleteFlag, Maintenance.InsertFlag, Maintenance.UpdateFlag, Maintenance.UpdateMaintenanceActivityNumberID, Maintenance.UpdateMaintenanceActivityReasonTypeID, Maintenance.UpdateMaintenanceRequestDate, Maintenance.UpdateMaintenanceRequestByID, Maintenance.UpdateMaintenanceDate, Maintenance.UpdateMaintenanceTime, Maintenance.UpdateWorkOrder, Maintenance.UpdateRequestComment, Maintenance.UpdateActivityComment, Maintenance.UpdateStatus, Maintenance.UpdateMaintenanceBy, MaintenanceID as OrgMaintenanceID FROM Maintenance WHERE case when syncDeleteFinished is null then 0 else syncDeleteFinished end = 0 and deleteFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With
            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("Maintenance")
            Dim uploadDT As DataTable

            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' Clone gives an empty table with the same columns, including ImportNumber, to hold
            ' one chunk at a time.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("MaintenanceID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("MaintenanceID")}

            ' Example with 26 rows: one pass covers indices 0 to 25 and leaves counter at 26, so
            ' the loop stops after a single call. With 27 rows a second pass sends index 26 alone.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("MaintenanceID") = oDT.Rows(counter).Item("MaintenanceID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' The delete chunk goes to the service's UploadMaintenanceDeletes operation with
                ' the same credentials and key as the other workers.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadMaintenanceDeletes(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                ' A pre-processing entry carries no usable row match here; it is
                                ' applied to each row it reaches first in the array scan.
                                dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("MaintenanceID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("MaintenanceID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' A row with no applicable entry is recorded as deleted on the server side
                        ' of the sync, with a null error.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("MaintenanceID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Progress restarts for deletes: the total is the count of delete rows selected,
                ' not of all Maintenance rows.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Status rows must be Modified, not Added, before Update, because only an
            ' UpdateCommand is configured.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Targets the delete status columns, keyed by MaintenanceID as a BigInt parameter.
            Dim cmdUpdate As New SqlCeCommand("update Maintenance set syncDeleteFinished=@finished,syncDeleteError=@error where MaintenanceID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.BigInt)
            cmdUpdate.Parameters("@id").SourceColumn = "MaintenanceID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' Stores every outcome collected across all chunks in one adapter call at the end.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' Like the other workers, it reports the failure in a message box and returns False
            ' without rethrowing.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' True only if no delete row had an error entry and nothing threw.
        Return success
    End Function

    ''' <summary>
    ''' Upload Maintenance Records to Server.
    ''' </summary>
    ''' <param name="adminID">The Admin ID for the uploading entity.</param>
    ''' <param name="userID">The User ID that is submitting the upload.</param>
    ''' <param name="password">The Password for the User ID that is submitting the upload.</param>
    ''' <returns>Boolean 'True' if successful, 'False' if not.</returns>
    Public Shared Function UploadMaintenance(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        ' Stays False unless all three workers return True.
        Dim success As Boolean = False
        
        ' The nested Ifs short-circuit. If inserts return False, neither updates nor deletes run
        ' in this call. If inserts return True and updates False, deletes are skipped and False is
        ' returned, leaving flagged delete rows for a later call.
        If UploadMaintenanceInserts(adminID, userID, password) Then
            If UploadMaintenanceUpdates(adminID, userID, password) Then
                If UploadMaintenanceDeletes(adminID, userID, password) Then
                    success = True
                End If
            End If
        End If

        Return success
    End Function

#End Region

#Region "Sign Plates"
    ''' <summary>
    ''' Same cycle as the maintenance workers, applied to SignPlates keyed by SignPlateID. It calls
    ''' UploadSignPlateInserts and records outcomes in syncInsertFinished and syncInsertError.
    ''' </summary>
    Private Shared Function UploadPlateInserts(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' The key comes from the same _ApplicationProperties row as in the maintenance
            ' workers, so plates and maintenance sent in one run share it.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to insert. --------------
            'Get all records from database where insert flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            ' The query is assembled from several Append calls. Each fragment ends in a comma or
            ' space, so the pieces join into one valid column list.
            cmdBuilder.Append("SELECT SignPlateID,SignPostID,SignPlateTypeID,SignColorTypeID,")
            cmdBuilder.Append("UpdateSignColorTypeID,PlateMaterialTypeID,UpdatePlateMaterialTypeID,")
            cmdBuilder.Append("SheetingMaterialTypeID,UpdateSheetingMaterialTypeID,SerialNumber,")
            cmdBuilder.Append("UpdateSerialNumber,MountPosition,UpdateMountPosition,Height,")
            cmdBuilder.Append("UpdateHeight,Orientation,UpdateOrientation,SignPlateBarCode,UpdateSignPlateBarCode,LegendDetail,UpdateLegendDetail,")
            cmdBuilder.Append("SignPlateSize,UpdateSignPlateSize,ConditionPlate,")
            cmdBuilder.Append("UpdateConditionPlate,ConditionVisibility,UpdateConditionVisibility,")
            cmdBuilder.Append("ConditionReflectivity,UpdateConditionReflectivity,ConditionOverall,")
            cmdBuilder.Append("UpdateConditionOverall,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("HistoricalRoadName,HistoricalLocation,Comment,UpdateComment,")
            ' SyncInsertFinished and SyncInsertError are themselves part of the selected row, so
            ' the server receives the row's current insert status along with its data.
            cmdBuilder.Append("Score1,UpdateScore1,Score2,UpdateScore2,Score3,UpdateScore3,IsControlSign,UpdateIsControlSign,SyncInsertFinished,SyncInsertError,")
            ' SignPlateID is selected a second time as OrgSignRatePlateID.
            cmdBuilder.Append("SignPlateID as OrgSignRatePlateID ")
            ' A null syncInsertFinished counts as 0, so never-attempted and previously failed
            ' inserts are both selected.
            cmdBuilder.Append("FROM SignPlates WHERE case when syncInsertFinished is null then 0 else syncInsertFinished end = 0 and insertFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            ' Clone keeps the table name SignPlates, which each chunk table carries when it is
            ' serialized for the service call.
            Dim oDT As New DataTable("SignPlates")
            Dim uploadDT As DataTable

            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' Cloned only after ImportNumber is added and filled, so the chunk tables have the key
            ' column.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPlateID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            ' Keyed on SignPlateID so that Rows.Find can reach a plate's status row from the chunk
            ' row.
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPlateID")}

            ' Example with 30 plates: the first pass sends indices 0 to 25 and leaves counter at
            ' 26; the second sends 26 to 29 and leaves counter at 52, ending the loop after two
            ' calls.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        ' ImportRow copies the row into uploadDT, so clearing uploadDT later does
                        ' not affect oDT.
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPlateID") = oDT.Rows(counter).Item("SignPlateID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' The plate chunk goes to UploadSignPlateInserts; the returned entries refer to
                ' plates by the ID field compared below.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPlateInserts(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                ' The first pre-processing entry in the array applies to every
                                ' plate in the chunk that has no earlier ID match, all receiving
                                ' the same message.
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPlateID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                    ' The per-record message comes from ErrorMessage, while the
                                    ' pre-processing case above uses PreProcessingErrorMessage.
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' Plates without an applicable entry are recorded as inserted, even when
                        ' other plates in the chunk failed.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                        Else
                            ' Only the return value is affected; the remaining plates still get
                            ' their outcome recorded.
                            success = False
                        End If
                    Next
                End If

                ' Raised per chunk with the last index covered and the number of plates selected
                ' for insert.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Needed because the adapter below has only an UpdateCommand and cannot process rows
            ' in the Added state.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            
            ' @id is Int for SignPlateID. Error text is sent through an NVarChar parameter
            ' declared with length 255.
            Dim cmdUpdate As New SqlCeCommand("update SignPlates set syncInsertFinished=@finished,syncInsertError=@error where SignPlateID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPlateID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' Runs only if every chunk call returned; any exception skips it, so no plate's insert
            ' outcome from this run is stored.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' The client may be faulted at this point; Finally decides between Abort and Close.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' False on any plate error or caught exception.
        Return success
    End Function

    ''' <summary>
    ''' Update cycle for SignPlates. It selects by updateFlag and syncUpdateFinished while keeping
    ''' the insert query's column list, including SyncInsertFinished and SyncInsertError, and writes
    ''' results to syncUpdateFinished and syncUpdateError.
    ''' </summary>
    Private Shared Function UploadPlateUpdates(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' When UploadSignPlates runs, the insert worker has normally stored a key already, so
            ' this branch is skipped.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to update. --------------
            'Get all records from database where update flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            cmdBuilder.Append("SELECT SignPlateID,SignPostID,SignPlateTypeID,SignColorTypeID,")
            cmdBuilder.Append("UpdateSignColorTypeID,PlateMaterialTypeID,UpdatePlateMaterialTypeID,")
            cmdBuilder.Append("SheetingMaterialTypeID,UpdateSheetingMaterialTypeID,SerialNumber,")
            cmdBuilder.Append("UpdateSerialNumber,MountPosition,UpdateMountPosition,Height,")
            cmdBuilder.Append("UpdateHeight,Orientation,UpdateOrientation,SignPlateBarCode,UpdateSignPlateBarCode,LegendDetail,UpdateLegendDetail,")
            cmdBuilder.Append("SignPlateSize,UpdateSignPlateSize,ConditionPlate,")
            cmdBuilder.Append("UpdateConditionPlate,ConditionVisibility,UpdateConditionVisibility,")
            cmdBuilder.Append("ConditionReflectivity,UpdateConditionReflectivity,ConditionOverall,")
            cmdBuilder.Append("UpdateConditionOverall,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("HistoricalRoadName,HistoricalLocation,Comment,UpdateComment,")
            cmdBuilder.Append("Score1,UpdateScore1,Score2,UpdateScore2,Score3,UpdateScore3,IsControlSign,UpdateIsControlSign,SyncInsertFinished,SyncInsertError,")
            cmdBuilder.Append("SignPlateID as OrgSignRatePlateID ")
            ' Only this WHERE differs from the plate insert query; the selected columns, including
            ' the insert status columns, are the same.
            cmdBuilder.Append("FROM SignPlates WHERE case when syncUpdateFinished is null then 0 else syncUpdateFinished end = 0 and updateFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("SignPlates")
            ' Fill opens and closes the shared connection on its own; no explicit Open is needed.
            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next

            'Configure the Update command
            Dim cmdUpdate As SqlCeCommand

            ' The status write-back targets syncUpdateFinished and syncUpdateError, keyed by
            ' SignPlateID.
            cmdUpdate = New SqlCeCommand("update SignPlates set syncUpdateFinished=@finished,syncUpdateError=@error where SignPlateID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPlateID"


            Dim daUpdate As New SqlCeDataAdapter()
            daUpdate.UpdateCommand = cmdUpdate

            ' Built from oDT after ImportNumber was stamped, so every chunk carries the key.
            Dim uploadDT As DataTable = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPlateID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPlateID")}

            ' Each pass sends up to 26 plates, from counter to counter + 25, until counter passes
            ' the row count.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPlateID") = oDT.Rows(counter).Item("SignPlateID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' The update chunk goes to UploadSignPlateUpdates; an empty returned array means
                ' every plate in the chunk is marked finished.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPlateUpdates(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                ' A pre-processing entry sets this plate's update as not finished
                                ' with the shared pre-processing message, without checking IDs.
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPlateID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' No applicable entry means the plate's update is recorded as finished.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Progress for the update pass; the total counts only plates selected for update.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Turns the added status rows into Modified rows, via SetModified below, so the
            ' UpdateCommand processes them.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Writes all update outcomes in one adapter call after the last chunk.
            daUpdate.Update(dtProcessed)


        Catch ex As ServiceModel.CommunicationException
            ' As in the other workers, the message box is the only report of the failure besides
            ' the False return.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' False if any plate update failed or an exception was caught.
        Return success
    End Function

    ''' <summary>
    ''' Delete cycle for SignPlates: rows with deleteFlag=1 and syncDeleteFinished not set are sent
    ''' to UploadSignPlateDeletes, and the outcomes go to syncDeleteFinished and syncDeleteError.
    ''' Local plate rows stay in the table.
    ''' </summary>
    Private Shared Function UploadPlateDeletes(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' Same stored key as the insert and update workers for plates.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to delete. --------------
            'Get all records from database where delete flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            cmdBuilder.Append("SELECT SignPlateID,SignPostID,SignPlateTypeID,SignColorTypeID,")
            cmdBuilder.Append("UpdateSignColorTypeID,PlateMaterialTypeID,UpdatePlateMaterialTypeID,")
            cmdBuilder.Append("SheetingMaterialTypeID,UpdateSheetingMaterialTypeID,SerialNumber,")
            cmdBuilder.Append("UpdateSerialNumber,MountPosition,UpdateMountPosition,Height,")
            cmdBuilder.Append("UpdateHeight,Orientation,UpdateOrientation,SignPlateBarCode,UpdateSignPlateBarCode,LegendDetail,UpdateLegendDetail,")
            cmdBuilder.Append("SignPlateSize,UpdateSignPlateSize,ConditionPlate,")
            cmdBuilder.Append("UpdateConditionPlate,ConditionVisibility,UpdateConditionVisibility,")
            cmdBuilder.Append("ConditionReflectivity,UpdateConditionReflectivity,ConditionOverall,")
            cmdBuilder.Append("UpdateConditionOverall,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("HistoricalRoadName,HistoricalLocation,Comment,UpdateComment,")
            cmdBuilder.Append("Score1,UpdateScore1,Score2,UpdateScore2,Score3,UpdateScore3,IsControlSign,UpdateIsControlSign,SyncInsertFinished,SyncInsertError,")
            cmdBuilder.Append("SignPlateID as OrgSignRatePlateID ")
            ' Selects pending deletes with the same column list as the plate insert and update
            ' queries.
            cmdBuilder.Append("FROM SignPlates WHERE case when syncDeleteFinished is null then 0 else syncDeleteFinished end = 0 and deleteFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("SignPlates")
            Dim uploadDT As DataTable

            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' The empty clone receives at most 26 plates per pass.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPlateID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPlateID")}

            ' Example with 52 plates: passes cover 0 to 25 and 26 to 51, counter ends at 52, and
            ' the loop stops after two calls.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPlateID") = oDT.Rows(counter).Item("SignPlateID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' Delete chunk call; the error entries refer to plates by ID or mark the chunk
                ' with pre-processing entries.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPlateDeletes(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                ' The pre-processing message is stored on every plate of the chunk
                                ' that this scan reaches before an ID match.
                                dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPlateID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("SignPlateID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' A plate without an applicable entry is recorded as deleted.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPlateID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Progress for deletes, measured against the plates selected for deletion.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Required before Update, because only an UpdateCommand is set on the adapter.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Writes to the delete status columns, keyed by SignPlateID as Int.
            Dim cmdUpdate As New SqlCeCommand("update SignPlates set syncDeleteFinished=@finished,syncDeleteError=@error where SignPlateID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPlateID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' One write-back for the whole run of deletes; skipped if any exception occurred
            ' earlier.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' Failure is reported through the message box and the False return; nothing is
            ' rethrown.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' True only when every plate delete went through and nothing threw.
        Return success
    End Function


    ''' <summary>
    ''' Upload Sign Plates to Server.
    ''' </summary>
    ''' <param name="adminID">The Admin ID for the uploading entity.</param>
    ''' <param name="userID">The User ID that is submitting the upload.</param>
    ''' <param name="password">The Password for the User ID that is submitting the upload.</param>
    ''' <returns>Boolean 'True' if successful, 'False' if not.</returns>
    Public Shared Function UploadSignPlates(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        ' Stays False unless inserts, updates and deletes for plates all return True.
        Dim success As Boolean = False
        
        ' Inserts first, then updates, then deletes; a False from any step skips the steps after
        ' it in this call.
        If UploadPlateInserts(adminID, userID, password) Then
            If UploadPlateUpdates(adminID, userID, password) Then
                If UploadPlateDeletes(adminID, userID, password) Then
                    success = True
                End If
            End If
        End If

        Return success
    End Function
#End Region

#Region "Sign Posts"
    ''' <summary>
    ''' Same cycle for SignPosts keyed by SignPostID. It calls UploadSignPostInserts and stores
    ''' outcomes in syncInsertFinished and syncInsertError.
    ''' </summary>
    Private Shared Function UploadPostInserts(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' The shared key ties the posts sent here to the plates and maintenance rows sent with
            ' the same stored value.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)
            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to insert. --------------
            'Get all records from database where insert flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            ' Unlike the plate queries, no sync status columns are selected for posts; the flag
            ' columns InsertFlag, UpdateFlag and DeleteFlag are.
            cmdBuilder.Append("SELECT SignPostID,RoadID,SignPostTypeID,")
            cmdBuilder.Append("UpdateSignPostTypeID,Milepost,UpdateMilepost,NumberOfPosts,")
            cmdBuilder.Append("UpdateNumberOfPosts,SideOfRoad,UpdateSideOfRoad,Offset,")
            cmdBuilder.Append("UpdateOffset,PostLength,UpdatePostLength,SignPostTreatmentTypeID,")
            cmdBuilder.Append("UpdateSignPostTreatmentTypeID,ConditionPost,UpdateConditionPost,")
            cmdBuilder.Append("LastInspection,UpdateLastInspection,InspectionInterval,")
            cmdBuilder.Append("UpdateInspectionInterval,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("X,UpdateX,Y,UpdateY,Z,UpdateZ,SpatialID,UpdateSpatialID,DistanceRequirement,")
            cmdBuilder.Append("UpdateDistanceRequirement,HistoricalRoadname,HistoricalLocation,")
            cmdBuilder.Append("Comment,UpdateComment,InsertFlag,UpdateFlag,DeleteFlag,")
            ' SignPostID is sent a second time as OrgSignRatePostID.
            cmdBuilder.Append("SignPostID as OrgSignRatePostID ")
            ' A null syncInsertFinished counts as not finished, so new and previously failed post
            ' inserts are selected.
            cmdBuilder.Append("FROM SignPosts WHERE case when syncInsertFinished is null then 0 else syncInsertFinished end = 0 and insertFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            ' The table name SignPosts is kept by the clone below and travels with each chunk.
            Dim oDT As New DataTable("SignPosts")
            Dim uploadDT As DataTable

            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' Empty clone with ImportNumber included, reused for every chunk.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPostID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            ' Keyed on SignPostID so status rows can be found from chunk rows.
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPostID")}

            ' Up to 26 posts per pass, indices counter through counter + 25.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPostID") = oDT.Rows(counter).Item("SignPostID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' One call per chunk of posts to UploadSignPostInserts.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPostInserts(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                ' A pre-processing entry reached first marks this post not
                                ' finished with the shared pre-processing message.
                                dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPostID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' A post without an applicable entry is recorded as inserted.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Progress for post inserts against the number of posts selected.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' AcceptChanges then SetModified makes every status row eligible for the
            ' UpdateCommand.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next


            ' Writes post insert outcomes, keyed by SignPostID as Int.
            Dim cmdUpdate As New SqlCeCommand("update SignPosts set syncInsertFinished=@finished,syncInsertError=@error where SignPostID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPostID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' Stored once after all chunks; an exception earlier means nothing from this run is
            ' stored.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' Reported to the user and turned into a False return.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' False on any post insert error or caught exception.
        Return success
    End Function

    ''' <summary>
    ''' Update cycle for SignPosts: selects by updateFlag and syncUpdateFinished, calls
    ''' UploadSignPostUpdates, and writes to syncUpdateFinished and syncUpdateError. As in the other
    ''' update workers, the command is configured before the loop but used after it.
    ''' </summary>
    Private Shared Function UploadPostUpdates(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' Reuses the key stored by an earlier worker when one exists.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to update. --------------
            'Get all records from database where update flag is true.

            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            cmdBuilder.Append("SELECT SignPostID,RoadID,SignPostTypeID,")
            cmdBuilder.Append("UpdateSignPostTypeID,Milepost,UpdateMilepost,NumberOfPosts,")
            cmdBuilder.Append("UpdateNumberOfPosts,SideOfRoad,UpdateSideOfRoad,Offset,")
            cmdBuilder.Append("UpdateOffset,PostLength,UpdatePostLength,SignPostTreatmentTypeID,")
            cmdBuilder.Append("UpdateSignPostTreatmentTypeID,ConditionPost,UpdateConditionPost,")
            cmdBuilder.Append("LastInspection,UpdateLastInspection,InspectionInterval,")
            cmdBuilder.Append("UpdateInspectionInterval,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("X,UpdateX,Y,UpdateY,Z,UpdateZ,SpatialID,UpdateSpatialID,DistanceRequirement,")
            cmdBuilder.Append("UpdateDistanceRequirement,HistoricalRoadname,HistoricalLocation,")
            cmdBuilder.Append("Comment,UpdateComment,InsertFlag,UpdateFlag,DeleteFlag,")
            cmdBuilder.Append("SignPostID as OrgSignRatePostID ")
            ' Only the WHERE clause differs from the post insert query.
            cmdBuilder.Append("FROM SignPosts WHERE case when syncUpdateFinished is null then 0 else syncUpdateFinished end = 0 and updateFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With


            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("SignPosts")
            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next

            'Configure the Update command
            Dim cmdUpdate As SqlCeCommand

            ' Targets the post update status columns; insert and delete outcomes are left as they
            ' are.
            cmdUpdate = New SqlCeCommand("update SignPosts set syncUpdateFinished=@finished,syncUpdateError=@error where SignPostID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPostID"


            Dim daUpdate As New SqlCeDataAdapter()
            daUpdate.UpdateCommand = cmdUpdate

            ' Cloned after the key was stamped, so each chunk includes ImportNumber.
            Dim uploadDT As DataTable = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPostID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPostID")}

            ' Same chunking as the other workers: 26 posts per pass, with the last pass holding
            ' whatever remains.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPostID") = oDT.Rows(counter).Item("SignPostID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' Sends the chunk to UploadSignPostUpdates on the client that stays open for the
                ' whole loop.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPostUpdates(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                ' Pre-processing entries apply to every post in the chunk that
                                ' this scan reaches before an ID match.
                                dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPostID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' No applicable entry means the post update is recorded as finished.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Converts added status rows to modified ones so the update-only adapter writes them.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Writes every post update outcome in one call after the loop.
            daUpdate.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' The catch blocks prevent the write-back, so posts sent before the failure are
            ' selected again next time.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' True only if no post update had an error and nothing threw.
        Return success
    End Function

    ''' <summary>
    ''' Delete cycle for SignPosts: deleteFlag with syncDeleteFinished not set selects the rows,
    ''' UploadSignPostDeletes receives them, and syncDeleteFinished and syncDeleteError record the
    ''' outcome. Local post rows are not removed.
    ''' </summary>
    Private Shared Function UploadPostDeletes(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        Dim success As Boolean = True
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' Same stored key as every other worker in the run.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            '-Get all rows to delete. --------------
            'Get all records from database where delete flag is true.
            Dim cmd As New SqlCeCommand()
            Dim cmdBuilder As New System.Text.StringBuilder
            cmdBuilder.Append("SELECT SignPostID,RoadID,SignPostTypeID,")
            cmdBuilder.Append("UpdateSignPostTypeID,Milepost,UpdateMilepost,NumberOfPosts,")
            cmdBuilder.Append("UpdateNumberOfPosts,SideOfRoad,UpdateSideOfRoad,Offset,")
            cmdBuilder.Append("UpdateOffset,PostLength,UpdatePostLength,SignPostTreatmentTypeID,")
            cmdBuilder.Append("UpdateSignPostTreatmentTypeID,ConditionPost,UpdateConditionPost,")
            cmdBuilder.Append("LastInspection,UpdateLastInspection,InspectionInterval,")
            cmdBuilder.Append("UpdateInspectionInterval,DateInstalled,UpdateDateInstalled,DateRemoved,")
            cmdBuilder.Append("X,UpdateX,Y,UpdateY,Z,UpdateZ,SpatialID,UpdateSpatialID,DistanceRequirement,")
            cmdBuilder.Append("UpdateDistanceRequirement,HistoricalRoadname,HistoricalLocation,")
            cmdBuilder.Append("Comment,UpdateComment,InsertFlag,UpdateFlag,DeleteFlag,")
            cmdBuilder.Append("SignPostID as OrgSignRatePostID ")
            ' Pending post deletes are selected with the same column list as inserts and updates.
            cmdBuilder.Append("FROM SignPosts WHERE case when syncDeleteFinished is null then 0 else syncDeleteFinished end = 0 and deleteFlag=1")
            With cmd
                .Connection = SignRateData.SignRateSQLConnection
                .CommandType = CommandType.Text
                .CommandText = cmdBuilder.ToString
            End With

            Dim da As New SqlCeDataAdapter(cmd)
            Dim oDT As New DataTable("SignPosts")
            Dim uploadDT As DataTable

            da.Fill(oDT)

            'Add the Import Number column
            oDT.Columns.Add("ImportNumber")

            'Set the Import Number to the upload key
            For Each row As DataRow In oDT.Rows
                row("ImportNumber") = String.Format(uploadKey.ToString)
            Next
            ' Empty clone used as the per-chunk buffer.
            uploadDT = oDT.Clone()

            '-Upload the rows (chunks of 25)
            Dim chunkSize As Int32 = 25
            Dim counter As Int32 = 0
            Dim totalProcessed As Int32 = 0

            'Create and configure data table to hold results of processing
            Dim dtProcessed As New DataTable()
            With dtProcessed.Columns
                .Add("SignPostID")
                .Add("syncFinished")
                .Add("syncError")
            End With
            dtProcessed.PrimaryKey = New DataColumn() {dtProcessed.Columns("SignPostID")}

            ' Example with 3 posts: one pass over indices 0 to 25 sends 3 rows and leaves counter
            ' at 26, ending the loop.
            Do While counter < oDT.Rows.Count
                uploadDT.Rows.Clear()

                Dim idx As Int32, tot As Int32
                idx = counter
                tot = counter + chunkSize

                For counter = idx To tot
                    If counter < oDT.Rows.Count Then
                        uploadDT.ImportRow(oDT.Rows(counter))

                        'Add new row to processed table and set error flag to false
                        Dim newRow As DataRow = dtProcessed.NewRow()
                        newRow("SignPostID") = oDT.Rows(counter).Item("SignPostID")
                        newRow("syncFinished") = False
                        newRow("syncError") = DBNull.Value
                        dtProcessed.Rows.Add(newRow)
                    End If
                Next

                ' Delete chunk call; the returned entries decide each post's recorded outcome.
                Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadSignPostDeletes(adminID, userIDEncrypted, passwordEncrypted, uploadDT, uploadKey.ToString)

                If processingErrors.Length < 1 Then
                    'No errors, everything must have gone through.  Set all rows processing flag to true.
                    For Each row As DataRow In uploadDT.Rows
                        dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                    Next
                Else
                    'Loop thru each record sent to server
                    For Each row As DataRow In uploadDT.Rows
                        Dim recordProcessedWithoutErrors As Boolean = False

                        'Check processing error array for ID
                        For i As Int32 = 0 To processingErrors.Length - 1
                            'Does ID match?  Does IsPreProcessingError = true?
                            If processingErrors(i).IsPreProcessingError = True Then
                                'record was not processed
                                dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                ' The pre-processing message is recorded on this post when such an
                                ' entry is reached before any ID match.
                                dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).PreProcessingErrorMessage
                                recordProcessedWithoutErrors = True
                                Exit For
                            Else
                                'Check to see if there is a record matching the ID and has an error
                                If processingErrors(i).ID = CInt(row("SignPostID")) Then
                                    'record was not processed
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = False
                                    dtProcessed.Rows.Find(row("SignPostID"))("syncError") = processingErrors(i).ErrorMessage
                                    recordProcessedWithoutErrors = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' A post without an applicable entry is recorded as deleted.
                        If recordProcessedWithoutErrors = False Then
                            dtProcessed.Rows.Find(row("SignPostID"))("syncFinished") = True
                        Else
                            success = False
                        End If
                    Next
                End If

                ' Progress for post deletes against the posts selected for deletion.
                RaiseEvent RecordsProcessed(counter - 1, oDT.Rows.Count)
            Loop

            ' Needed so the adapter, which has only an UpdateCommand, writes each status row.
            dtProcessed.AcceptChanges()

            For Each row As DataRow In dtProcessed.Rows
                row.SetModified()
            Next

            ' Writes delete outcomes, keyed by SignPostID as Int.
            Dim cmdUpdate As New SqlCeCommand("update SignPosts set syncDeleteFinished=@finished,syncDeleteError=@error where SignPostID=@id", SignRateData.SignRateSQLConnection)
            cmdUpdate.Parameters.Add("@finished", SqlDbType.Bit)
            cmdUpdate.Parameters("@finished").SourceColumn = "syncFinished"
            cmdUpdate.Parameters.Add("@error", SqlDbType.NVarChar, 255)
            cmdUpdate.Parameters("@error").SourceColumn = "syncError"
            cmdUpdate.Parameters.Add("@id", SqlDbType.Int)
            cmdUpdate.Parameters("@id").SourceColumn = "SignPostID"

            Dim daUpdates As New SqlCeDataAdapter()
            daUpdates.UpdateCommand = cmdUpdate
            ' Single write-back for the whole delete run.
            daUpdates.Update(dtProcessed)

        Catch ex As ServiceModel.CommunicationException
            ' Reported through a message box; the caller sees False.
            MessageBox.Show("Error Communicating with Server")
            success = False

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")
            success = False

        Catch ex2 As Exception
            MessageBox.Show("Error")
            success = False
        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' False on any post delete error or caught exception.
        Return success
    End Function


    ''' <summary>
    ''' Upload Sign Posts to Server.
    ''' </summary>
    ''' <param name="adminID">The Admin ID for the uploading entity.</param>
    ''' <param name="userID">The User ID that is submitting the upload.</param>
    ''' <param name="password">The Password for the User ID that is submitting the upload.</param>
    ''' <returns>Boolean 'True' if successful, 'False' if not.</returns>
    Public Shared Function UploadSignPosts(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        ' Stays False unless all three post workers succeed.
        Dim success As Boolean = False
        
        ' Short-circuits like the other public methods: later steps run only if the earlier ones
        ' returned True.
        If UploadPostInserts(adminID, userID, password) Then
            If UploadPostUpdates(adminID, userID, password) Then
                If UploadPostDeletes(adminID, userID, password) Then
                    success = True
                End If
            End If
        End If


        Return success
    End Function
#End Region

    ''' <summary>
    ''' Tell Sync Server to load imported data into main tables.
    ''' </summary>
    ''' <param name="adminID">The Admin ID for the uploading entity.</param>
    ''' <param name="userID">The User ID that is submitting the upload.</param>
    ''' <param name="password">The Password for the User ID that is submitting the upload.</param>
    ''' <returns>Boolean 'True' if successful, 'False' if not.</returns>
    Public Shared Function UploadImportNumber(ByVal adminID As Int32, ByVal userID As String, ByVal password As String) As Boolean
        ' Makes one service call that carries the key and credentials and no rows.
        Dim sr As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
        ' Set True only after the call returns; every catch below leaves it False.
        Dim success As Boolean = False

        Try
            '-Get the upload key for this run
            Dim uploadKey = UploadData.GetUploadKey
            ' If no key is stored, a new one is written here, and the service receives a key that
            ' no uploaded row carries.
            If uploadKey Is Nothing Then uploadKey = UploadData.SetUploadKey(userID)

            '-Get user and password encrypted
            Dim userIDEncrypted As String, passwordEncrypted As String
            userIDEncrypted = SignRateSettings.EncryptString128Bit(userID, "ENCRYPTION_KEY_PLACEHOLDER")
            passwordEncrypted = SignRateSettings.EncryptString128Bit(password, "ENCRYPTION_KEY_PLACEHOLDER")

            ' The returned entries are treated as messages only; no local status is written by
            ' this method.
            Dim processingErrors() As SignRate.ProcessingErrors = sr.UploadImportNumber(adminID, userIDEncrypted, passwordEncrypted, uploadKey.ToString)
            Dim sMsg As String = ""
            For i = 0 To processingErrors.Length - 1
                ' Builds one numbered line per entry from PreProcessingErrorMessage, for example
                ' two entries give "1. " plus the first message and "2. " plus the second on
                ' separate lines. The ID and ErrorMessage fields are not shown.
                sMsg = sMsg & String.Format("{0}. {1}", i + 1, processingErrors(i).PreProcessingErrorMessage) & vbCrLf
            Next

            success = True
            ' Any entry at all, even with an empty message, makes sMsg non-empty, since it holds
            ' at least "1. " and a line break, and turns the result False.
            If sMsg.Length > 0 Then
                MessageBox.Show(sMsg, "Error")
                success = False
            End If


        Catch ex As ServiceModel.CommunicationException
            ' No assignment here: success keeps its initial False.
            MessageBox.Show("Error Communicating with Server")

        Catch ex1 As TimeoutException
            MessageBox.Show("Timeout occurred connecting to Server")

        Catch ex2 As Exception
            MessageBox.Show("Error")

        Finally
            If sr.State = ServiceModel.CommunicationState.Faulted Then sr.Abort() Else sr.Close()
        End Try

        ' True only when the call returned an empty array.
        Return success
    End Function


    'Set the upload key
    'Format = MMddyyHH:mm:ss-UserID
    Private Shared Function SetUploadKey(ByVal userID As String) As Object
        ' The key is kept as a String but returned as Object, which matches GetUploadKey's return
        ' type.
        Dim key As String
        ' Now is read twice, so the date part and the time part come from two separate clock
        ' readings. HH gives a 24-hour clock.
        key = Format(Now, "MMddyy") & Format(Now, "HH:mm:ss") & "-" & userID

        ' There is no WHERE clause, so every row of _ApplicationProperties gets UploadStarted=1
        ' and the new key.
        Dim sqlCmd As New SqlCeCommand("update _ApplicationProperties set UploadStarted=1,UploadKey=@key", SignRateData.SignRateSQLConnection)
        sqlCmd.Parameters.AddWithValue("@key", key)

        Try
            ' The shared connection is opened explicitly here, because ExecuteNonQuery needs an
            ' open connection; Finally closes it again, so later adapter fills find it closed.
            sqlCmd.Connection.Open()

            sqlCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The exception is rethrown, so the Nothing assigned here is never returned; the
            ' calling worker's catch blocks turn the error into a message box and False.
            key = Nothing
            Throw ex
        Finally
            ' Closing in Finally leaves the shared connection closed on both paths.
            sqlCmd.Connection.Close()
        End Try

        ' Reached only when the update succeeded.
        Return key
    End Function

    ''' <summary>
    ''' Returns the stored key, or Nothing when the column is null, no row exists, or reading fails.
    ''' The upload methods treat Nothing as "create a new key".
    ''' </summary>
    Public Shared Function GetUploadKey() As Object
        Dim key As Object = Nothing

        ' No WHERE clause: when the table has several rows, the loop below keeps the value from
        ' the last row read.
        Dim sqlCmd As New SqlCeCommand("select UploadKey from _ApplicationProperties", SignRateData.SignRateSQLConnection)

        Try
            sqlCmd.Connection.Open()

            Dim sqlDR As SqlCeDataReader = sqlCmd.ExecuteReader
            ' Each row overwrites key, so a null in a later row resets it to Nothing even if an
            ' earlier row had a value.
            While sqlDR.Read
                If sqlDR("UploadKey") Is DBNull.Value Then
                    key = Nothing
                Else
                    key = sqlDR("UploadKey")
                End If
            End While

        Catch ex As Exception
            ' Errors are swallowed, so a read failure looks like a missing key and makes the
            ' caller write a fresh one.
            key = Nothing

        Finally
            ' Leaves the shared connection closed for the adapter fills that follow in the
            ' workers.
            sqlCmd.Connection.Close()

        End Try

        Return key
    End Function

    ''' <summary>
    ''' Returns True when no row in SignPosts, SignPlates or Maintenance still has an operation
    ''' pending. A row is pending when a flag is set but the matching finished bit is not 1.
    ''' </summary>
    Public Shared Function UploadFinished() As Boolean
        ' Starts True, so three empty results return True.
        Dim success As Boolean = True

        ' coalesce counts a null finished bit as 0, so a flagged row stays pending until its
        ' matching column is exactly 1. Rows with no flag set never count.
        Dim sqlCmdSignPosts As New SqlCeCommand("select * from signposts where (InsertFlag=1 and coalesce(syncInsertFinished,0) <> 1) or (UpdateFlag=1 and coalesce(syncUpdateFinished,0) <>1) or (DeleteFlag=1 and coalesce(syncDeleteFinished,0) <>1) ", SignRateData.SignRateSQLConnection)
        Dim sqlCmdSignPlates As New SqlCeCommand("select * from signplates where (InsertFlag=1 and coalesce(syncInsertFinished,0) <> 1) or (UpdateFlag=1 and coalesce(syncUpdateFinished,0) <>1) or (DeleteFlag=1 and coalesce(syncDeleteFinished,0) <>1) ", SignRateData.SignRateSQLConnection)
        Dim sqlCmdMaintenance As New SqlCeCommand("select * from maintenance where (InsertFlag=1 and coalesce(syncInsertFinished,0) <> 1) or (UpdateFlag=1 and coalesce(syncUpdateFinished,0) <>1) or (DeleteFlag=1 and coalesce(syncDeleteFinished,0) <>1) ", SignRateData.SignRateSQLConnection)


        ' One adapter is reused by swapping SelectCommand between fills; each Fill opens and
        ' closes the shared connection itself.
        Dim da As New SqlCeDataAdapter(sqlCmdSignPosts)
        Dim oDTSignPosts As New DataTable
        Dim oDTSignPlates As New DataTable
        Dim oDTMaintenance As New DataTable

        Try
            da.Fill(oDTSignPosts)
            ' The command must be swapped before each Fill, or the same posts query would fill
            ' every table.
            da.SelectCommand = sqlCmdSignPlates
            da.Fill(oDTSignPlates)
            da.SelectCommand = sqlCmdMaintenance
            da.Fill(oDTMaintenance)

            ' A single pending row in any of the three tables is enough to return False.
            If oDTSignPosts.Rows.Count > 0 OrElse oDTSignPlates.Rows.Count > 0 OrElse oDTMaintenance.Rows.Count > 0 Then
                success = False
            End If
        Catch ex As Exception
            ' A query failure also returns False, so False means either pending work or a state
            ' that could not be read.
            success = False
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Loads every flagged row of the three tables into one DataSet, whatever its sync status,
    ''' including rows already marked finished.
    ''' </summary>
    Public Shared Function GetAllChanges() As DataSet

        Dim ds As New DataSet
        Dim cmdPosts As New SqlCeCommand, cmdPlates As New SqlCeCommand, cmdMaintenance As New SqlCeCommand

        With cmdPosts
            ' Selects all columns of any post with at least one of the three flags set.
            .CommandText = "Select * from signposts where insertflag=1 or updateflag=1 or deleteflag=1"
            .CommandType = CommandType.Text
            .Connection = SignRateData.SignRateSQLConnection
        End With

        With cmdPlates
            .CommandText = "Select * from signplates where insertflag=1 or updateflag=1 or deleteflag=1"
            .CommandType = CommandType.Text
            .Connection = SignRateData.SignRateSQLConnection
        End With

        With cmdMaintenance
            .CommandText = "Select * from maintenance where insertflag=1 or updateflag=1 or deleteflag=1"
            .CommandType = CommandType.Text
            .Connection = SignRateData.SignRateSQLConnection
        End With

        ' One adapter serves all three queries; its SelectCommand is replaced before each Fill.
        Dim da As New SqlCeDataAdapter

        Try
            da.SelectCommand = cmdPosts
            ' Each Fill adds a table named by its second argument, giving SignPosts, SignPlates
            ' and Maintenance in the same DataSet.
            da.Fill(ds, "SignPosts")
            da.SelectCommand = cmdPlates
            da.Fill(ds, "SignPlates")
            da.SelectCommand = cmdMaintenance
            da.Fill(ds, "Maintenance")
        Catch ex As Exception
            ' On any failure the whole DataSet is discarded, so no partial results are returned.
            ds = Nothing
        End Try

        ' Callers must check for Nothing before reading tables from the result.
        Return ds
    End Function

End Class
