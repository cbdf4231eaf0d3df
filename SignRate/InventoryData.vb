''' <summary>
''' Data storage class for inventory items.
''' </summary>
Public MustInherit Class InventoryData
    Implements IInventory

    ''' <summary>
    ''' Get the DataSet object containing information on the inventory item.
    ''' </summary>
    ''' <value>Returns the DataSet that contains information on the inventory item.</value>
    ''' <returns>Returns a DataSet that contains information on the inventory item.</returns>
    Public MustOverride ReadOnly Property DataSet() As DataSet _
    Implements IInventory.DataSet

    ''' <summary>
    ''' The name of the FeatureKey that matches the descendent.
    ''' </summary>
    ''' <value>Property cannot be set</value>
    ''' <returns>Returns a String containing the feature key.</returns>
    Public MustOverride ReadOnly Property FeatureKey() As String _
    Implements IInventory.FeatureKey

    ''' <summary>
    ''' Save the inventory item.
    ''' </summary>
    Public MustOverride Sub Save() _
    Implements IInventory.Save

    ''' <summary>
    ''' Clear the information stored in the DataSet. This clear will retain
    ''' the RoadNumber.
    ''' </summary>
    Public Overridable Sub Clear() _
    Implements IInventory.Clear
        Try
            ' Read before the table is cleared, since clearing discards it. Throws if there is no
            ' row or RoadNumber is null, leaving the table unchanged.
            Dim RoadNumber As Integer = CInt(DataSet.Tables(0).Rows(0).Item("RoadNumber"))
            With DataSet.Tables(0)
                .Clear()
                ' Clearing leaves no rows, so a fresh row 0 is added; every other column gets its
                ' default.
                .Rows.Add(.NewRow)
                .Rows(0).Item("RoadNumber") = RoadNumber
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clone the inventory item. This results in an unstored item of the same
    ''' values in the current inventory item. This new object will NOT have an inventory 
    ''' ID yet.
    ''' </summary>
    Public Overridable Sub Clone() _
    Implements IInventory.Clone
        Try
            Dim oValues As Object()
            With DataSet.Tables(0)
                ' Values are copied out first because Clear discards the row.
                oValues = .Rows(0).ItemArray
                .Clear()
                ' The added row is in the Added state, so the next Save stores it as a new item.
                .Rows.Add(.NewRow)
                .Rows(0).ItemArray = oValues

                ' Each column is checked because not every item kind's table has location or
                ' install-date columns.
                If .Columns.Contains("RoadLogID") Then .Rows(0).Item("RoadLogID") = DBNull.Value
                If .Columns.Contains("Milepost") Then .Rows(0).Item("Milepost") = DBNull.Value
                If .Columns.Contains("FromMilepost") Then .Rows(0).Item("FromMilepost") = DBNull.Value
                If .Columns.Contains("ToMilepost") Then .Rows(0).Item("ToMilepost") = DBNull.Value
                If .Columns.Contains("DateInstalled") Then .Rows(0).Item("DateInstalled") = DBNull.Value
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Delete the inventory item from the database.
    ''' </summary>
    ''' <exception cref="System.Exception">An error occured trying to delete the inventory item.</exception>
    Public Overridable Sub Delete() _
    Implements IInventory.Delete
        Try
            ' This only marks row 0 for deletion; Save sends the deletion to the database.
            DataSet.Tables(0).Rows(0).Delete()
            Save()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
