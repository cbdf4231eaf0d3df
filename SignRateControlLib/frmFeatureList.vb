Imports SignRateClassLib
Partial Public Class frmFeatureList

    Public Event SubFormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FeatureListChange(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Const InventoryCount As Integer = 19
    Private _featureTypeList As String
    Private featureListNames(InventoryCount) As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Adds the click event handler
        AddHandler Me.clbFeatureList.ItemCheck, AddressOf Me.clbFeatureList_ItemCheck
    End Sub

    '----------------------------------------------------------------------------------------
    ' Purpose: Handles form load
    '
    ' Inputs:  sender, e
    '----------------------------------------------------------------------------------------
    Private Sub frmFeatureList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Loads and refreshes our feature list
        Call LoadFeatureListNames()
        ' The names must be loaded before the refresh, or the items are added as Nothing.
        Call RefreshFeatureList()
    End Sub

    Private Sub frmFeatureList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Cancels closing, and raises the SubFormClosed Event
        e.Cancel = True
        RaiseEvent SubFormClosed(Me, e)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Purpose: Loads all possible feature names into our nameList
    '
    ' Inputs:  None
    '----------------------------------------------------------------------------------------
    Private Sub LoadFeatureListNames()
        'Loads names into our array
        featureListNames(1) = "Reference Points"
        ' Index 0 is Road Log, 1 is Reference Points and 2 is Signs. These indices are the Case
        ' values used in clbFeatureList_ItemCheck.
        featureListNames(0) = "Road Log"
        featureListNames(2) = "Signs"
    End Sub

    '----------------------------------------------------------------------------------------
    ' Purpose: Gives the index for a given feature name
    '
    ' Inputs:  Feature Name
    '----------------------------------------------------------------------------------------
    Private Function GetFeatureIndex(ByVal featureName As String) As Integer
        'Gets an index into out name array for a given inventory type
        Return Array.IndexOf(featureListNames, featureName)
    End Function

    '----------------------------------------------------------------------------------------
    ' Purpose: Reloads our feature list using a user feature selection. 
    '
    ' Inputs:  None
    '
    ' Output: Returns the number of items in our checkedlistbox
    '----------------------------------------------------------------------------------------
    Public Function RefreshFeatureList() As Integer

        ' Suspends layout, removes click handler
        clbFeatureList.SuspendLayout()
        ' The handler is detached while the list is rebuilt, so loading the saved selection is not
        ' written back to SignRateData as a user change.
        RemoveHandler Me.clbFeatureList.ItemCheck, AddressOf Me.clbFeatureList_ItemCheck

        ' Resets our checkedlistbox
        clbFeatureList.Items.Clear()

        ' Loads our clb list
        clbFeatureList.Items.Add(featureListNames(0), (InStr(SignRateData.FeatureTypeList, _
                            "RL") <> 0))
        clbFeatureList.Items.Add(featureListNames(1), (InStr(SignRateData.FeatureTypeList, _
                            "RP") <> 0))
        clbFeatureList.Items.Add(featureListNames(2), (InStr(SignRateData.FeatureTypeList, _
                            "SI") <> 0))

        ' Resumes layout. Adds click handler
        AddHandler Me.clbFeatureList.ItemCheck, AddressOf Me.clbFeatureList_ItemCheck

        clbFeatureList.ResumeLayout()

        Return clbFeatureList.Items.Count
    End Function

    '----------------------------------------------------------------------------------------
    ' Purpose: Handles adding or remoing features. Triggers FeatureListChangedEvent
    '
    ' Inputs:  Everything comes from click event here
    '----------------------------------------------------------------------------------------
    Private Sub clbFeatureList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

        ' ItemCheck fires before the box changes, so CurrentValue is the old state: Checked here
        ' means the user is unticking the item.
        If e.CurrentValue = CheckState.Checked Then
            ' The row is found from SelectedItem, not e.Index, so the caller must select the row
            ' first. A name not in featureListNames gives -1, which matches no case, but
            ' FeatureListChange is still raised.
            Select Case GetFeatureIndex(clbFeatureList.GetItemText(clbFeatureList.SelectedItem))
                Case 0
                    SignRateData.RemoveFeatureType("RL")
                Case 1
                    SignRateData.RemoveFeatureType("RP")
                Case 2
                    SignRateData.RemoveFeatureType("SI")
            End Select
            'Make changes as necessary(Removal of feature)
        Else
            Select Case GetFeatureIndex(clbFeatureList.GetItemText(clbFeatureList.SelectedItem))
                Case 0
                    SignRateData.AddFeatureType("RL")
                Case 1
                    SignRateData.AddFeatureType("RP")
                Case 2
                    SignRateData.AddFeatureType("SI")
            End Select
            'Make changes as necessary(Addition of feature)
        End If
        RaiseEvent FeatureListChange(Me, e)
    End Sub

    Private Sub frmFeatureList_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Any move puts the window back at the top-left corner of its container or screen.
        Top = 0
        Left = 0

    End Sub

    Private Sub cmnuClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuClear.Click

        ' Clear the check state for all items currently in the list box.
        Dim index As Integer

        For index = 0 To (clbFeatureList.Items.Count - 1)
            ' Select the row first because the ItemCheck handler reads SelectedItem to decide
            ' which feature type to change.
            clbFeatureList.SelectedIndex = index
            clbFeatureList.SetItemCheckState(index, CheckState.Unchecked)
        Next index

        ' This needs at least one item. RefreshFeatureList always adds three.
        clbFeatureList.SelectedIndex = 0

    End Sub


    Private Sub cmnuSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSelect.Click

        ' Set the check state for all items currently in the list box.
        Dim index As Integer

        For index = 0 To (clbFeatureList.Items.Count - 1)
            clbFeatureList.SelectedIndex = index
            clbFeatureList.SetItemCheckState(index, CheckState.Checked)
        Next index

        clbFeatureList.SelectedIndex = 0
    End Sub

End Class
