''' <summary>
''' Entry panel for one milepost's spatial ID, latitude and longitude in degrees, minutes and seconds,
''' and Z. X (longitude) and Y (latitude) travel as signed decimal degrees, as in the other panels.
''' </summary>
Public Class GIS_OneMilepost_DMS
    Implements IGIS_OneMilepost

    ''' <summary>
    ''' X and Y hold signed decimal degrees, and Z holds the elevation. All three, with the spatial
    ''' ID, are filled by SetBinding or ConvertData and carried in CoordinatesChanged.
    ''' </summary>
    Private _x As Decimal
    Private _y As Decimal
    Private _z As Decimal
    Private _spatialID As String
    Private tip As New ToolTip

    ''' <summary>
    ''' This flag is refreshed by every controlsAreValid call, so it reflects the last check made on
    ''' leaving a box.
    ''' </summary>
    Private _hasErrors As Boolean = False

    Private Const ONE_MILEPOST As String = "milepost"
    Private Const FROM_MILEPOST As String = "FROM" & " milepost"
    Private Const TO_MILEPOST As String = "TO" & " milepost"
    Private Const REFERENCE_POINT As String = "reference point"
    Private Const SIGN_POST As String = "sign post"

    Public Event CoordinatesChanged(ByVal e As GIS_EventArgs) Implements IGIS_OneMilepost.CoordinatesChanged

    Public ReadOnly Property HasErrors() As Boolean Implements IGIS_OneMilepost.HasErrors
        Get
            Return _hasErrors
        End Get
    End Property

    Public Sub New(ByVal milePost As IGIS_OneMilepost.MilepostType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The name stays empty when milePost is none of the five listed types.
        Dim name As String = ""
        Select Case milePost
            Case IGIS_OneMilepost.MilepostType.OneMilepost
                name = ONE_MILEPOST
            Case IGIS_OneMilepost.MilepostType.FromMilepost
                name = FROM_MILEPOST
            Case IGIS_OneMilepost.MilepostType.ToMilepost
                name = TO_MILEPOST
            Case IGIS_OneMilepost.MilepostType.ReferencePoint
                name = REFERENCE_POINT
            Case IGIS_OneMilepost.MilepostType.SignPost
                name = SIGN_POST
        End Select
        Me.GroupBox1.Text = String.Format("Spatial data for {0} (Degrees Minutes Seconds)", name)
    End Sub

    ''' <summary>
    ''' Call only after controlsAreValid succeeds. Empty boxes give 0, as in the other panels.
    ''' </summary>
    Public Sub ConvertData()
        ' Longitude boxes give X and latitude boxes give Y.
        _x = ToDecimalDegrees(Me.txtLongDegrees, Me.txtLongMinutes, Me.txtLongSeconds)
        _y = ToDecimalDegrees(Me.txtLatDegrees, Me.txtLatMinutes, Me.txtLatSeconds)

        If Me.txtZ.Text.Length = 0 Then
            ' Nothing gives a Decimal 0, the value SetBinding treats as no Z.
            _z = Nothing
        Else
            _z = CDec(Me.txtZ.Text)
        End If

        If Me.txtSpatialID.Text.Length > 0 Then
            _spatialID = Me.txtSpatialID.Text
        Else
            _spatialID = Nothing
        End If
    End Sub

    ''' <summary>
    ''' -122.5 degrees, for example, is -122, 30, 0: the sign stands on the degrees.
    ''' </summary>
    Private Shared Function ToDecimalDegrees(ByVal deg As TextBox, ByVal min As TextBox, ByVal sec As TextBox) As Decimal
        ' Val reads the leading number of each box, and an empty box counts as 0. For example,
        ' "-122", "30", "15" gives 122 + 0.5 + 0.0041666… = 122.5041666667 after rounding to ten
        ' places, and the next line makes it negative.
        Dim value As Decimal = Math.Abs(Val(deg.Text)) + CDec(Val(min.Text)) / 60 + CDec(Val(sec.Text)) / 3600
        ' The sign is read from the text rather than the number, so "-0" degrees with 30 minutes
        ' still gives -0.5. Val("-0") is 0, which would lose the sign.
        If deg.Text.Trim.StartsWith("-") Then value = -value
        Return Math.Round(value, 10)
    End Function

    Private Shared Sub ShowDegreesMinutesSeconds(ByVal value As Decimal, ByVal deg As TextBox, ByVal min As TextBox, ByVal sec As TextBox)
        Dim whole As Decimal = Math.Abs(value)
        Dim degrees As Integer = CInt(Math.Floor(whole))
        Dim minutes As Integer = CInt(Math.Floor((whole - degrees) * 60))
        ' Tracing -122.5041666667: degrees is 122; the fraction times 60 is 30.25…, so minutes is
        ' 30; the remainder times 60 rounds to 15.0000 seconds.
        Dim seconds As Decimal = Math.Round(((whole - degrees) * 60 - minutes) * 60, 4)
        ' Rounding to four places can turn 59.99999 seconds into 60. The carry moves that into the
        ' minutes, and a second carry moves 60 minutes into the degrees.
        If seconds >= 60 Then
            seconds -= 60
            minutes += 1
        End If
        If minutes >= 60 Then
            minutes -= 60
            degrees += 1
        End If
        ' The minus sign sits on the degrees even when they are 0, as ToDecimalDegrees expects.
        deg.Text = IIf(value < 0, "-", "").ToString & degrees.ToString
        min.Text = minutes.ToString
        ' The format drops trailing zeros, so 15.0000 shows as "15".
        sec.Text = Format(seconds, "0.####")
    End Sub

    ''' <summary>
    ''' Boxes are filled without raising CoordinatesChanged; only leaving a box raises it.
    ''' </summary>
    Public Sub SetBinding(ByVal x As Decimal, ByVal y As Decimal, ByVal z As Decimal, ByVal spatialID As String) Implements IGIS_OneMilepost.SetBinding
        _x = x
        _y = y
        _z = z
        _spatialID = spatialID

        ' Zero counts as no value here, and shows empty boxes.
        If _y <> 0 Then ShowDegreesMinutesSeconds(_y, Me.txtLatDegrees, Me.txtLatMinutes, Me.txtLatSeconds) Else Me.txtLatDegrees.Text = "" : Me.txtLatMinutes.Text = "" : Me.txtLatSeconds.Text = ""
        If _x <> 0 Then ShowDegreesMinutesSeconds(_x, Me.txtLongDegrees, Me.txtLongMinutes, Me.txtLongSeconds) Else Me.txtLongDegrees.Text = "" : Me.txtLongMinutes.Text = "" : Me.txtLongSeconds.Text = ""
        Me.txtSpatialID.Text = _spatialID
        Me.txtZ.Text = If(_z <> 0, Format(_z, "#0.000"), "")
    End Sub

    Private Sub Control_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpatialID.Leave, txtLatDegrees.Leave, txtLatMinutes.Leave, txtLatSeconds.Leave, txtLongDegrees.Leave, txtLongMinutes.Leave, txtLongSeconds.Leave, txtZ.Leave
        ' When any box fails the check, no event is raised and the fields keep their earlier
        ' values.
        If Not controlsAreValid() Then Exit Sub
        ConvertData()
        RaiseEvent CoordinatesChanged(New GIS_EventArgs(_x, _y, _z, _spatialID))
    End Sub

    ''' <summary>
    ''' Degrees are whole numbers within the limit, minutes whole from 0 to 59, seconds from 0 to
    ''' under 60. An empty box is valid.
    ''' </summary>
    Private Function AngleIsValid(ByVal deg As TextBox, ByVal min As TextBox, ByVal sec As TextBox, ByVal limit As Integer, ByVal name As String) As Boolean
        Dim ok As Boolean = True
        ' Degrees must be whole: "12.5" fails because Val gives 12.5, which differs from its
        ' floor. The limit is 90 for latitude and 180 for longitude.
        If deg.Text.Length > 0 AndAlso Not (IsNumeric(deg.Text) AndAlso Val(deg.Text) = Math.Floor(Val(deg.Text)) AndAlso Math.Abs(Val(deg.Text)) <= limit) Then
            ok = False
            setControlValid(deg, False, String.Format("{0} degrees must be a whole number from -{1} to {1}.", name, limit))
        Else
            setControlValid(deg, True, "")
        End If
        If min.Text.Length > 0 AndAlso Not (IsNumeric(min.Text) AndAlso Val(min.Text) = Math.Floor(Val(min.Text)) AndAlso Val(min.Text) >= 0 AndAlso Val(min.Text) < 60) Then
            ok = False
            setControlValid(min, False, String.Format("{0} minutes must be a whole number from 0 to 59.", name))
        Else
            setControlValid(min, True, "")
        End If
        ' Seconds, unlike degrees and minutes, may carry a fraction.
        If sec.Text.Length > 0 AndAlso Not (IsNumeric(sec.Text) AndAlso Val(sec.Text) >= 0 AndAlso Val(sec.Text) < 60) Then
            ok = False
            setControlValid(sec, False, String.Format("{0} seconds must be a decimal value from 0 to less than 60.", name))
        Else
            setControlValid(sec, True, "")
        End If
        Return ok
    End Function

    Private Function controlsAreValid() As Boolean Implements IGIS_OneMilepost.controlsAreValid
        Dim ok As Boolean = True

        If Me.txtSpatialID.Text.Length > CInt(25) Then
            ok = False
            setControlValid(Me.txtSpatialID, False, "SpatialID must be 25 characters or less.")
        Else
            setControlValid(Me.txtSpatialID, True, "")
        End If

        Try
            ' Z is rejected when it is not numeric, when its integer part after CInt has more than
            ' 7 characters (8 with a leading "-"), or when it has more than 3 digits after the
            ' point. CInt throws OverflowException for values outside the Int32 range, which the
            ' Catch turns into the same error.
            If (Me.txtZ.Text.Length > 0 And Not IsNumeric(Me.txtZ.Text)) _
                OrElse (IsNumeric(Me.txtZ.Text) AndAlso
                    CInt(Me.txtZ.Text).ToString.Length > CInt(IIf(Me.txtZ.Text.IndexOf("-") = 0, 8, 7))) _
                OrElse (IsNumeric(Me.txtZ.Text) AndAlso
                    Me.txtZ.Text.IndexOf("."c) > -1 AndAlso
                    Me.txtZ.Text.Substring(Me.txtZ.Text.IndexOf("."c) + 1).Length > 3) Then
                ok = False
                setControlValid(Me.txtZ, False, "Z must be a decimal value with a precision of 7 or less and a scale of 3 or less.((-)NNNNNNN.NNN)")
            Else
                ' A valid Z is rewritten with three decimals, so "12.5" becomes "12.500".
                If IsNumeric(Me.txtZ.Text) Then Me.txtZ.Text = Format(CDec(Me.txtZ.Text), "#0.000")
                setControlValid(Me.txtZ, True, "")
            End If
        Catch ex As OverflowException
            ok = False
            setControlValid(Me.txtZ, False, "Z must be a decimal value with a precision of 7 or less and a scale of 3 or less.((-)NNNNNNN.NNN)")
        End Try

        ' The non-short-circuit And runs both angle checks, so every box gets its colour and tip
        ' even after an earlier failure.
        ok = AngleIsValid(Me.txtLatDegrees, Me.txtLatMinutes, Me.txtLatSeconds, 90, "Latitude") And ok
        ok = AngleIsValid(Me.txtLongDegrees, Me.txtLongMinutes, Me.txtLongSeconds, 180, "Longitude") And ok

        _hasErrors = Not (ok)
        Return ok
    End Function

    Private Sub setControlValid(ByVal ctl As Control, ByVal valid As Boolean, ByVal msg As String) Implements IGIS_OneMilepost.setControlValid
        If valid Then
            ctl.BackColor = System.Drawing.Color.White
        Else
            ctl.BackColor = System.Drawing.Color.Yellow
        End If
        ' A valid box gets an empty message, which clears any earlier tip.
        tip.SetToolTip(ctl, msg)
    End Sub
End Class
