''' <summary>
''' A Windows Forms user control for editing one milepost's position in decimal degrees: longitude,
''' latitude, a Z value and a spatial ID. SetBinding loads stored values into the text boxes. When
''' any of the four boxes loses focus, all boxes are validated. Only if every box passes are the
''' texts parsed into the private fields and CoordinatesChanged raised with them. Validation marks
''' bad boxes in yellow with a tooltip message and records the outcome in HasErrors. The milepost
''' type passed to the constructor only changes the group box caption.
''' </summary>
Public Class GIS_OneMilepost_DD
    Implements SignRateControlLib.IGIS_OneMilepost

    Private _x As Decimal
    Private _y As Decimal
    Private _z As Decimal
    Private _spatialID As String
    ''' <summary>
    ''' One tooltip instance holds the messages for all four boxes.
    ''' </summary>
    Private tip As New ToolTip

    ''' <summary>
    ''' Only controlsAreValid sets this, so it reflects the most recent validation and stays False
    ''' until that first runs.
    ''' </summary>
    Private _hasErrors As Boolean = False


    Private Const ONE_MILEPOST As String = "milepost"
    Private Const FROM_MILEPOST As String = "FROM" & " milepost"
    Private Const TO_MILEPOST As String = "TO" & " milepost"

    Public Event CoordinatesChanged As IGIS_OneMilepost.CoordinatesChangedEventHandler Implements IGIS_OneMilepost.CoordinatesChanged
    Public ReadOnly Property HasErrors() As Boolean Implements IGIS_OneMilepost.HasErrors
        Get
            Return _hasErrors
        End Get
    End Property


    ''' <summary>
    ''' For example, FromMilepost gives the caption "Spatial data for FROM milepost (Decimal
    ''' Degrees)".
    ''' </summary>
    Public Sub New(ByVal milePost As IGIS_OneMilepost.MilepostType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim name As String = ""
        Select Case milePost
            Case IGIS_OneMilepost.MilepostType.OneMilepost
                name = ONE_MILEPOST
            Case IGIS_OneMilepost.MilepostType.FromMilepost
                name = FROM_MILEPOST
            Case IGIS_OneMilepost.MilepostType.ToMilepost
                name = TO_MILEPOST
        End Select
        Me.GroupBox1.Text = String.Format("Spatial data for {0} (Decimal Degrees)", name)
    End Sub
    ''' <summary>
    ''' Parses the boxes with CDec. An empty box yields Nothing, which for Decimal is 0, so an empty
    ''' box and a zero become the same value. Control_Leave runs this only after validation passes,
    ''' because a non-numeric text would make CDec throw.
    ''' </summary>
    Public Sub ConvertData()

        If Me.txtLongitude.Text.Length = 0 Then
            _x = Nothing
        Else
            _x = CDec(Me.txtLongitude.Text)
        End If

        If Me.txtLatitude.Text.Length = 0 Then
            _y = Nothing
        Else
            _y = CDec(Me.txtLatitude.Text)
        End If

        If Me.txtZ.Text.Length = 0 Then
            _z = Nothing
        Else
            _z = CDec(Me.txtZ.Text)
        End If

        ' An empty spatial ID is stored as Nothing rather than as the box's text.
        If Me.txtSpatialID.Text.Length > 0 Then
            _spatialID = Me.txtSpatialID.Text
        Else
            _spatialID = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loads values without validating them and without raising CoordinatesChanged.
    ''' </summary>
    Public Sub SetBinding(ByVal x As Decimal, ByVal y As Decimal, ByVal z As Decimal, ByVal spatialID As String) Implements IGIS_OneMilepost.SetBinding

        _x = x
        _y = y
        _z = z
        _spatialID = spatialID

        ' Zero counts as no value here, and shows an empty box.
        Me.txtLatitude.Text = If(_y <> 0, _y.ToString, "")
        Me.txtLongitude.Text = If(_x <> 0, _x.ToString, "")
        Me.txtSpatialID.Text = _spatialID
        ' Z is shown with three decimals, so 5 becomes "5.000", the same format that validation
        ' applies.
        Me.txtZ.Text = If(_z <> 0, Format(_z, "#0.000"), "")

    End Sub
    ''' <summary>
    ''' If any box fails validation, the fields keep their previous values and no event is raised.
    ''' </summary>
    Private Sub Control_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLongitude.Leave, txtLatitude.Leave, txtSpatialID.Leave, txtZ.Leave

        If Not ControlsAreValid() Then Exit Sub
        ConvertData()
        RaiseEvent CoordinatesChanged(New GIS_EventArgs(_x, _y, _z, _spatialID))

    End Sub

    ''' <summary>
    ''' Checks every box with no early exit, so all bad boxes are marked at once, and returns True
    ''' only when all of them pass.
    ''' </summary>
    Private Function controlsAreValid() As Boolean Implements IGIS_OneMilepost.controlsAreValid
        Dim ok As Boolean = True

        If Me.txtSpatialID.Text.Length > CInt(25) Then
            ok = False
            setControlValid(Me.txtSpatialID, False, "SpatialID must be 25 characters or less.")
        Else
            setControlValid(Me.txtSpatialID, True, "")
        End If

        Try
            ' Z fails if it is non-empty and non-numeric, if its whole part as converted by CInt
            ' has more than 7 digits (8 characters are allowed when it starts with a minus), or if
            ' more than 3 digits follow the dot. For example, "-1234567.25" gives "-1234567",
            ' which is 8 characters, plus 2 decimals, so it passes. A value too large for Integer
            ' makes CInt throw OverflowException, which is caught below and treated as invalid.
            If (Me.txtZ.Text.Length > 0 And Not IsNumeric(Me.txtZ.Text)) _
                OrElse (IsNumeric(Me.txtZ.Text) AndAlso
                    CInt(Me.txtZ.Text).ToString.Length > CInt(IIf(Me.txtZ.Text.IndexOf("-") = 0, 8, 7))) _
                OrElse (IsNumeric(Me.txtZ.Text) AndAlso
                    Me.txtZ.Text.IndexOf("."c) > -1 AndAlso
                    Me.txtZ.Text.Substring(Me.txtZ.Text.IndexOf("."c) + 1).Length > 3) Then

                ok = False
                setControlValid(Me.txtZ, False, "Z must be a decimal value with a precision of 7 or less and a scale of 3 or less.((-)NNNNNNN.NNN)")
            Else
                If IsNumeric(Me.txtZ.Text) Then
                    ' A valid Z is rewritten with three decimals, so "12.5" becomes "12.500"
                    ' before ConvertData reads it.
                    Me.txtZ.Text = Format(CDec(Me.txtZ.Text), "#0.000")
                End If
                setControlValid(Me.txtZ, True, "")
            End If
        Catch ex As OverflowException
            ok = False
            setControlValid(Me.txtZ, False, "Z must be a decimal value with a precision of 7 or less and a scale of 3 or less.((-)NNNNNNN.NNN)")
        End Try

        Try
            ' Longitude uses the same rules with at most 3 whole digits (4 characters with a
            ' minus) and at most 10 decimals, so "-122.1234567890" passes.
            If (Me.txtLongitude.Text.Length > 0 And Not IsNumeric(Me.txtLongitude.Text)) _
                OrElse (IsNumeric(Me.txtLongitude.Text) AndAlso
                    CInt(Me.txtLongitude.Text).ToString.Length > CInt(IIf(Me.txtLongitude.Text.IndexOf("-") = 0, 4, 3))) _
                OrElse (IsNumeric(Me.txtLongitude.Text) AndAlso
                    Me.txtLongitude.Text.IndexOf("."c) > -1 AndAlso
                    Me.txtLongitude.Text.Substring(Me.txtLongitude.Text.IndexOf("."c) + 1).Length > 10) Then
                ok = False
                setControlValid(Me.txtLongitude, False, "Longitude must be a decimal value with a precision of 3 or less and a scale of 10 or less.((-)NNN.NNNNNNNNNN)")
            Else
                setControlValid(Me.txtLongitude, True, "")
            End If
        Catch ex As OverflowException
            ok = False
            setControlValid(Me.txtLongitude, False, "Longitude must be a decimal value with a precision of 3 or less and a scale of 10 or less.((-)NNN.NNNNNNNNNN)")
        End Try


        Try
            ' Latitude applies exactly the limits used for longitude.
            If (Me.txtLatitude.Text.Length > 0 And Not IsNumeric(Me.txtLatitude.Text)) _
                OrElse (IsNumeric(Me.txtLatitude.Text) AndAlso
                    CInt(Me.txtLatitude.Text).ToString.Length > CInt(IIf(Me.txtLatitude.Text.IndexOf("-") = 0, 4, 3))) _
                OrElse (IsNumeric(Me.txtLatitude.Text) AndAlso
                    Me.txtLatitude.Text.IndexOf("."c) > -1 AndAlso
                    Me.txtLatitude.Text.Substring(Me.txtLatitude.Text.IndexOf("."c) + 1).Length > 10) Then
                ok = False
                setControlValid(Me.txtLatitude, False, "Latitude must be a decimal value with a precision of 3 or less and a scale of 10 or less.((-)NNN.NNNNNNNNNN)")
            Else
                setControlValid(Me.txtLatitude, True, "")
            End If
        Catch ex As OverflowException
            ok = False
            setControlValid(Me.txtLatitude, False, "Latitude must be a decimal value with a precision of 3 or less and a scale of 10 or less.((-)NNN.NNNNNNNNNN)")
        End Try
        _hasErrors = Not (ok)
        Return ok
    End Function

    ''' <summary>
    ''' A bad box gets a yellow background and its message. A valid box returns to white, and its
    ''' tooltip text is replaced by the empty message.
    ''' </summary>
    Private Sub setControlValid(ByVal ctl As Control, ByVal valid As Boolean, ByVal msg As String) Implements IGIS_OneMilepost.setControlValid
        If valid Then
            ctl.BackColor = System.Drawing.Color.White
        Else
            ctl.BackColor = System.Drawing.Color.Yellow
        End If
        tip.SetToolTip(ctl, msg)
    End Sub
End Class
