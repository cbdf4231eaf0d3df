' Extends the inventory contract with the item's maintenance data.
Option Strict On
Option Explicit On

Public Interface IMaintenanceInventory
       Inherits IInventory

       ReadOnly Property Maintenance() As MaintenanceData

   End Interface
