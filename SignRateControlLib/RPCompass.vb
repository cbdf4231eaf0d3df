''' <summary>
''' Draws up to eight labelled spokes of a compass rose. Each spoke is a 2-pixel blue line with a
''' round end cap, drawn from the fixed centre (100, 100) toward its direction, with its caption
''' near the end in the control's ForeColor and Font. A spoke appears only when its caption is not
''' empty. In Visual Basic a Nothing string compares equal to "", so unset captions stay hidden too,
''' and clearCompass hides every spoke by emptying all eight captions. Coordinates are fixed pixels
''' and do not follow the control's size. The caption setters do not call Invalidate, so a change
''' shows on the next repaint.
''' </summary>
Public Class RPCompass

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Code to implement the control."


    Private _Ntext As String
    Private _NEtext As String
    Private _Etext As String
    Private _SEtext As String
    Private _Stext As String
    Private _SWtext As String
    Private _Wtext As String
    Private _NWtext As String

    'clear the contents of the caption strings
    Public Sub clearCompass()
        _Ntext = ""
        _NEtext = ""
        _Etext = ""
        _SEtext = ""
        _Stext = ""
        _SWtext = ""
        _Wtext = ""
        _NWtext = ""
    End Sub

    Public Property CaptionNorth() As String
        Get
            Return _Ntext
        End Get
        Set(ByVal Value As String)
            _Ntext = Value
        End Set
    End Property

    Public Property CaptionNE() As String
        Get
            Return _NEtext
        End Get
        Set(ByVal Value As String)
            _NEtext = Value
        End Set
    End Property

    Public Property CaptionEast() As String
        Get
            Return _Etext
        End Get
        Set(ByVal Value As String)
            _Etext = Value
        End Set
    End Property
    Public Property CaptionSE() As String
        Get
            Return _SEtext
        End Get
        Set(ByVal Value As String)
            _SEtext = Value
        End Set
    End Property
    Public Property CaptionSouth() As String
        Get
            Return _Stext
        End Get
        Set(ByVal Value As String)
            _Stext = Value
        End Set
    End Property
    Public Property CaptionSW() As String
        Get
            Return _SWtext
        End Get
        Set(ByVal Value As String)
            _SWtext = Value
        End Set
    End Property
    Public Property CaptionWest() As String
        Get
            Return _Wtext
        End Get
        Set(ByVal Value As String)
            _Wtext = Value
        End Set
    End Property
    Public Property CaptionNW() As String
        Get
            Return _NWtext
        End Get
        Set(ByVal Value As String)
            _NWtext = Value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics
        Dim additional As Pen
        Dim addBrush As Brush

        g = pe.Graphics
        additional = New Pen(Color.Blue, 2F)
        addBrush = New SolidBrush(Me.ForeColor)
        additional.EndCap = Drawing2D.LineCap.Round

        If _Ntext <> "" Then
            g.DrawLine(additional, 100, 100, 100, 50)
            g.DrawString(_Ntext, Me.Font, addBrush, 82, 35)
        End If
        If _NEtext <> "" Then
            g.DrawLine(additional, 100, 100, 138, 62)
            g.DrawString(_NEtext, Me.Font, addBrush, 140, 52)
        End If
        If _Etext <> "" Then
            g.DrawLine(additional, 100, 100, 150, 100)
            g.DrawString(_Etext, Me.Font, addBrush, 155, 94)
        End If
        If _SEtext <> "" Then
            g.DrawLine(additional, 100, 100, 138, 138)
            g.DrawString(_SEtext, Me.Font, addBrush, 140, 140)
        End If
        If _Stext <> "" Then
            g.DrawLine(additional, 100, 100, 100, 150)
            g.DrawString(_Stext, Me.Font, addBrush, 82, 152)
        End If
        If _SWtext <> "" Then
            g.DrawLine(additional, 100, 100, 62, 138)
            g.DrawString(_SWtext, Me.Font, addBrush, 27, 138)
        End If
        If _Wtext <> "" Then
            g.DrawLine(additional, 100, 100, 50, 100)
            g.DrawString(_Wtext, Me.Font, addBrush, 10, 94)
        End If
        If _NWtext <> "" Then
            g.DrawLine(additional, 100, 100, 62, 62)
            g.DrawString(_NWtext, Me.Font, addBrush, 27, 52)
        End If

    End Sub

#End Region

End Class
