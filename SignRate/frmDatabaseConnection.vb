' Lets the user view and change the data source path held in SignRateData.DataSource. Load fills
' the text box from that shared value, Browse can fill it with an .mdb file, and OK writes it back
' only if the file exists.
Imports SignRateClassLib

Public Class frmDatabaseConnection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmDatabaseConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDataSource.Text = SignRateData.DataSource
    End Sub

    Private Sub cmdOK_Click(ByVal SENDER As System.Object, ByVal E As System.EventArgs) Handles cmdOK.Click
        If System.IO.File.Exists(txtDataSource.Text) Then
            SignRateData.DataSource = txtDataSource.Text
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to its
            ' caller.
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("The data source you entered does not exist." + ControlChars.CrLf + _
                            "A valid SignRate data source is required for this application to run.", "DataSource:" + txtDataSource.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the file is missing, the form stays open with the path selected so it can be
            ' retyped.
            txtDataSource.SelectAll()
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim myDialog As New OpenFileDialog
        myDialog.CheckFileExists = True
        myDialog.Filter = "Database files (*.mdb)|*.mdb"

        If myDialog.ShowDialog = DialogResult.OK Then
            txtDataSource.Text = myDialog.FileName
        End If
    End Sub

End Class
