' Provides the shared behaviour for segment inventory forms, which are keyed by a road number plus
' a from and a to milepost. On load, and whenever one of those fields loses focus, it looks up the
' road name and the from and to location text through SignRateData. IsValid checks the key fields
' before a save. The key fields are unlocked by cloning and relocked by PostSave, and after a save
' the saved feature is reselected in the MDI parent's feature selector. Shift+Tab from the road
' number returns focus to that selector, and F8 in a milepost field opens a milepost calculator.
Option Compare Text

Imports System.Windows.Forms
Imports SignRateClassLib

''' <summary>
''' Base class for segment inventory
''' </summary>
Public MustInherit Class frmInventorySegment
    Inherits frmInventoryButtons

#Region "Members"


#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Back-tabbing out of the road number, the first key field, sends focus to the feature
    ''' selector. The cast assumes the form is an MDI child of frmMain.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean

        If Me.ActiveControl Is txtRoadNumber And Not forward Then
            CType(Me.MdiParent, frmMain).FeatureSelector.Focus(True)
            Return True
        Else
            Return MyBase.ProcessTabKey(forward)
        End If
    End Function

    Protected Sub UpdateNameLocation()
        Try
            Dim roadNumber As Integer
            Dim milePost As Single

            ' A non-numeric road number leaves 0, which fails the "> 0" test below. CInt rounds,
            ' so "12.6" looks up road 13.
            If IsNumeric(txtRoadNumber.Text) Then
                roadNumber = CInt(txtRoadNumber.Text)
            Else : roadNumber = Nothing
            End If

            ' Non-numeric milepost text gives -1, which fails ">= 0", so no lookup runs.
            If IsNumeric(txtFromMilepost.Text) Then
                milePost = CSng(txtFromMilepost.Text)
            Else : milePost = -1
            End If

            ' Both lookups share the same road and from milepost, so name and from location always
            ' change together.
            If roadNumber > 0 And milePost >= 0.0 Then
                txtRoadName.Text = SignRateData.GetRoadname(roadNumber, milePost)
                txtFrom.Text = SignRateData.GetLocation(roadNumber, milePost)
            Else
                txtRoadName.Text = "ROAD NAME UNAVAILABLE"
                txtFrom.Text = "LOCATION UNAVAILABLE"
            End If
        Catch ex As Exception
            ' Any lookup failure is logged rather than raised, and the form shows the placeholder
            ' text instead.
            SignRateData.LogException(New MobilityException("Error getting road name and 'from' location for segment inventory.", ex, "frmInventorySegment", "UpdateNameLocation()"))

            txtRoadName.Text = "ROAD NAME UNAVAILABLE"
            txtFrom.Text = "LOCATION UNAVAILABLE"
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as UpdateNameLocation, but it fills only the to location from the to milepost.
    ''' </summary>
    Private Sub UpdateToLocation()
        Try
            Dim roadNumber As Integer
            Dim milePost As Single

            If IsNumeric(txtRoadNumber.Text) Then
                roadNumber = CInt(txtRoadNumber.Text)
            Else : roadNumber = Nothing
            End If

            If IsNumeric(txtToMilepost.Text) Then
                milePost = CSng(txtToMilepost.Text)
            Else : milePost = Nothing
            End If

            If roadNumber > 0 And milePost >= 0.0 Then
                txtTo.Text = SignRateData.GetLocation(roadNumber, milePost)
            Else
                txtTo.Text = "LOCATION UNAVAILABLE"
            End If
        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error getting road 'to' location for segment inventory.", ex, "frmInventorySegment", "UpdateToLocation()"))

            txtTo.Text = "LOCATION UNAVAILABLE"
        End Try
    End Sub

    Private Sub frmInventorySegment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A new record arrives with empty key fields, which are made editable. A road number that
        ' is already filled is locked.
        If txtRoadNumber.Text.Length < 1 Then
            txtRoadNumber.ReadOnly = False
        Else : txtRoadNumber.ReadOnly = True
        End If

        If txtFromMilepost.Text.Length < 1 Then
            txtFromMilepost.ReadOnly = False
        End If

        If txtToMilepost.Text.Length < 1 Then
            txtToMilepost.ReadOnly = False
        End If

        ' Fills the derived text for records that are already populated.
        UpdateNameLocation()
        UpdateToLocation()

    End Sub

    Private Sub txtFromMilepost_Lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFromMilepost.LostFocus
        UpdateNameLocation()
    End Sub

    Private Sub txtToMilepost_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToMilepost.LostFocus
        UpdateToLocation()
    End Sub

    ''' <summary>
    ''' A new road number affects both ends of the segment, so both lookups rerun.
    ''' </summary>
    Private Sub txtRoadNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoadNumber.LostFocus
        UpdateNameLocation()
        UpdateToLocation()
    End Sub

    Protected Overrides Function IsValid() As Boolean
        Dim isOk As Boolean = True
        Dim roadNumber As String = txtRoadNumber.Text
        Try

            ' Or evaluates both calls, so both milepost fields get flagged even when only the
            ' first fails.
            If Not SetControlValid(txtToMilepost, IsNumeric(txtToMilepost.Text), "Milepost must be 0 - 999.999") Or _
           Not SetControlValid(txtFromMilepost, IsNumeric(txtFromMilepost.Text), "Milepost must be 0 - 999.999") Then
                isOk = False
            Else

                If Not SetControlValid(txtRoadNumber, (txtRoadNumber.Text.Length > 0)) Then
                    isOk = False
                End If
                ' findRoad returning -1 means the road number is not known to the feature
                ' selector.
                If Not SetControlValid(txtRoadNumber, Not (CType(Me.MdiParent, frmMain).FeatureSelector.findRoad(roadNumber) = -1), _
                    "You must enter a road number that currently exists.") Then
                    isOk = False
                End If

                If Not SetControlValid(txtToMilepost, (txtToMilepost.Text.Length > 0)) Then
                    isOk = False
                End If

                If Not SetControlValid(txtFromMilepost, (txtFromMilepost.Text.Length > 0)) Then
                    isOk = False
                End If

                ' For example, from 1.5 and to 1.2 fails, and equal mileposts fail too.
                If (txtToMilepost.Text <> "" And txtFromMilepost.Text <> "") AndAlso Not SetControlValid(txtToMilepost, (CSng(txtToMilepost.Text) > CSng(txtFromMilepost.Text)), "To Milepost must be greater than From Milepost") Then
                    isOk = False
                End If

                If Not SetControlValid(txtToMilepost, (CDbl(txtToMilepost.Text) < 999.999), "Milepost must be less than 999.999") Then
                    isOk = False
                End If
                If Not SetControlValid(txtFromMilepost, (CDbl(txtFromMilepost.Text) < 999.999), "Milepost must be less than 999.999") Then
                    isOk = False
                End If
            End If


        Catch ex As Exception
            ' Any unexpected error counts as invalid, so the save does not proceed.
            SignRateData.LogException(New MobilityException("Error validating segment inventory form.", ex, "frmInventorySegment", "IsValid()"))
            MessageBox.Show(ex.ToString)
            isOk = False
        End Try
        Return isOk

    End Function

    Protected Overrides Sub CloneInventory()
        ' The key fields are unlocked before the base clone, so the copy can be given a new road
        ' and mileposts.
        txtRoadNumber.ReadOnly = False
        txtFromMilepost.ReadOnly = False
        txtToMilepost.ReadOnly = False

        MyBase.CloneInventory()
    End Sub

    Protected Overrides Sub SaveInventory()
        MyBase.SaveInventory()

        Try
            ' A failed reselect is only logged; the save itself has already finished.
            CType(Me.MdiParent, frmMain).FeatureSelector.SelectNode(data.FeatureKey, txtRoadNumber.Text)
        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error selecting feature node.", ex, "frmInventorySegment", "SaveInventory()"))
        End Try
    End Sub

    Protected Overrides Sub PostSave()
        MyBase.PostSave()

        ' Once saved, the key fields are locked again, matching the load behaviour for filled
        ' records.
        txtRoadNumber.ReadOnly = True
        txtFromMilepost.ReadOnly = True
        txtToMilepost.ReadOnly = True
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case System.Windows.Forms.Keys.F8
                ' The calculator is opened without a modal wait, and F8 still passes to the base
                ' handler afterwards.
                If Me.ActiveControl Is txtFromMilepost Or Me.ActiveControl Is txtToMilepost Then
                    Dim MP As New frmMPCalc

                    MP.Show()
                End If
            Case Else
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function
#End Region

End Class
