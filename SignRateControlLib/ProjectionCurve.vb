' Draws a projected PSC curve against years. Each year i from startyear gets PSC = constant +
' slope * i^exponent. That value is turned into 0–1 ratios and then scaled into the client area
' inside a 25-pixel margin. Optional project rows from projectPSCs are plotted as orange "x" marks
' on the same axes, and gray lines mark the should-repair and must-repair levels. Property setters
' clear validity flags and call Invalidate, and Curve_Paint recomputes curveRatios or pointRatios
' only while their flag is false, so any new input that moves the curve or the marks must clear
' the matching flag.
Imports System.Drawing.Drawing2D
Public Class ProjectionCurve
    ''' <summary>
    ''' One point per year from startyear to endyear, with X the fraction of the year range and Y
    ''' the fraction down from the top of the plot; Curve_Paint multiplies these by the plot width
    ''' and height.
    ''' </summary>
    Private curveRatios() As PointF
    ''' <summary>
    ''' One point per project row, on the same 0–1 axes as curveRatios, filled by CalcPointRatios.
    ''' </summary>
    Private pointRatios() As PointF
    ''' <summary>
    ''' These flags make Paint recompute the ratio arrays only after a setter clears them, not on
    ''' every repaint or resize.
    ''' </summary>
    Private pointRatiosValid As Boolean = False
    Private curveRatiosValid As Boolean = False
    ''' <summary>
    ''' Rows are read by the columns "PSCYear" (a date) and "PSC" (a number from 0 to 100).
    ''' </summary>
    Private _projectPSCs As DataView
    Public Property projectPSCs() As DataView
        Get
            Return _projectPSCs
        End Get
        Set(ByVal Value As DataView)
            _projectPSCs = Value
            ' Only a year range that has not been set is taken from the data: the first row gives
            ' the start year and the last row the end year, so the view's row order decides the
            ' range.
            If IsNothing(_startYear) Then
                startyear = CDate(projectPSCs.Item(0).Item("PSCYear")).Year
            End If
            If IsNothing(_endYear) Then
                endyear = CDate(projectPSCs.Item(projectPSCs.Count - 1).Item("PSCYear")).Year
            End If
            ' New rows change only the marks, so the curve ratios stay valid.
            pointRatiosValid = False 'need to regen points
        End Set
    End Property
    ' Nothing until set, so the data's first year is taken; 1952 until then.
    Private _startYear As Int32?
    Public Property startyear() As Int32
        Get
            Return If(_startYear, 1952)
        End Get
        Set(ByVal Value As Int32)
            ' Both arrays use the year range for X, so both flags are cleared.
            _startYear = Value
            curveRatiosValid = False
            pointRatiosValid = False
            Invalidate()
        End Set
    End Property
    Private _endYear As Int32?
    Public Property endyear() As Int32
        Get
            Return If(_endYear, 2003)
        End Get
        Set(ByVal Value As Int32)
            _endYear = Value
            curveRatiosValid = False 'calc will render new display
            pointRatiosValid = False 'need to regen points
            Invalidate()
        End Set
    End Property
    Private _constant As Double = 100
    Public Property constant() As Double
        Get
            Return _constant
        End Get
        Set(ByVal Value As Double)
            _constant = Value
            curveRatiosValid = False 'calc will render new display ratios
            'pointsvalid still true for yeardiff = 0; projects do not change
            Invalidate()
        End Set
    End Property
    Private _slope As Double = -0.66
    Public Property slope() As Double
        Get
            Return _slope
        End Get
        Set(ByVal Value As Double)
            _slope = Value
            curveRatiosValid = False 'calc will render new display ratios
            'pointsvalid still true for yeardiff = 0; projects do not change
            Invalidate()
        End Set
    End Property
    Private _exponent As Double = 2
    Public Property exponent() As Double
        Get
            Return _exponent
        End Get
        Set(ByVal Value As Double)
            _exponent = Value
            curveRatiosValid = False 'calc will render new display ratios
            'pointsvalid still true for yeardiff = 0; projects do not change
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stored as the fraction down from the top where the should-repair line is drawn; the property
    ''' shows it as a PSC value, so the default 0.4 reads as 60.
    ''' </summary>
    Private _should As Single = 0.4
    Public Property shouldPSC() As Int32
        Get
            Return CInt(100 - (_should * 100))
        End Get
        Set(ByVal Value As Int32)
            ' Setting 60 stores 1 - 0.6 = 0.4, the same mapping Y = 1 - PSC/100 that the curve
            ' uses. Only a repaint is needed because no ratio depends on this value.
            _should = (1 - (Value / 100))
            Invalidate()
        End Set
    End Property
    Private _must As Single = 0.6
    Public Property mustPSC() As Int32
        Get
            Return CInt(100 - (_must * 100))
        End Get
        Set(ByVal Value As Int32)
            _must = (1 - (Value / 100))
            Invalidate()
        End Set
    End Property
    Public Sub New(ByVal constant As Double, _
                   ByVal slope As Double, _
                   ByVal exponent As Double)
        ' The default constructor runs first so the control is initialized before the setters call
        ' Invalidate.
        Me.New()
        Me.constant = constant
        Me.slope = slope
        Me.exponent = exponent
    End Sub
    Public Sub New(ByVal table As DataView, _
                   ByVal constant As Double, _
                   ByVal slope As Double, _
                   ByVal exponent As Double)
        Me.New(constant, slope, exponent)
        ' The table is assigned last, so its first and last years become the range unless a range
        ' was set earlier.
        Me.projectPSCs = table
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Curve_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A range of less than one year has no curve to draw; CalcCurveRatios fills nothing in
        ' that case.
        If endyear - startyear < 1 Then Exit Sub
        ' Holds yrDiff + 1 points, the same count CalcCurveRatios allocates, so each curve ratio
        ' gets one pixel point.
        Dim can(endyear - startyear) As PointF
        Dim dMargin As Integer
        Dim xPoint, yPoint As Double
        Dim width, height As Single
        Dim family As FontFamily
        Dim font As Font
        Dim halfHeight As Single
        Dim pitch As Double
        dMargin = 25 'we want PointFs offset from margin
        ' The plot area is the client size less a margin on each side; the margins leave room for
        ' the tick labels.
        width = Me.ClientSize.Width - (2 * dMargin) 'returns integer
        height = Me.ClientSize.Height - (2 * dMargin) 'returns integer
        family = New FontFamily("Times New Roman")
        font = New Font(family, 10, FontStyle.Regular, GraphicsUnit.Pixel)
        halfHeight = font.Height / 2

        'draw liens on bottom of must repair and should repair areas
        e.Graphics.DrawLine(Pens.Gray, dMargin, (height * _must) + dMargin, _
            width + dMargin, (height * _must) + dMargin)
        e.Graphics.DrawLine(Pens.Gray, dMargin, (height * _should) + dMargin, _
            width + dMargin, (height * _should) + dMargin)
        ' A white line one pixel below each gray line is drawn under it.
        e.Graphics.DrawLine(Pens.White, dMargin, (height * _must) + dMargin + 1, _
            width + dMargin, (height * _must) + dMargin + 1)
        e.Graphics.DrawLine(Pens.White, dMargin, (height * _should) + dMargin + 1, _
            width + dMargin, (height * _should) + dMargin + 1)


        'draw must repair label
        e.Graphics.DrawString("Must Repair", font, Brushes.Black, dMargin + 10, ((height * _must) + dMargin) + halfHeight)
        'draw should repair label
        e.Graphics.DrawString("Should Repair", font, Brushes.Black, dMargin + 10, ((height * _should) + dMargin) + halfHeight)

        'run variable pitch vertical tics and labels
        pitch = 100 / (height / e.Graphics.MeasureString("1", font).Height)
        ' Rounds the PSC step up to a multiple of 5. For example, a 300-pixel plot with 12-pixel
        ' text fits 25 labels, which gives 100/25 = 4, rounded to 5.
        pitch = pitch + (5 - (pitch Mod 5)) 'make pitch even multiples of 5
        ' x runs down from the top, so the label is 100 - x: PSC 100 is at the top and 0 at the
        ' bottom.
        For x As Integer = 0 To 100 Step pitch
            yPoint = (height * x / 100) + dMargin
            'draw tic
            e.Graphics.DrawLine(Pens.Black, dMargin - 5, CSng(yPoint), dMargin, CSng(yPoint))
            e.Graphics.DrawString(CStr(100 - x), font, Brushes.Black, 1, yPoint - halfHeight)
        Next

        'do horizontal tics and labels
        pitch = (endyear - startyear) / (width / e.Graphics.MeasureString("WWWW", font).Width)
        ' Years per label, so that "WWWW"-wide labels do not overlap. For example, 51 years on a
        ' 400-pixel plot with 40-pixel labels gives 5.1, which rounds up to 10.
        pitch = pitch + (5 - (pitch Mod 5)) 'make pitch even multiples of 5

        ' Recalculated only after constant, slope, exponent or a year setter cleared the flag.
        If Not curveRatiosValid Then
            CalcCurveRatios()
        End If

        For i As Integer = 0 To curveRatios.Length - 1
            ' Year 0 is always labelled, then every pitch-th year after it.
            If i Mod CInt(pitch) = 0 Then
                xPoint = (width * curveRatios(i).X) + dMargin
                'draw tic
                e.Graphics.DrawLine(Pens.Black, CSng(xPoint), height + dMargin, _
                        CSng(xPoint), height + dMargin + 5)
                'draw label
                e.Graphics.DrawString(CStr(CInt(startyear + i)), font, _
                          Brushes.Black, xPoint, (height + dMargin) + halfHeight)
            End If
            'collect all points into array of PointFs for curve drawing
            can(i) = New PointF((width * curveRatios(i).X) + dMargin, (height * curveRatios(i).Y) + dMargin)
        Next

        ' DrawCurve draws a smooth spline through the yearly points rather than straight segments.
        e.Graphics.DrawCurve(Pens.Green, can)
        'draw border all around
        e.Graphics.DrawLine(Pens.Black, dMargin + 1, dMargin, (dMargin + 1), height + dMargin) 'left
        e.Graphics.DrawLine(Pens.Black, (dMargin + 1), height + dMargin + 1, width + dMargin, height + dMargin + 1) 'bottom
        'shadow border
        e.Graphics.DrawLine(Pens.DarkGray, dMargin, dMargin, dMargin, height + dMargin) 'left
        e.Graphics.DrawLine(Pens.DarkGray, (dMargin + 2), height + dMargin, width + dMargin, height + dMargin) 'bottom

        ' Marks are drawn only when a table was given, and after the curve and border so they sit
        ' on top.
        If Not IsNothing(_projectPSCs) Then
            If Not pointRatiosValid Then
                CalcPointRatios()
            End If
            ' A row whose year lies outside the range gets an X ratio below 0 or above 1, so its
            ' mark falls outside the plot area.
            For i As Integer = 0 To projectPSCs.Count - 1
                e.Graphics.DrawString("x", font, Brushes.DarkOrange, _
                    (width * pointRatios(i).X) + dMargin, (height * pointRatios(i).Y) + dMargin - halfHeight)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Every position comes from ClientSize, so a resize needs a full repaint; the cached ratios
    ''' stay valid because they are size-independent.
    ''' </summary>
    Private Sub Curve_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Invalidate()
    End Sub

    ''' <summary>
    ''' Evaluates the projection formula for each whole year offset and stores it as plot fractions
    ''' that do not depend on the control's size.
    ''' </summary>
    Private Sub CalcCurveRatios()
        Dim yrDiff As Int32
        Dim xFraction, yFraction, PSC As Single

        yrDiff = endyear - startyear
        If yrDiff > 0 Then
            ReDim curveRatios(yrDiff)
            Dim j As Integer = 0
            For i As Integer = 0 To yrDiff
                ' With the defaults 100, -0.66 and 2, year offset 10 gives 100 - 0.66 * 100 = 34.
                PSC = CSng(constant + (slope * (i ^ exponent)))

                ' With the default range 1952–2003, yrDiff is 51, so offset 10 sits at X = 10/51 ≈
                ' 0.196.
                xFraction = i / yrDiff 'x%
                ' Inverts PSC into a fraction from the top: a PSC of 34 gives Y = 0.66, so lower
                ' ratings sit lower on the plot.
                yFraction = 1 - (PSC / 100) 'y%
                curveRatios(j) = New PointF(xFraction, yFraction) '0 to 1 vals
                j += 1
                If xFraction > 1 And yFraction < 0 Then Exit For
            Next
        End If
        curveRatiosValid = True
    End Sub

    ''' <summary>
    ''' Maps each project row to the same fractions as the curve, so a mark lines up with the curve
    ''' year for its PSCYear.
    ''' </summary>
    Private Sub CalcPointRatios()
        Dim xFraction, yFraction As Single
        Dim yrDiff As Int32

        yrDiff = endyear - startyear
        If yrDiff > 0 Then
            ReDim pointRatios(projectPSCs.Count)
            For i As Integer = 0 To projectPSCs.Count - 1
                ' For a row dated 1972 with start year 1952 and yrDiff 51, X = 20/51 ≈ 0.39.
                xFraction = (CDate(projectPSCs.Item(i).Item("PSCYear")).Year - startyear) / yrDiff 'x%
                ' A PSC of 75 gives Y = 0.25, a quarter of the way down from the top.
                yFraction = 1 - (CInt(projectPSCs.Item(i).Item("PSC")) / 100) 'y%
                pointRatios(i) = New PointF(xFraction, yFraction) '0 to 1 vals
            Next
        End If
        pointRatiosValid = True
    End Sub

End Class
