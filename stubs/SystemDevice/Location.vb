' Stand-in for System.Device.Location, written from this repository's callers (no location sensor on this machine).
Namespace System.Device.Location

    Public Enum GeoPositionStatus
        Ready = 0
        Initializing = 1
        NoData = 2
        Disabled = 3
    End Enum

    Public Class GeoCoordinate
        Public Shared ReadOnly Unknown As New GeoCoordinate()
        Public Property Latitude As Double = Double.NaN
        Public Property Longitude As Double = Double.NaN
        Public Sub New()
        End Sub
        ''' <summary>
        ''' This stub accepts any numbers, while the GeoCoordinate of System.Device.Location throws
        ''' ArgumentOutOfRangeException for a latitude outside -90..90 or a longitude outside
        ''' -180..180.
        ''' </summary>
        Public Sub New(latitude As Double, longitude As Double)
            Me.Latitude = latitude : Me.Longitude = longitude
        End Sub
        Public ReadOnly Property IsUnknown As Boolean
            Get
                Return Double.IsNaN(Latitude) OrElse Double.IsNaN(Longitude)
            End Get
        End Property
    End Class

    Public Class GeoPosition(Of T)
        Public Property Location As T
        Public Property Timestamp As DateTimeOffset
    End Class

    ''' <summary>Watches the location sensor; there is none here, so Start leaves the status at NoData.</summary>
    Public Class GeoCoordinateWatcher
        Implements IDisposable
        Public ReadOnly Property Status As GeoPositionStatus = GeoPositionStatus.Disabled
        Public ReadOnly Property Position As New GeoPosition(Of GeoCoordinate) With {.Location = GeoCoordinate.Unknown}
        Public Sub Start()
            _Status = GeoPositionStatus.NoData
        End Sub
        Public Sub [Stop]()
            _Status = GeoPositionStatus.Disabled
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
        End Sub
    End Class

End Namespace
