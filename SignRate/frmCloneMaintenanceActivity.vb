' Presents a dialog listing sign plates from a caller-supplied table, with a checkbox per row for
' choosing which plates a maintenance activity is cloned to. The constructor stores the table, the
' id and doPost, then InitInterface and InitializeDataGrid set up the controls in that order. The
' grid is bound through a DataView over the caller's own table, so ticking a box writes DoClone
' into that table's rows. After the dialog, the caller can read the choices through Plates and the
' extra option through ClonePost.
Imports System.Data.SqlServerCe
Imports SignRateClassLib
Public Class frmCloneMaintenanceActivity
    ''' <summary>
    ''' The table must hold the columns DoClone, MountPosition, Orientation, SerialNumber,
    ''' DateInstalled and Legend, and also SignPlateID when doPost is True.
    ''' </summary>
    Private _plates As DataTable
    ''' <summary>
    ''' When True, the clone-to-post checkbox is shown and the plate with IDtoClone is dropped from
    ''' the grid.
    ''' </summary>
    Private _doPost As Boolean
    Private _idToClone As Integer

    Public Sub New(ByVal IDtoClone As Integer, ByVal plates As DataTable, Optional ByVal doPost As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._plates = plates
        Me._doPost = doPost
        Me._idToClone = IDtoClone
        ' Both calls follow InitializeComponent because they use designer-created controls.
        InitInterface()
        InitializeDataGrid()
    End Sub


#Region "Properties"
    Public ReadOnly Property Plates() As DataTable
        Get
            Return Me._plates
        End Get
    End Property

    Public ReadOnly Property DoPost() As Boolean
        Get
            Return Me._doPost
        End Get
    End Property

    Public ReadOnly Property IDtoClone() As Integer
        Get
            Return Me._idToClone
        End Get
    End Property

    ''' <summary>
    ''' Reads the checkbox directly, whether or not InitInterface made it visible.
    ''' </summary>
    Public ReadOnly Property ClonePost() As Boolean
        Get
            Return chkCloneToPost.Checked
        End Get
    End Property

#End Region

#Region "Private Methods"

    Private Sub InitInterface()
        chkCloneToPost.Visible = DoPost
    End Sub

    Private Sub InitializeDataGrid()
        Try
            Dim tableStyle As New DataGridTableStyle()

            With dgvPlates
                ' AutoGenerateColumns is turned off so only the six columns built below appear,
                ' not every column of the table.
                .Columns.Clear()
                .DataSource = Nothing
                .AutoGenerateColumns = False

                .DefaultCellStyle.BackColor = Color.LightGray
                'build column style
                Dim dgvChkBoxColumn As New DataGridViewCheckBoxColumn
                With dgvChkBoxColumn
                    .DataPropertyName = "DoClone"
                    .HeaderText = "Clone"
                    .Name = "DoClone"
                    ' Clearing the check stores False in the table instead of DBNull.
                    .DefaultCellStyle.DataSourceNullValue = False
                    .Width = 50
                    .ToolTipText = "Check box to clone maintenance activity to this sign object."
                End With
                .Columns.Add(dgvChkBoxColumn)

                Dim dgvTxtColumn As DataGridViewTextBoxColumn
                dgvTxtColumn = New DataGridViewTextBoxColumn
                With dgvTxtColumn
                    .DataPropertyName = "MountPosition"
                    .Name = "MountPosition"
                    .HeaderText = "Mount Position"
                    ' All columns but DoClone are read-only, so the clone flag is the only
                    ' editable value.
                    .ReadOnly = True
                End With
                .Columns.Add(dgvTxtColumn)

                dgvTxtColumn = New DataGridViewTextBoxColumn
                With dgvTxtColumn
                    .DataPropertyName = "Orientation"
                    .Name = "Orientation"
                    .HeaderText = "Orientation"
                    .ReadOnly = True
                End With
                .Columns.Add(dgvTxtColumn)

                dgvTxtColumn = New DataGridViewTextBoxColumn
                With dgvTxtColumn
                    .DataPropertyName = "SerialNumber"
                    .Name = "SerialNumber"
                    .HeaderText = "Serial #"
                    .ReadOnly = True
                End With
                .Columns.Add(dgvTxtColumn)

                dgvTxtColumn = New DataGridViewTextBoxColumn
                With dgvTxtColumn
                    .DataPropertyName = "DateInstalled"
                    .Name = "DateInstalled"
                    .HeaderText = "Date Installed"
                    .ReadOnly = True
                    .DefaultCellStyle.Format = "MM/dd/yyyy"
                End With
                .Columns.Add(dgvTxtColumn)

                dgvTxtColumn = New DataGridViewTextBoxColumn
                With dgvTxtColumn
                    .DataPropertyName = "Legend"
                    .Name = "Legend"
                    .HeaderText = "Type"
                    .ReadOnly = True
                End With
                .Columns.Add(dgvTxtColumn)


                Dim dv As New DataView(Me._plates)
                If Me.DoPost Then
                    ' The placeholder "Add new record" row is always hidden. For example, with
                    ' IDtoClone 42 the filter also adds "SignPlateID <> 42" so a plate is not
                    ' cloned onto itself.
                    dv.RowFilter = String.Format("Legend <> ' ---   Add new record   ---' and SignPlateID <> {0}", Me.IDtoClone)
                Else
                    dv.RowFilter = "Legend <> ' ---   Add new record   ---'"
                End If
                .DataSource = dv
                .RowHeadersVisible = False
                ' No rows can be added or deleted, so the grid only edits DoClone on existing
                ' rows.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
            End With
        Catch ex As Exception
            ' The exception is logged with the form and method names, then rethrown, so the
            ' constructor fails.
            SignRateData.LogException(New MobilityException("Error initializing Sign Plate grid style.", ex, _
                                               "frmCloneMaintenanceActivity", _
                                               "InitializeDataGrid()", _
                                               "Error occurred while initializing data grid style on form 'frmCloneMaintenanceActivity'."))
            Throw ex
        End Try
    End Sub

#End Region

End Class
