''' <summary>
''' A panel that takes one milepost's spatial ID and coordinates (decimal degrees, degrees minutes
''' seconds or state plane), validates them and reports them through CoordinatesChanged.
''' </summary>
Public Interface IGIS_OneMilepost

    Enum MilepostType
        OneMilepost
        FromMilepost
        ToMilepost
        ReferencePoint
        SignPost
    End Enum

    Event CoordinatesChanged(ByVal e As GIS_EventArgs)

    ReadOnly Property HasErrors() As Boolean

    Sub SetBinding(ByVal x As Decimal, ByVal y As Decimal, ByVal z As Decimal, ByVal spatialID As String)

    Function controlsAreValid() As Boolean

    Sub setControlValid(ByVal ctl As Control, ByVal valid As Boolean, ByVal msg As String)
End Interface
