' Form for one inventory-name record: the ID-based constructors load an InventoryNameData, hand it
' to the base form through data, then prepare the interface and bindings.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports SignRateControlLib

Public Class frmInventoryNames


#Region " Private Variables "
    Private inventoryName As InventoryNameData
#End Region

#Region " Constructors "
    Sub New(ByVal ID As String)
        ' CType converts the text, so "12" becomes 12 and non-numeric text throws before any data
        ' is loaded.
        Me.New(CType(ID, Integer))
    End Sub
    Sub New(ByVal ID As Integer)
        ' Runs InitializeComponent first so the controls exist before bindings are set.
        Me.New()
        ' Any failure while loading or binding is shown in a message box, and the form is still
        ' created.
        Try
            inventoryName = New InventoryNameData(ID)
            Me.data = inventoryName
            InitInterface()
            InitInventoryNameBindings()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " Control Events "
    Private Sub LoadInventoryName(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Private Methods "

    Private Sub InitInterface()

    End Sub

    Private Sub InitLookupBindings()
        With Me.inventoryName.DataSet

        End With
    End Sub

    Private Sub InitInventoryNameBindings()
        With Me.inventoryName.DataSet.Tables(0)

        End With
    End Sub

    Private Sub FrmInventoryNameDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    End Sub

#End Region

#Region " Overrides "
    Protected Overrides Function IsValid() As Boolean
        MessageBox.Show("You have not overridden Function IsValid", "frmInventoryButtons", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function

#End Region

End Class
