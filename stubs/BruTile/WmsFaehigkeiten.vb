' Stand-in for NORNERIO.Standard.WebTile.Wms (the German-named WMS capability classes), written from this repository's callers.
' One implementation: WmsFaehigkeiten and WmsEbene are views on BruTile.Wms.WmsCapabilities and Layer, to which they convert.
Imports BruTile.Wms

Namespace NORNERIO.Standard.WebTile.Wms

    Public Class WmsFaehigkeiten
        Private ReadOnly _Caps As WmsCapabilities

        Public Sub New(caps As WmsCapabilities)
            _Caps = caps
        End Sub

        Public Shared Widening Operator CType(caps As WmsCapabilities) As WmsFaehigkeiten
            Return If(caps Is Nothing, Nothing, New WmsFaehigkeiten(caps))
        End Operator

        Public ReadOnly Property Dienst As WmsDienst
            Get
                Return New WmsDienst(_Caps.Service)
            End Get
        End Property

        ''' <summary>Die Adresse der GetMap-Anfrage (erster DCP-Eintrag), leer, wenn sie fehlt.</summary>
        Public ReadOnly Property KartenAnschrift As String
            Get
                Dim d = _Caps.Capability.Request.GetMap.DCPType
                Return If(d.Count = 0, "", If(d(0).Http.Get.OnlineResource.Href, ""))
            End Get
        End Property

        ''' <summary>Alle Ebenen mit Namen, aus dem ganzen Ebenenbaum.</summary>
        Public ReadOnly Property Ebenen As List(Of WmsEbene)
            Get
                Dim l As New List(Of WmsEbene)
                Sammeln(_Caps.Capability.Layer, l)
                Return l
            End Get
        End Property

        Public Function EbeneNachName(name As String) As WmsEbene
            Return Ebenen.FirstOrDefault(Function(e) String.Equals(e.Name.Trim, If(name, "").Trim, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Shared Sub Sammeln(layer As Layer, l As List(Of WmsEbene))
            If layer Is Nothing Then Return
            If Not String.IsNullOrEmpty(layer.Name) Then l.Add(New WmsEbene(layer))
            For Each c In layer.ChildLayers
                Sammeln(c, l)
            Next
        End Sub
    End Class

    Public Class WmsDienst
        Private ReadOnly _Service As Service

        Public Sub New(service As Service)
            _Service = service
        End Sub

        Public ReadOnly Property Beschreibung As String
            Get
                Return _Service.Abstract
            End Get
        End Property

        Public ReadOnly Property Nutzungsbedingungen As String
            Get
                Return _Service.AccessConstraints
            End Get
        End Property

        Public ReadOnly Property Gebuehren As String
            Get
                Return _Service.Fees
            End Get
        End Property
    End Class

    Public Structure GeoRechteck
        Public Links As Double, Unten As Double, Rechts As Double, Oben As Double
    End Structure

    Public Class WmsEbene
        Private ReadOnly _Layer As Layer

        Public Sub New(layer As Layer)
            _Layer = layer
        End Sub

        Public Shared Widening Operator CType(layer As Layer) As WmsEbene
            Return If(layer Is Nothing, Nothing, New WmsEbene(layer))
        End Operator

        Public ReadOnly Property Name As String
            Get
                Return If(_Layer.Name, "")
            End Get
        End Property

        Public ReadOnly Property Titel As String
            Get
                Return If(_Layer.Title, "")
            End Get
        End Property

        ''' <summary>Das Rechteck der Ebene in WGS84 (die BoundingBox in EPSG:4326 oder CRS:84), Nothing ohne eine solche.</summary>
        Public ReadOnly Property GeographischeAusdehnung As GeoRechteck?
            Get
                Dim b = _Layer.BoundingBox.LastOrDefault(Function(x) x.CRS IsNot Nothing AndAlso (x.CRS.Contains("4326") OrElse x.CRS.ToUpper.Contains("CRS:84")))
                If b Is Nothing Then Return Nothing
                Return New GeoRechteck With {.Links = b.MinX, .Unten = b.MinY, .Rechts = b.MaxX, .Oben = b.MaxY}
            End Get
        End Property

        Public ReadOnly Property ScaleHintMax As Double?
            Get
                Return _Layer.MaxScaleDenominator
            End Get
        End Property

        Public ReadOnly Property ScaleHintMin As Double?
            Get
                Return _Layer.MinScaleDenominator
            End Get
        End Property

        Public ReadOnly Property Darstellungen As List(Of Style)
            Get
                Return _Layer.Style
            End Get
        End Property

        Public ReadOnly Property Koordinatensysteme As List(Of String)
            Get
                Return _Layer.SRS.Concat(_Layer.CRS).ToList()
            End Get
        End Property
    End Class

End Namespace
