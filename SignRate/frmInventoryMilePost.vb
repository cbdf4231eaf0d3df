' Base form for inventory records located by road number and milepost. It fills the road name and
' location boxes from those two values, writes GIS coordinates into the first row of the form's
' data set, and validates the pair before a save. The road number and milepost can be edited only
' while empty at load or after cloning, and are locked again after a save. It ties into the main
' window's feature selector for focus and selection, and F8 in the milepost box opens a milepost
' calculator.
Option Compare Text

Imports SignRateClassLib
Imports SignRateClassLib.SignRateData
Imports SignRateControlLib

Public MustInherit Class frmInventoryMilePost
    Inherits frmInventoryButtons

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Always writes to the first row of the first table. A coordinate of zero is stored as DBNull
    ''' rather than 0, so a zero from the event clears that column. A SpatialID equal to Nothing is
    ''' stored as null as well. Row errors are then cleared.
    ''' </summary>
    Protected Sub GIS_CoordinatesChanged(ByVal e As GIS_EventArgs)
        Dim _row As DataRow = data.DataSet.Tables(0).Rows(0)
        If (e.X = 0) Then
            _row("X") = DBNull.Value
        Else
            _row("X") = e.X
        End If
        If (e.Y = 0) Then
            _row("Y") = DBNull.Value
        Else
            _row("Y") = e.Y
        End If
        If (e.Z = 0) Then
            _row("Z") = DBNull.Value
        Else
            _row("Z") = e.Z
        End If
        If (e.SpatialID = Nothing) Then
            _row("SpatialID") = DBNull.Value
        Else
            _row("SpatialID") = e.SpatialID
        End If
        _row.ClearErrors()
        _row = Nothing
    End Sub

    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
        ' Shift+Tab out of the road number box moves focus back to the feature selector. Returning
        ' True marks the key as handled so the base class does not move focus again.
        If Me.ActiveControl Is txtRoadNumber AndAlso Not forward Then
            DirectCast(MdiParent, frmMain).FeatureSelector.Focus(True)
            Return True
        Else
            Return MyBase.ProcessTabKey(forward)
        End If
    End Function

    ''' <summary>
    ''' Text that is not numeric is treated as 0. For example, road "12" with milepost "abc" still
    ''' looks up milepost 0, but road "abc" gives road 0 and shows the placeholder text.
    ''' </summary>
    Protected Sub UpdateNameLocation()
        Try
            Dim roadnum As Integer
            If IsNumeric(txtRoadNumber.Text) Then
                roadnum = CInt(txtRoadNumber.Text)
            Else
                roadnum = 0
            End If
            Dim milepost As Single
            If IsNumeric(txtMilePost.Text) Then
                milepost = CSng(txtMilePost.Text)
            Else
                milepost = 0
            End If
            If (roadnum > 0 And milepost >= 0) Then
                txtRoadName.Text = SignRateClassLib.SignRateData.GetRoadname(roadnum, milepost)
                txtLocation.Text = SignRateClassLib.SignRateData.GetLocation(roadnum, milepost)
            Else
                txtRoadName.Text = "ROADNAME UNAVAILABLE"
                txtLocation.Text = "LOCATION UNAVAILABLE"
            End If
        Catch ex As Exception
            LogException(New MobilityException("Error getting road name and location for milepost inventory.", ex, "frmInventoryMilePost", "UpdateNameLocation()"))
            txtRoadName.Text = "ROAD NAME UNAVAILABLE"
            txtLocation.Text = "LOCATION UNAVAILABLE"
        End Try
    End Sub
    Private Sub frmInventoryMilePost_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A road number already present at load, such as on an existing record, stays read-only.
        ' The milepost is only ever unlocked here, never locked.
        If Me.txtRoadNumber.Text.Length < 1 Then
            Me.txtRoadNumber.ReadOnly = False
        Else
            Me.txtRoadNumber.ReadOnly = True
        End If
        If Me.txtMilePost.Text.Length < 1 Then
            Me.txtMilePost.ReadOnly = False
        End If
        Me.UpdateNameLocation()
    End Sub
    Private Sub txtRoadNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoadNumber.LostFocus
        UpdateNameLocation()
    End Sub
    Private Sub txtMilePost_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMilePost.LostFocus
        UpdateNameLocation()
    End Sub
    ''' <summary>
    ''' The milepost must pass IsNumeric first. If it fails, the road checks are skipped and the
    ''' form is invalid. Otherwise the road number must be non-empty and found by the feature
    ''' selector (findRoad not -1), and the milepost must fall in range.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        Dim valid As Boolean = True
        ' Store the current roadnumber - the following functions delete it.
        Dim rdnum As String = txtRoadNumber.Text
        Try
            If (SetControlValid(txtMilePost, IsNumeric(txtMilePost.Text), "Milepost must be 0 - 999.999")) Then
                If Not SetControlValid(txtRoadNumber, txtRoadNumber.Text.Length > 0) Then
                    valid = False
                End If
                If Not SetControlValid(txtRoadNumber, DirectCast(MdiParent, frmMain).FeatureSelector.findRoad(rdnum) <> -1, "You must enter a road number that currently exists.") Then
                    valid = False
                End If
                If Not SetControlValid(txtMilePost, txtMilePost.Text.Length > 0) Then
                    valid = False
                End If
                ' Reached only when the milepost passed IsNumeric, so CDbl gets numeric text. The
                ' upper test is strict, so 999.999 itself is rejected, and so is a negative milepost.
                If Not SetControlValid(txtMilePost, CDbl(txtMilePost.Text) >= 0 AndAlso CDbl(txtMilePost.Text) < 999.999, "Milepost must be 0 - 999.999") Then
                    valid = False
                End If
            Else
                valid = False
            End If
        Catch ex As Exception
            LogException(New MobilityException("Error validating milepost inventory form.", ex, "frmInventoryMilepost", "IsValid()"))
            MessageBox.Show(ex.ToString())
            valid = False
        End Try
        Return valid
    End Function

    Protected Overrides Sub CloneInventory()
        ' Unlocked before the base clone so the copy can be given a different road and milepost.
        txtRoadNumber.ReadOnly = False
        txtMilePost.ReadOnly = False
        MyBase.CloneInventory()
    End Sub
    Protected Overrides Sub SaveInventory()
        MyBase.SaveInventory()
        ' A failure to select the saved feature in the tree is only logged. It does not undo the
        ' save that has already run.
        Try
            DirectCast(MdiParent, frmMain).FeatureSelector.SelectNode(data.FeatureKey, txtRoadNumber.Text)
        Catch ex As Exception
            LogException(New MobilityException("Error selecting feature node.", ex, "frmInventoryMilepost", "SaveInventory()"))
        End Try
    End Sub
    Protected Overrides Sub PostSave()
        MyBase.PostSave()
        ' Locked again once saved, matching the load rule for records that already have a road
        ' number.
        Me.txtRoadNumber.ReadOnly = True
        Me.txtMilePost.ReadOnly = True
    End Sub

    ' hooks for MP Calculator
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F8 ' provides milepost from linear reference
                ' The calculator opens only when the milepost box has focus. The key is still
                ' passed to the base class either way.
                If Me.ActiveControl Is txtMilePost Then
                    Dim Roadform As New frmMPCalc
                    Roadform.Show()
                End If
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
