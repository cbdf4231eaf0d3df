Option Strict On
Option Explicit On
Imports System.Data

''' <summary>
''' Every inventory record type implements this contract for its data, key and persistence.
''' </summary>
Public Interface IInventory
       ReadOnly Property DataSet() As DataSet
       ReadOnly Property FeatureKey() As String
       Sub Save()
       Sub Delete()
       'To be used to prepoulate a new inventory item
       Sub Clear()
       Sub Clone()
   End Interface
