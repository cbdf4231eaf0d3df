' A Windows Forms control for editing one milepost's State Plane X, Y and Z coordinates and its
' spatial id. SetBinding loads values into the text boxes without validating them or raising any
' event. When any of the four boxes loses focus, controlsAreValid checks all of them. It marks
' failures yellow with a tooltip and rewrites valid numbers to three decimals. Only if every box
' passes does ConvertData copy the text into the fields, after which CoordinatesChanged carries
' those values out in a GIS_EventArgs.
Option Strict On
Option Explicit On

Imports MilepostType = SignRateControlLib.IGIS_OneMilepost.MilepostType

Public Class GIS_OneMilepost_SPC
    Implements IGIS_OneMilepost
    Private _x As Decimal
    Private _y As Decimal
    Private _z As Decimal
    Private _spatialID As String
    ''' <summary>
    ''' One tooltip serves all four boxes; setControlValid replaces each box's message and sets it
    ''' to empty when the box is valid.
    ''' </summary>
    Private tip As New ToolTip

    Const ONE_MILEPOST As String = "milepost"
    Const FROM_MILEPOST As String = "FROM milepost"
    Const TO_MILEPOST As String = "TO milepost"

    Public ReadOnly Property HasErrors() As Boolean Implements IGIS_OneMilepost.HasErrors
        Get
            Return _hasErrors
        End Get
    End Property

    ''' <summary>
    ''' A milepost value not matched below leaves mp empty, so the caption reads "Spatial data for
    ''' (State Plane Coordinates)".
    ''' </summary>
    Sub New(ByVal milePost As MilepostType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim mp As String = ""
        Select Case milePost
            Case MilepostType.OneMilepost
                mp = ONE_MILEPOST
            Case MilepostType.FromMilepost
                mp = FROM_MILEPOST
            Case MilepostType.ToMilepost
                mp = TO_MILEPOST
        End Select

        GroupBox1.Text = String.Format("Spatial data for {0} (State Plane Coordinates)", mp)
    End Sub

    ''' <summary>
    ''' CDec throws on text that is not numeric, so Control_Leave calls this only after
    ''' controlsAreValid has passed.
    ''' </summary>
    Public Sub ConvertData()
        If txtX.Text.Length > 0 Then
            _x = CDec(txtX.Text)
        Else
            ' Nothing assigned to a Decimal is zero, which SetBinding shows again as an empty box.
            _x = Nothing
        End If

        If txtY.Text.Length > 0 Then
            _y = CDec(txtY.Text)
        Else
            _y = Nothing
        End If

        If txtZ.Text.Length > 0 Then
            _z = CDec(txtZ.Text)
        Else
            _z = Nothing
        End If

        If txtSpatialID.Text.Length > 0 Then
            _spatialID = txtSpatialID.Text
        Else
            _spatialID = Nothing
        End If

    End Sub

    Public Event CoordinatesChanged(ByVal e As GIS_EventArgs) Implements IGIS_OneMilepost.CoordinatesChanged

    ''' <summary>
    ''' Setting Text here does not fire Leave, so loaded values are neither validated nor announced
    ''' until the user leaves a box.
    ''' </summary>
    Public Sub SetBinding(ByVal x As Decimal, _
                          ByVal y As Decimal, _
                          ByVal z As Decimal, _
                          ByVal spatialID As String) Implements IGIS_OneMilepost.SetBinding
        _x = x
        _y = y
        _z = z
        _spatialID = spatialID

        ' A zero coordinate counts as none and shows an empty box.
        txtX.Text = If(_x <> 0, Format(CDec(_x), "#0.000"), "")
        txtY.Text = If(_y <> 0, Format(CDec(_y), "#0.000"), "")
        txtZ.Text = If(_z <> 0, Format(CDec(_z), "#0.000"), "")
        txtSpatialID.Text = _spatialID
    End Sub

    ''' <summary>
    ''' Leaving any one box validates all four, so a valid box left while another is invalid raises
    ''' no event.
    ''' </summary>
    Private Sub Control_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtX.Leave, txtY.Leave, txtZ.Leave, txtSpatialID.Leave

        If controlsAreValid() Then
            ConvertData()
            RaiseEvent CoordinatesChanged(New GIS_EventArgs(_x, _y, _z, _spatialID))
        End If

    End Sub

    ''' <summary>
    ''' Each box is checked on its own and its color refreshed on every call; any single failure
    ''' makes the result False.
    ''' </summary>
    Private Function controlsAreValid() As Boolean Implements IGIS_OneMilepost.controlsAreValid
        Dim ans As Boolean = True
        If txtSpatialID.Text.Length > 25 Then
            ans = False
            setControlValid(txtSpatialID, False, "Spatial id must be 25 characters or less.")
        Else
            setControlValid(txtSpatialID, True, "")
        End If

        Try
            ' CInt rounds the value to a whole number, and the length of that number's text is
            ' limited to 7, or 8 when a leading minus is counted. "-1234567.25" passes, giving
            ' "-1234567" with 2 decimals. "9999999.6" rounds to 10000000, whose text is 8 long, so
            ' it fails. More than 3 digits after the first "." also fail.
            If txtZ.Text.Length > 0 And Not IsNumeric(txtZ.Text) OrElse _
                (IsNumeric(txtZ.Text) AndAlso _
                    CInt(txtZ.Text).ToString.Length > CInt(IIf(txtZ.Text.IndexOf("-") = 0, 8, 7))) OrElse _
                (IsNumeric(txtZ.Text) AndAlso txtZ.Text.IndexOf("."c) > -1 AndAlso txtZ.Text.Substring(txtZ.Text.IndexOf("."c) + 1).Length > 3) _
            Then
                ans = False
                setControlValid(txtZ, False, "Z must be a decimal value with a precision of 7 or less " & _
                                "and a scale of 3 or less.((-)NNNNNNN.NNN)")
            Else
                If IsNumeric(txtZ.Text) Then
                    ' For example, "12.5" becomes "12.500"; empty text is not numeric, so it stays
                    ' empty and counts as valid.
                    txtZ.Text = Format(CDec(txtZ.Text), "#0.000")
                End If

                setControlValid(txtZ, True, "")
            End If
        Catch ex As OverflowException
            ans = False
            setControlValid(txtZ, False, "Z must be a decimal value with a precision of 7 or less " & _
                            "and a scale of 3 or less.((-)NNNNNNN.NNN)")
        End Try

        Try
            ' The limit here is 7 whatever the sign, so a minus counts as one of the seven
            ' characters: "-1234567" gives a length of 8 and fails.
            If txtX.Text.Length > 0 And Not IsNumeric(txtX.Text) OrElse _
                (IsNumeric(txtX.Text) AndAlso _
                    CInt(txtX.Text).ToString.Length > 7) OrElse _
                (IsNumeric(txtX.Text) AndAlso txtX.Text.IndexOf("."c) > -1 AndAlso txtX.Text.Substring(txtX.Text.IndexOf("."c) + 1).Length > 3) _
            Then
                ans = False
                setControlValid(txtX, False, "X must be a decimal value with a precision of 7 or less " & _
                                "and a scale of 3 or less.(NNNNNNN.NNN)")
            Else
                If IsNumeric(txtX.Text) Then
                    txtX.Text = Format(CDec(txtX.Text), "#0.000")
                End If

                setControlValid(txtX, True, "")
            End If
        Catch ex As OverflowException
            ans = False
            setControlValid(txtX, False, "X must be a decimal value with a precision of 7 or less " & _
                            "and a scale of 3 or less.(NNNNNNN.NNN)")
        End Try

        Try
            If txtY.Text.Length > 0 And Not IsNumeric(txtY.Text) OrElse _
                (IsNumeric(txtY.Text) AndAlso _
                    CInt(txtY.Text).ToString.Length > 7) OrElse _
                (IsNumeric(txtY.Text) AndAlso txtY.Text.IndexOf("."c) > -1 AndAlso txtY.Text.Substring(txtY.Text.IndexOf("."c) + 1).Length > 3) _
            Then
                ans = False
                setControlValid(txtY, False, "Y must be a decimal value with a precision of 7 or less " & _
                                "and a scale of 3 or less.(NNNNNNN.NNN)")
            Else
                If IsNumeric(txtY.Text) Then
                    txtY.Text = Format(CDec(txtY.Text), "#0.000")
                End If

                setControlValid(txtY, True, "")
            End If
        Catch ex As OverflowException
            ans = False
            setControlValid(txtY, False, "Y must be a decimal value with a precision of 7 or less " & _
                            "and a scale of 3 or less.(NNNNNNN.NNN)")
        End Try

        ' Kept so HasErrors reports the outcome of the most recent validation.
        _hasErrors = Not ans
        Return ans
    End Function

    ''' <summary>
    ''' Yellow marks a failed box and white a passing one; an empty message leaves the box with no
    ''' tooltip text.
    ''' </summary>
    Private Sub setControlValid(ByVal ctl As Control, ByVal valid As Boolean, ByVal msg As String) Implements IGIS_OneMilepost.setControlValid
        If valid Then
            ctl.BackColor = Color.White
        Else
            ctl.BackColor = Color.Yellow
        End If
        tip.SetToolTip(ctl, msg)
    End Sub

    ''' <summary>
    ''' Stays False until the first validation runs.
    ''' </summary>
    Private _hasErrors As Boolean = False
End Class

''' <summary>
''' Immutable carrier of the values from the moment the event was raised; a zero coordinate stands
''' for an empty box.
''' </summary>
Public Class GIS_EventArgs
    Inherits EventArgs
    Private _x As Decimal
    Private _y As Decimal
    Private _z As Decimal
    Private _spatialID As String

    Public ReadOnly Property X() As Decimal
        Get
            Return _x
        End Get
    End Property
    Public ReadOnly Property Y() As Decimal
        Get
            Return _y
        End Get
    End Property
    Public ReadOnly Property Z() As Decimal
        Get
            Return _z
        End Get
    End Property
    Public ReadOnly Property SpatialID() As String
        Get
            Return _spatialID
        End Get
    End Property

    Public Sub New(ByVal x As Decimal, ByVal y As Decimal, ByVal z As Decimal, ByVal spatialID As String)
        _x = x
        _y = y
        _z = z
        _spatialID = spatialID
    End Sub

End Class
