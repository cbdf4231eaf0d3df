' Downloads sign, road, lookup and maintenance data from a WCF service into a local SQL Server
' Compact database. DownloadSignPlates, DownloadSignPosts, DownloadReferencePoints,
' DownloadRoadLog and DownloadLookups each encrypt the credentials, call one service operation
' that returns a DataSet, empty the matching local tables with ClearSQLTable, rename the returned
' tables to their enum member names and pass each one to InsertIntoSQLTable. DownloadMaintenance
' first fetches the maintenance row IDs. It then starts five threads running GetMaintenanceChunks
' over separate RowNum ranges, and their inserts take turns on the one shared SignRateData
' connection. Communication and timeout failures are shown in message boxes rather than thrown.
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports SignRateClassLib

''' <summary>
''' Has only shared members; the one piece of state they use in common is
''' SignRateData.SignRateSQLConnection.
''' </summary>
Public Class DownloadData
	Private Delegate Sub DownloadMaintenanceChunksDelegate(ByVal id As Integer, ByVal userid As String, ByVal password As String, ByRef maintIDs As DataSet, ByVal minID As Integer, ByVal maxID As Integer, ByVal threadNum As Integer)

	''' <summary>
	''' Each member's position is the index of its table in the DataSet returned by GetLookups, and
	''' its name is the local table name. DownloadLookups uses a member both as the Tables index and
	''' as the new TableName, so reordering members changes which downloaded table lands in which
	''' local table.
	''' </summary>
	Public Enum LookupTableIndex
		SignPostTreatmentType
		SignSizeType
		SheetingMaterialType
		PlateMaterialType
		SignColorType
		SignPlateType
		SignPostType
		JurisdictionType
		StateBARSCodes
		LocalBARSCodes
		RequestByType
		MaintenanceActivityReasonType
		MaintenanceActivityNumbers
		ActivityNumbers_InventoryType
		MaintenanceRequestBy
	End Enum

	''' <summary>
	''' Positions match the table order in the GetReferencePoints DataSet, and names are the local
	''' table names, in the same way as LookupTableIndex.
	''' </summary>
	Public Enum ReferencePointTableIndex
		ReferencePointNode
		RoadReferencePointNode
		SignLocation
	End Enum

	''' <summary>
	''' The single member is index 0 of the GetSignPosts DataSet and the name of the local table.
	''' </summary>
	Public Enum SignPostTableIndex
		SignPosts
	End Enum

	''' <summary>
	''' The single member is index 0 of the GetSignPlates DataSet and the name of the local table.
	''' </summary>
	Public Enum SignPlateTableIndex
		SignPlates
	End Enum

	''' <summary>
	''' The single member is index 0 of the GetMaintenance DataSet and the name of the local table.
	''' </summary>
	Public Enum MaintenanceTableIndex
		Maintenance
	End Enum

	''' <summary>
	''' Positions match the table order in the GetRoadLog DataSet, and names are the local table
	''' names.
	''' </summary>
	Public Enum RoadLogTableIndex
		RoadMaster
		Roadlog
	End Enum

	''' <summary>
	''' Thread entry point that walks one RowNum range in blocks. For each block it sends that
	''' block's IDs to GetMaintenance as XML and inserts the returned maintenance rows locally. Any
	''' exception ends this worker's remaining blocks and is reported in a message box, while the
	''' other workers keep running.
	''' </summary>
	Private Shared Sub GetMaintenanceChunks(ByVal obj As Object)
		Try
			Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

			' The element order must match the args arrays built in DownloadMaintenance: admin ID,
			' encrypted user ID, encrypted password, this worker's own copy of the ID DataSet,
			' then the first and last RowNum.
			Dim valueArray() As Object = CType(obj, Object())
			'create variables from passed object
			Dim id As Integer = CInt(valueArray(0))
			Dim userID As String = CStr(valueArray(1))
			Dim password As String = CStr(valueArray(2))
			Dim maintIDs As DataSet = CType(valueArray(3), DataSet)
			Dim minID As Integer = CInt(valueArray(4))
			Dim maxID As Integer = CInt(valueArray(5))
			'set loop to lowerBound passed in
			Dim x As Integer = minID
			'choose block size 10,000
			Dim blockSize As Integer = 10000
			'if upper bound is > then lenght of the table set it to number of rows in the table
			If maxID > maintIDs.Tables(0).Rows.Count Then maxID = maintIDs.Tables(0).Rows.Count
			Console.WriteLine(String.Format("------ Started insert of records {0} thru {1} at {2}", minID, maxID, Now.ToLongTimeString()))
			' Blocks include both ends. With minID 0 and maxID 25000 the filters are 0-10000 and
			' 10001-20001. Then blockSize is cut to 4998, giving 20002-25000, after which x is
			' 25001 and the loop ends.
			Do While x <= maxID
				' A fresh client is used for each block and closed at the end of the iteration, so
				' every GetMaintenance call gets its own channel.
				service = New SignRateServiceClient("BasicHttpBinding_ISignRateService")
				Dim dsMaint As DataSet
				'build xml of maint rows to download
				Dim xml As String = String.Empty
				Dim view As New DataView(maintIDs.Tables(0))
				Dim tableMaintIDs As DataTable = maintIDs.Tables(0)

				'set the block size to the remaining rows if the block size is greater
				If x + blockSize > maxID Then blockSize = maxID - x

				' The ID table must have a RowNum column, and the filter keeps only the IDs of
				' this block.
				view.RowFilter = String.Format("RowNum >= {0} and RowNum <= {1}", x, x + blockSize)
				Dim sw As New System.IO.StringWriter
				Dim tabletoWrite = view.ToTable()
				' With every column mapped to an attribute, WriteXml writes each row as one
				' element carrying its values as attributes; IgnoreSchema leaves out the inline
				' schema, so only the data reaches the service.
				For Each col As DataColumn In tabletoWrite.Columns
					col.ColumnMapping = MappingType.Attribute
				Next
				tabletoWrite.WriteXml(sw, XmlWriteMode.IgnoreSchema)
				xml = sw.ToString
				tableMaintIDs = Nothing

				' The service returns the maintenance records for the IDs listed in xml.
				dsMaint = service.GetMaintenance(id, userID, password, xml)
				' InsertIntoSQLTable takes the local table name from TableName, so the returned
				' table gets the enum name.
				dsMaint.Tables(MaintenanceTableIndex.Maintenance).TableName = MaintenanceTableIndex.Maintenance.ToString()
				' All five workers insert through the one shared connection, and the lock stops
				' them from opening, using or closing it at the same time.
				SyncLock SignRateData.SignRateSQLConnection
					InsertIntoSQLTable(dsMaint.Tables(MaintenanceTableIndex.Maintenance))
				End SyncLock

				Console.WriteLine(String.Format("** Inserted records {0} thru {1} at {2}", x, x + blockSize, Now.ToLongTimeString()))

				'move the loop past the inserted block
				x = x + blockSize + 1
				service.Close()
			Loop
			Console.WriteLine(String.Format("------ Finished insert of records {0} thru {1} at {2}", minID, maxID, Now.ToLongTimeString()))
		Catch ex As Exception
			MessageBox.Show("Error inserting maintenance:" & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Replaces the local maintenance rows for the date range. The local table is emptied only
	''' after GetMaintenanceIDs succeeds, so a failed ID call leaves the existing rows in place. A
	''' worker that fails leaves the rest of its range out of the table.
	''' </summary>
	Public Shared Function DownloadMaintenance(ByVal adminID As Integer, ByVal userID As String, ByVal password As String, ByVal beginDate As Date, ByVal endDate As Date) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.apps.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			' The service gets the credentials only in encrypted form, and every worker reuses
			' these same encrypted strings.
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			'Download maintenance IDs
			Dim dsMaint As DataSet = service.GetMaintenanceIDs(adminID, userIDEncrypted, passwordEncrypted, beginDate, endDate)
			' The client for the ID call is finished before the workers start, and each worker
			' creates its own clients.
			service.Close()

			'delete existing data
			ClearSQLTable(MaintenanceTableIndex.Maintenance.ToString)
			' The rows are split into five sections, rounded up. With 23 rows sectionSize is 5,
			' and the ranges below become 0-5, 6-11, 12-17, 18-23 and 24-29. The fifth worker
			' clamps its end to 23, so its loop never runs.
			Dim sectionSize = CInt(Math.Ceiling(dsMaint.Tables(0).Rows.Count / 5))
			Dim x As Integer = 0
			Dim threadWorker As New System.Threading.Thread(AddressOf GetMaintenanceChunks)
			Dim args(5) As Object
			args(0) = adminID
			args(1) = userIDEncrypted
			args(2) = passwordEncrypted
			' Each worker filters a copy of its own: building a view's index on one shared table from
			' several threads is not safe.
			args(3) = dsMaint.Copy()
			args(4) = x
			args(5) = sectionSize
			threadWorker.Start(args)

			' x moves past the previous upper bound, so consecutive ranges never overlap. From
			' here on each upper bound is x + sectionSize.
			x = x + sectionSize + 1
			Dim threadWorker2 As New System.Threading.Thread(AddressOf GetMaintenanceChunks)
			Dim args2(5) As Object
			args2(0) = adminID
			args2(1) = userIDEncrypted
			args2(2) = passwordEncrypted
			args2(3) = dsMaint.Copy()
			args2(4) = x
			args2(5) = x + sectionSize
			threadWorker2.Start(args2)

			x = x + sectionSize + 1
			Dim threadWorker3 As New System.Threading.Thread(AddressOf GetMaintenanceChunks)
			Dim args3(5) As Object
			args3(0) = adminID
			args3(1) = userIDEncrypted
			args3(2) = passwordEncrypted
			args3(3) = dsMaint.Copy()
			args3(4) = x
			args3(5) = x + sectionSize
			threadWorker3.Start(args3)

			x = x + sectionSize + 1
			Dim threadWorker4 As New System.Threading.Thread(AddressOf GetMaintenanceChunks)
			Dim args4(5) As Object
			args4(0) = adminID
			args4(1) = userIDEncrypted
			args4(2) = passwordEncrypted
			args4(3) = dsMaint.Copy()
			args4(4) = x
			args4(5) = x + sectionSize
			threadWorker4.Start(args4)


			x = x + sectionSize + 1
			Dim threadWorker5 As New System.Threading.Thread(AddressOf GetMaintenanceChunks)
			Dim args5(5) As Object
			args5(0) = adminID
			args5(1) = userIDEncrypted
			args5(2) = passwordEncrypted
			args5(3) = dsMaint.Copy()
			args5(4) = x
			args5(5) = x + sectionSize
			threadWorker5.Start(args5)
			' Polls until all five threads have ended, so neither the return nor the Finally block
			' runs before every worker is done.
			While threadWorker.IsAlive Or threadWorker2.IsAlive Or threadWorker3.IsAlive Or threadWorker4.IsAlive Or threadWorker5.IsAlive
				'Wait until threads finished
			End While

		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			' A client faulted by a failed call can only be aborted; Close would throw over the handled error.
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function


	''' <summary>
	''' Replaces the local SignPlates table with the plates the service returns for the type and
	''' color filters. The table is cleared only after GetSignPlates returns, so a failed call keeps
	''' the existing rows. Exceptions other than communication and timeout errors propagate after
	''' the client is closed or aborted.
	''' </summary>
	Public Shared Function DownloadSignPlates(ByVal adminID As Integer, ByVal userID As String, ByVal password As String, ByVal PlateTypeFilter As String, ByVal PlateColorFilter As String) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.apps.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			Dim dsSignPlates As DataSet = service.GetSignPlates(adminID, userIDEncrypted, passwordEncrypted, PlateTypeFilter, PlateColorFilter)
			ClearSQLTable(SignPlateTableIndex.SignPlates.ToString())
			' InsertIntoSQLTable uses TableName as the local table name, so the downloaded table
			' must carry the enum's name.
			dsSignPlates.Tables(SignPlateTableIndex.SignPlates).TableName = SignPlateTableIndex.SignPlates.ToString
			InsertIntoSQLTable(dsSignPlates.Tables(SignPlateTableIndex.SignPlates))

		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function

	''' <summary>
	''' Follows the same flow as DownloadSignPlates, filtered by MaintDistFilter and writing to the
	''' SignPosts table.
	''' </summary>
	Public Shared Function DownloadSignPosts(ByVal adminID As Integer, ByVal userID As String, ByVal password As String, ByVal MaintDistFilter As String) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.apps.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			Dim dsSignPosts As DataSet = service.GetSignPosts(adminID, userIDEncrypted, passwordEncrypted, MaintDistFilter)
			ClearSQLTable(SignPostTableIndex.SignPosts.ToString())
			dsSignPosts.Tables(SignPostTableIndex.SignPosts).TableName = SignPostTableIndex.SignPosts.ToString
			InsertIntoSQLTable(dsSignPosts.Tables(SignPostTableIndex.SignPosts))


		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function

	''' <summary>
	''' Replaces three local tables from one GetReferencePoints DataSet, whose tables are matched by
	''' position to ReferencePointTableIndex. All three tables are cleared before any of them is
	''' inserted.
	''' </summary>
	Public Shared Function DownloadReferencePoints(ByVal adminID As Integer, ByVal userID As String, ByVal password As String) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.apps.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			Dim dsReferencePoint As DataSet = service.GetReferencePoints(adminID, userIDEncrypted, passwordEncrypted)

			ClearSQLTable(ReferencePointTableIndex.ReferencePointNode.ToString)
			ClearSQLTable(ReferencePointTableIndex.RoadReferencePointNode.ToString)
			ClearSQLTable(ReferencePointTableIndex.SignLocation.ToString)

			dsReferencePoint.Tables(ReferencePointTableIndex.ReferencePointNode).TableName = ReferencePointTableIndex.ReferencePointNode.ToString
			dsReferencePoint.Tables(ReferencePointTableIndex.RoadReferencePointNode).TableName = ReferencePointTableIndex.RoadReferencePointNode.ToString
			dsReferencePoint.Tables(ReferencePointTableIndex.SignLocation).TableName = ReferencePointTableIndex.SignLocation.ToString

			'insert tables into sql
			InsertIntoSQLTable(dsReferencePoint.Tables(ReferencePointTableIndex.ReferencePointNode))
			InsertIntoSQLTable(dsReferencePoint.Tables(ReferencePointTableIndex.RoadReferencePointNode))
			InsertIntoSQLTable(dsReferencePoint.Tables(ReferencePointTableIndex.SignLocation))

		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function


	''' <summary>
	''' Replaces the RoadMaster and Roadlog tables from the GetRoadLog DataSet, matched by position
	''' to RoadLogTableIndex.
	''' </summary>
	Public Shared Function DownloadRoadLog(ByVal adminID As Integer, ByVal userID As String, ByVal password As String) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.apps.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			Dim dsRoadLog As DataSet = service.GetRoadLog(adminID, userIDEncrypted, passwordEncrypted)

			ClearSQLTable(RoadLogTableIndex.RoadMaster.ToString)
			ClearSQLTable(RoadLogTableIndex.Roadlog.ToString)
			dsRoadLog.Tables(RoadLogTableIndex.RoadMaster).TableName = RoadLogTableIndex.RoadMaster.ToString
			dsRoadLog.Tables(RoadLogTableIndex.Roadlog).TableName = RoadLogTableIndex.Roadlog.ToString

			InsertIntoSQLTable(dsRoadLog.Tables(RoadLogTableIndex.RoadMaster))
			InsertIntoSQLTable(dsRoadLog.Tables(RoadLogTableIndex.Roadlog))

		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function

	''' <summary>
	''' Replaces all fifteen lookup tables from GetLookups. The clear, rename and insert lists each
	''' name every LookupTableIndex member, so a new member needs an entry in all three.
	''' </summary>
	Public Shared Function DownloadLookups(ByVal adminID As Integer, ByVal userID As String, ByVal password As String) As Boolean

		Dim address As New System.ServiceModel.EndpointAddress("http://www.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			Dim dsLookups As DataSet = service.GetLookups(adminID, userIDEncrypted, passwordEncrypted)

			'clear all the existing data in the tables
			ClearSQLTable(LookupTableIndex.ActivityNumbers_InventoryType.ToString)
			ClearSQLTable(LookupTableIndex.LocalBARSCodes.ToString)
			ClearSQLTable(LookupTableIndex.MaintenanceActivityNumbers.ToString)
			ClearSQLTable(LookupTableIndex.MaintenanceActivityReasonType.ToString)
			ClearSQLTable(LookupTableIndex.MaintenanceRequestBy.ToString)
			ClearSQLTable(LookupTableIndex.PlateMaterialType.ToString)
			ClearSQLTable(LookupTableIndex.RequestByType.ToString)
			ClearSQLTable(LookupTableIndex.SheetingMaterialType.ToString)
			ClearSQLTable(LookupTableIndex.SignColorType.ToString)
			ClearSQLTable(LookupTableIndex.SignPlateType.ToString)
			ClearSQLTable(LookupTableIndex.SignPostTreatmentType.ToString)
			ClearSQLTable(LookupTableIndex.SignPostType.ToString)
			ClearSQLTable(LookupTableIndex.SignSizeType.ToString)
			ClearSQLTable(LookupTableIndex.StateBARSCodes.ToString)
			ClearSQLTable(LookupTableIndex.JurisdictionType.ToString)

			'rename each table so they correspond with current table objects and enumerations
			dsLookups.Tables(LookupTableIndex.ActivityNumbers_InventoryType).TableName = LookupTableIndex.ActivityNumbers_InventoryType.ToString
			dsLookups.Tables(LookupTableIndex.JurisdictionType).TableName = LookupTableIndex.JurisdictionType.ToString
			dsLookups.Tables(LookupTableIndex.LocalBARSCodes).TableName = LookupTableIndex.LocalBARSCodes.ToString
			dsLookups.Tables(LookupTableIndex.MaintenanceActivityNumbers).TableName = LookupTableIndex.MaintenanceActivityNumbers.ToString
			dsLookups.Tables(LookupTableIndex.MaintenanceActivityReasonType).TableName = LookupTableIndex.MaintenanceActivityReasonType.ToString
			dsLookups.Tables(LookupTableIndex.MaintenanceRequestBy).TableName = LookupTableIndex.MaintenanceRequestBy.ToString
			dsLookups.Tables(LookupTableIndex.PlateMaterialType).TableName = LookupTableIndex.PlateMaterialType.ToString
			dsLookups.Tables(LookupTableIndex.RequestByType).TableName = LookupTableIndex.RequestByType.ToString
			dsLookups.Tables(LookupTableIndex.SheetingMaterialType).TableName = LookupTableIndex.SheetingMaterialType.ToString
			dsLookups.Tables(LookupTableIndex.SignColorType).TableName = LookupTableIndex.SignColorType.ToString
			dsLookups.Tables(LookupTableIndex.SignPlateType).TableName = LookupTableIndex.SignPlateType.ToString
			dsLookups.Tables(LookupTableIndex.SignPostTreatmentType).TableName = LookupTableIndex.SignPostTreatmentType.ToString
			dsLookups.Tables(LookupTableIndex.SignPostType).TableName = LookupTableIndex.SignPostType.ToString
			dsLookups.Tables(LookupTableIndex.SignSizeType).TableName = LookupTableIndex.SignSizeType.ToString
			dsLookups.Tables(LookupTableIndex.StateBARSCodes).TableName = LookupTableIndex.StateBARSCodes.ToString

			'insert tables into sql
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.ActivityNumbers_InventoryType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.JurisdictionType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.LocalBARSCodes))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.MaintenanceActivityNumbers))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.MaintenanceActivityReasonType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.MaintenanceRequestBy))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.PlateMaterialType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.RequestByType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SheetingMaterialType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SignColorType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SignPlateType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SignPostTreatmentType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SignPostType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.SignSizeType))
			InsertIntoSQLTable(dsLookups.Tables(LookupTableIndex.StateBARSCodes))

		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
	End Function

	''' <summary>
	''' Returns the filter options DataSet, or Nothing when a communication or timeout error was
	''' shown, so callers must handle Nothing.
	''' </summary>
	Public Shared Function DownloadFilterOptions(ByVal adminID As Integer, ByVal userID As String, ByVal password As String) As DataSet

		Dim address As New System.ServiceModel.EndpointAddress("http://www.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
		Dim dsFilters As DataSet = Nothing

		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			'Download filter options
			dsFilters = service.GetDownloadFilters(adminID, userIDEncrypted, passwordEncrypted)


		Catch ex As System.ServiceModel.CommunicationException
			MessageBox.Show("Error Communicating with Server")

		Catch ex As System.TimeoutException
			MessageBox.Show("Timeout occurred connecting to Server")

		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()

		End Try
		Return dsFilters
	End Function

	Private Shared Sub ClearTable(ByVal tableName As String)

		Dim sqlCommand As New OleDbCommand($"delete from {tableName}")
		With sqlCommand
			.Connection = New OleDbConnection(SignRateData.ConnectionString)
			.CommandType = CommandType.Text
		End With
		Try
			sqlCommand.Connection.Open()
			sqlCommand.ExecuteNonQuery()
		Catch ex As Exception
			MessageBox.Show($"Error deleting from {tableName}")
		Finally
			sqlCommand.Connection.Close()
		End Try
	End Sub

	''' <summary>
	''' Deletes every row of the named local table through the shared connection, opening it for
	''' this one command and closing it in Finally. The name goes into the SQL text as it is, so it
	''' must be a plain table name; callers in this class pass enum names. Failures show a message
	''' and are not rethrown, so an insert that follows still runs.
	''' </summary>
	Public Shared Sub ClearSQLTable(ByVal tableName As String)

		Dim sqlCommand As New SqlCeCommand($"delete from {tableName}")
		With sqlCommand
			.Connection = SignRateData.SignRateSQLConnection
			.CommandType = CommandType.Text
		End With
		Try
			sqlCommand.Connection.Open()
			sqlCommand.ExecuteNonQuery()
		Catch ex As Exception
			MessageBox.Show($"Error deleting from {tableName}")
		Finally
			sqlCommand.Connection.Close()
		End Try
	End Sub

	''' <summary>
	''' Inserts every row of table into the local table with the same name. A select over that table
	''' lets SqlCeCommandBuilder derive a matching insert, and copies of the rows are then sent
	''' through the adapter. The local table must exist and have a column for each column name in
	''' table.
	''' </summary>
	Public Shared Sub InsertIntoSQLTable(ByVal table As DataTable)
		Dim values(table.Columns.Count) As Object   'hack
		Dim columnsString As String = "select"
		' Builds a format such as "select {0}, {1}" with the bracketed names held in values. For
		' columns ID and Name in SignPosts the command becomes "select [ID], [Name] from
		' SignPosts". The brackets let names with spaces or reserved words work.
		For x = 0 To table.Columns.Count - 1
			columnsString &= $" {{{x}}},"
			values(x) = $"[{table.Columns.Item(x).ColumnName}]"
		Next
		columnsString = columnsString.Remove(columnsString.Length - 1) & " from " & table.TableName

		Dim sqlCommand As New SqlCeCommand(String.Format(columnsString, values))
		With sqlCommand
			.Connection = SignRateData.SignRateSQLConnection
			.CommandType = CommandType.Text
		End With
		Dim dataAdapter As New System.Data.SqlServerCe.SqlCeDataAdapter(sqlCommand)
		Dim cb As SqlCeCommandBuilder = New SqlCeCommandBuilder(dataAdapter)
		' The builder reads the schema returned by the select to create an insert with one
		' parameter per column.
		dataAdapter.InsertCommand = cb.GetInsertCommand()

		'copy the rows into a cloned table so each is inserted as a new row
		Dim tableToInsert As DataTable = table.Clone
		' Update sends only rows whose RowState is Added to the InsertCommand, and rows added
		' through NewRow and Rows.Add are in that state whatever the source rows' state was.
		For Each row As DataRow In table.Rows
			Dim rowToAdd = tableToInsert.NewRow
			For Each col As DataColumn In table.Columns
				rowToAdd(col.ColumnName) = row(col.ColumnName)
			Next
			tableToInsert.Rows.Add(rowToAdd)
		Next
		Try
			' The adapter opens the shared connection if it is closed and closes it again
			' afterwards. On an error Update stops at the failing row, so rows before it stay
			' inserted and the message box is the only sign of the failure.
			dataAdapter.Update(tableToInsert)
		Catch ex As Exception
			MessageBox.Show($"Error inserting into table {table.TableName}.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Asks the service whether the credentials are valid for adminID. On any exception it shows
	''' the message and inner exception, and the result stays False.
	''' </summary>
	Public Shared Function ValidateUser(ByVal adminID As Integer, ByVal userID As String, ByVal password As String) As Boolean
		Dim address As New System.ServiceModel.EndpointAddress("http://www.agency.example/wcf/signrate_service.svc")
		Dim service As New SignRateServiceClient("BasicHttpBinding_ISignRateService")
		Dim result As Boolean = False
		Try
			Dim userIDEncrypted As String = SignRateSettings.EncryptString128Bit(userID, "<ENCRYPTION_KEY>")
			Dim passwordEncrypted As String = SignRateSettings.EncryptString128Bit(password, "<ENCRYPTION_KEY>")
			result = service.ValidateUser(adminID, userIDEncrypted, passwordEncrypted)
		Catch ex As Exception
			MessageBox.Show($"Error Message: {ex.Message}{vbCrLf}{vbCrLf}Inner Exception:{ex.InnerException}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			If service.State = System.ServiceModel.CommunicationState.Faulted Then service.Abort() Else service.Close()
		End Try
		Return result
	End Function

End Class

''' <summary>
''' Message contract for the GetRoadLog operation. The three body members are written inside a
''' GetRoadLog wrapper element in the sequence set by Order, and IsNullable lets a null user ID or
''' password be sent as an explicit nil element.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="GetRoadLog", WrapperNamespace:="http://SignRateService", IsWrapped:=True)> _
Public Class GetRoadLogRequest

	Public Sub New()
		MyBase.New()
	End Sub

	<System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)> _
	Public AdminUnitLicenseID As Integer
	<System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1), _
System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
	Public userID As String
	<System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2), _
	System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
	Public password As String

	''' <summary>
	''' Fills the three body members in contract order.
	''' </summary>
	Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String)
		MyBase.New()
		Me.AdminUnitLicenseID = AdminUnitLicenseID
		Me.userID = userID
		Me.password = password
	End Sub
End Class

''' <summary>
''' Response contract whose wrapper holds one GetRoadLogResult element carrying the returned
''' DataSet; a null DataSet is sent as a nil element.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
System.ServiceModel.MessageContractAttribute(WrapperName:="GetRoadLogResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=True)> _
Public Class GetRoadLogResponse

	Public Sub New()
		MyBase.New()
	End Sub

	<System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0), _
	System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
	Public GetRoadLogResult As System.Data.DataSet

	Public Sub New(ByVal GetRoadLogResult As System.Data.DataSet)
		MyBase.New()
		Me.GetRoadLogResult = GetRoadLogResult
	End Sub
End Class
