''' <summary>
''' A DataGrid that swallows the Delete key by reporting it as handled in ProcessCmdKey; every other
''' key reaches the base grid.
''' </summary>
Public Class NoDeleteDataGrid
    Inherits System.Windows.Forms.DataGrid

    Protected Overrides Function ProcessCmdKey( _
    ByRef msg As System.Windows.Forms.Message, _
    ByVal keydata As System.Windows.Forms.Keys) As Boolean

        If (keydata = Keys.Delete) Then
            'do nothing
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keydata)

    End Function
End Class
