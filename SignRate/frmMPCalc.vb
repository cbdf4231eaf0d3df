' Computes a result milepost by adding an offset (in miles, or in feet converted to miles) to a
' reference milepost, or by subtracting it. It adds when the selected compass direction matches
' the "ahead" combo and subtracts when it matches the "back" combo. Changing either combo runs
' setCompass, which enables only the buttons for the chosen directions, highlights one of them and
' stores its text in the shared direction field. A click on an enabled compass button moves the
' highlight and overwrites direction, and Button1 later compares that field with both combos to
' choose the sign. Option Compare Text makes the string comparisons and Select Case matches below
' case-insensitive.
Option Compare Text

Public Class frmMPCalc
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.cboAhead.SelectedIndex = -1
        Me.cboBack.SelectedIndex = -1

    End Sub

#Region " Member Variables "

    Private blnPlus As Boolean = True
    ''' <summary>
    ''' Offset in miles, recomputed on every calculation from the text box and the unit radio
    ''' buttons.
    ''' </summary>
    Private distance As Decimal
    ''' <summary>
    ''' Text of the currently highlighted compass button, written by setCompass and the button click
    ''' handlers, and compared with the combo selections when calculating.
    ''' </summary>
    Private direction As String

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' And evaluates both IsNumeric checks, so each text box is tested even when the first one
        ' fails.
        If IsNumeric(Me.txtMilepost.Text) And IsNumeric(Me.txtDistance.Text) Then
            If Me.radMile.Checked Then
                distance = CDec(Me.txtDistance.Text)
            Else
                ' Feet are converted to miles, e.g. 2640 ft gives 0.5, so a milepost of 12.3 with
                ' that direction ahead yields 12.800.
                distance = (CDec(Me.txtDistance.Text) / 5280)
            End If
            ' Ahead is tested first, so when both combos hold the same direction the offset is
            ' added.
            If direction = CStr(Me.cboAhead.SelectedItem) Then
                Me.txtResult.Text = Format((CDec(Me.txtMilepost.Text) + distance), "0.000")
            ElseIf direction = CStr(Me.cboBack.SelectedItem) Then
                Me.txtResult.Text = Format((CDec(Me.txtMilepost.Text) - distance), "0.000")
            Else
                ' Reached when direction matches neither combo, for example before any direction
                ' has been chosen.
                Me.txtResult.Text = Format(0.0, "0.000")
            End If
        Else
            MessageBox.Show("Please make sure the reference milepost" + vbCrLf + "and offset are both numeric values.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub frmMPCalc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before any combo has a selection, so this disables and unhighlights all eight
        ' buttons. Feet is then made the default unit.
        setCompass()
        Me.txtMilepost.Focus()
        Me.radMile.Checked = False
        Me.radFt.Checked = True
    End Sub

    Private Sub txtDistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistance.TextChanged
        ' TextChanged fires on every keystroke, so an empty box or a lone "." is tolerated to let
        ' the user clear the field or begin a decimal. Selecting the bad text lets the next
        ' keystroke replace it.
        If Not IsNumeric(Me.txtDistance.Text) And Not (Me.txtDistance.Text.Trim.Equals("") Or Me.txtDistance.Text.Trim.Equals(".")) Then
            MessageBox.Show("The offset must be numeric" + vbCrLf + "No negative numbers allowed.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtDistance.SelectAll()
        End If
    End Sub

    Private Sub txtMilepost_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMilepost.TextChanged
        ' Same per-keystroke check as the offset box, applied to the reference milepost.
        If Not IsNumeric(Me.txtMilepost.Text) And Not (Me.txtMilepost.Text.Trim.Equals("") Or Me.txtMilepost.Text.Trim.Equals(".")) Then
            MessageBox.Show("The reference milepost must be numeric." + vbCrLf + "No negative numbers allowed.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtMilepost.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Disables all eight buttons, then enables and highlights the ahead direction, or the back
    ''' direction when no ahead is chosen, and sets direction from it. When both combos are set, the
    ''' back button is also enabled but left unhighlighted, so the user can click it to switch.
    ''' Example: ahead N, back S leaves N highlighted and direction set to btnN's text, and S
    ''' clickable.
    ''' </summary>
    Private Sub setCompass()
        Me.btnN.Enabled = False
        Me.btnN.BackColor = SystemColors.Control
        Me.btnNE.Enabled = False
        Me.btnNE.BackColor = SystemColors.Control
        Me.btnNW.Enabled = False
        Me.btnNW.BackColor = SystemColors.Control
        Me.btnW.Enabled = False
        Me.btnW.BackColor = SystemColors.Control
        Me.btnE.Enabled = False
        Me.btnE.BackColor = SystemColors.Control
        Me.btnS.Enabled = False
        Me.btnS.BackColor = SystemColors.Control
        Me.btnSE.Enabled = False
        Me.btnSE.BackColor = SystemColors.Control
        Me.btnSW.Enabled = False
        Me.btnSW.BackColor = SystemColors.Control
        'ahead
        If Not cboAhead.SelectedIndex = -1 Then
            ' Matches the combo item text against the compass codes to pick the button that
            ' becomes the highlighted direction.
            Select Case CStr(cboAhead.SelectedItem)
                Case "N"
                    Me.btnN.Enabled = True
                    Me.btnN.BackColor = SystemColors.HotTrack
                    direction = Me.btnN.Text
                Case "NE"
                    Me.btnNE.Enabled = True
                    Me.btnNE.BackColor = SystemColors.HotTrack
                    direction = Me.btnNE.Text
                Case "NW"
                    Me.btnNW.Enabled = True
                    Me.btnNW.BackColor = SystemColors.HotTrack
                    direction = Me.btnNW.Text
                Case "W"
                    Me.btnW.Enabled = True
                    Me.btnW.BackColor = SystemColors.HotTrack
                    direction = Me.btnW.Text
                Case "E"
                    Me.btnE.Enabled = True
                    Me.btnE.BackColor = SystemColors.HotTrack
                    direction = Me.btnE.Text
                Case "S"
                    Me.btnS.Enabled = True
                    Me.btnS.BackColor = SystemColors.HotTrack
                    direction = Me.btnS.Text
                Case "SE"
                    Me.btnSE.Enabled = True
                    Me.btnSE.BackColor = SystemColors.HotTrack
                    direction = Me.btnSE.Text
                Case "SW"
                    Me.btnSW.Enabled = True
                    Me.btnSW.BackColor = SystemColors.HotTrack
                    direction = Me.btnSW.Text
            End Select
        Else
            ' Only back is chosen here, so its button is highlighted and direction comes from it,
            ' which makes the calculation subtract. If back is also empty, no case matches and
            ' every button stays disabled.
            Select Case CStr(cboBack.SelectedItem)
                Case "N"
                    Me.btnN.Enabled = True
                    Me.btnN.BackColor = SystemColors.HotTrack
                    direction = Me.btnN.Text
                Case "NE"
                    Me.btnNE.Enabled = True
                    Me.btnNE.BackColor = SystemColors.HotTrack
                    direction = Me.btnNE.Text
                Case "NW"
                    Me.btnNW.Enabled = True
                    Me.btnNW.BackColor = SystemColors.HotTrack
                    direction = Me.btnNW.Text
                Case "W"
                    Me.btnW.Enabled = True
                    Me.btnW.BackColor = SystemColors.HotTrack
                    direction = Me.btnW.Text
                Case "E"
                    Me.btnE.Enabled = True
                    Me.btnE.BackColor = SystemColors.HotTrack
                    direction = Me.btnE.Text
                Case "S"
                    Me.btnS.Enabled = True
                    Me.btnS.BackColor = SystemColors.HotTrack
                    direction = Me.btnS.Text
                Case "SE"
                    Me.btnSE.Enabled = True
                    Me.btnSE.BackColor = SystemColors.HotTrack
                    direction = Me.btnSE.Text
                Case "SW"
                    Me.btnSW.Enabled = True
                    Me.btnSW.BackColor = SystemColors.HotTrack
                    direction = Me.btnSW.Text
            End Select
        End If
        'back
        If Not cboBack.SelectedIndex = -1 And Not cboAhead.SelectedIndex = -1 Then
            Select Case CStr(cboBack.SelectedItem)
                Case "N"
                    Me.btnN.Enabled = True
                    Me.btnN.BackColor = SystemColors.Control
                Case "NE"
                    Me.btnNE.Enabled = True
                    Me.btnNE.BackColor = SystemColors.Control
                Case "NW"
                    Me.btnNW.Enabled = True
                    Me.btnNW.BackColor = SystemColors.Control
                Case "W"
                    Me.btnW.Enabled = True
                    Me.btnW.BackColor = SystemColors.Control
                Case "E"
                    Me.btnE.Enabled = True
                    Me.btnE.BackColor = SystemColors.Control
                Case "S"
                    Me.btnS.Enabled = True
                    Me.btnS.BackColor = SystemColors.Control
                Case "SE"
                    Me.btnSE.Enabled = True
                    Me.btnSE.BackColor = SystemColors.Control
                Case "SW"
                    Me.btnSW.Enabled = True
                    Me.btnSW.BackColor = SystemColors.Control
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Clears every highlight but leaves the Enabled states from setCompass untouched, so a click
    ''' cannot make other directions selectable.
    ''' </summary>
    Private Sub setInactive()
        Me.btnN.BackColor = SystemColors.Control
        Me.btnNE.BackColor = SystemColors.Control
        Me.btnNW.BackColor = SystemColors.Control
        Me.btnW.BackColor = SystemColors.Control
        Me.btnE.BackColor = SystemColors.Control
        Me.btnS.BackColor = SystemColors.Control
        Me.btnSE.BackColor = SystemColors.Control
        Me.btnSW.BackColor = SystemColors.Control
    End Sub

    ''' <summary>
    ''' Each compass click handler follows the same steps: clear the highlights, highlight itself
    ''' and store its text as direction. Disabled buttons raise no Click, so only the ahead and back
    ''' buttons enabled by setCompass can reach this.
    ''' </summary>
    Private Sub btnNW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNW.Click
        setInactive()
        Me.btnNW.BackColor = SystemColors.HotTrack
        direction = Me.btnNW.Text
    End Sub

    Private Sub btnN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnN.Click
        setInactive()
        Me.btnN.BackColor = SystemColors.HotTrack
        direction = Me.btnN.Text
    End Sub

    Private Sub btnNE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNE.Click
        setInactive()
        Me.btnNE.BackColor = SystemColors.HotTrack
        direction = Me.btnNE.Text
    End Sub

    Private Sub btnW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnW.Click
        setInactive()
        Me.btnW.BackColor = SystemColors.HotTrack
        direction = Me.btnW.Text
    End Sub

    Private Sub btnE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnE.Click
        setInactive()
        Me.btnE.BackColor = SystemColors.HotTrack
        direction = Me.btnE.Text
    End Sub

    Private Sub btnSW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSW.Click
        setInactive()
        Me.btnSW.BackColor = SystemColors.HotTrack
        direction = Me.btnSW.Text
    End Sub

    Private Sub btnS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS.Click
        setInactive()
        Me.btnS.BackColor = SystemColors.HotTrack
        direction = Me.btnS.Text
    End Sub

    Private Sub btnSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSE.Click
        setInactive()
        Me.btnSE.BackColor = SystemColors.HotTrack
        direction = Me.btnSE.Text
    End Sub

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any combo change rebuilds the compass state, which replaces a direction picked earlier by
    ''' clicking.
    ''' </summary>
    Private Sub cboAhead_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAhead.SelectedIndexChanged
        setCompass()
    End Sub

    ''' <summary>
    ''' Same rebuild as for the ahead combo.
    ''' </summary>
    Private Sub cboBack_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBack.SelectedIndexChanged
        setCompass()
    End Sub

End Class
