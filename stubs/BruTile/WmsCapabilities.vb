' Stand-in for BruTile (BruTile.Wms capabilities reading), written from this repository's callers.
Imports System.IO
Imports System.Net
Imports System.Xml.Linq

Namespace BruTile.Wms

    ''' <summary>A WMS GetCapabilities answer, read from a URL or a stream (WMS 1.1.1 and 1.3.0).</summary>
    Public Class WmsCapabilities
        Public Property Version As String = ""
        Public Property Service As New Service()
        Public Property Capability As New Capability()

        Public Sub New(url As Uri)
            Using wc As New WebClient()
                Using s As Stream = wc.OpenRead(url)
                    Read(XDocument.Load(s))
                End Using
            End Using
        End Sub

        Public Sub New(stream As Stream)
            Read(XDocument.Load(stream))
        End Sub

        Public Sub New(doc As XDocument)
            Read(doc)
        End Sub

        Private Sub Read(doc As XDocument)
            Dim root = doc.Root
            If root Is Nothing OrElse Not (root.Name.LocalName = "WMS_Capabilities" OrElse root.Name.LocalName = "WMT_MS_Capabilities") Then
                Throw New InvalidDataException("no WMS capabilities document")
            End If
            Version = If(root.Attribute("version")?.Value, "")
            Dim svc = Child(root, "Service")
            If svc IsNot Nothing Then
                Service.Name = Text(svc, "Name") : Service.Title = Text(svc, "Title") : Service.Abstract = Text(svc, "Abstract")
                Service.Fees = Text(svc, "Fees") : Service.AccessConstraints = Text(svc, "AccessConstraints")
            End If
            Dim cap = Child(root, "Capability")
            If cap IsNot Nothing Then
                Dim req = Child(cap, "Request")
                If req IsNot Nothing Then
                    Dim gm = Child(req, "GetMap")
                    If gm IsNot Nothing Then
                        For Each c In gm.Elements()
                            If c.Name.LocalName = "Format" Then Capability.Request.GetMap.Format.Add(c.Value.Trim())
                            If c.Name.LocalName <> "DCPType" Then Continue For
                            ' Of the request section, only GetMap is read here, and of each
                            ' DCPType only the HTTP Get address. BruTile's WmsCapabilities also
                            ' reads GetCapabilities, GetFeatureInfo and other request types.
                            Dim href = c.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "Get")?.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "OnlineResource")?.Attributes().FirstOrDefault(Function(a) a.Name.LocalName = "href")?.Value
                            Dim d As New DCPType()
                            d.Http.Get.OnlineResource.Href = If(href, "")
                            Capability.Request.GetMap.DCPType.Add(d)
                        Next
                    End If
                End If
                Dim lay = Child(cap, "Layer")
                If lay IsNot Nothing Then Capability.Layer = ReadLayer(lay)
            End If
        End Sub

        Private Shared Function ReadLayer(e As XElement) As Layer
            Dim l As New Layer With {.Name = Text(e, "Name"), .Title = Text(e, "Title"), .Abstract = Text(e, "Abstract")}
            ' A layer keeps only these elements here. BruTile also reads others, such as the
            ' geographic bounding box (EX_GeographicBoundingBox or LatLonBoundingBox), keyword
            ' lists and dimensions, which this stub skips.
            For Each c In e.Elements()
                Select Case c.Name.LocalName
                    Case "SRS" : l.SRS.Add(c.Value.Trim())
                    Case "CRS" : l.CRS.Add(c.Value.Trim())
                    Case "Style" : l.Style.Add(New Style With {.Name = Text(c, "Name"), .Title = Text(c, "Title")})
                    Case "BoundingBox"
                        l.BoundingBox.Add(New BoundingBox With {
                            .CRS = If(c.Attribute("CRS")?.Value, c.Attribute("SRS")?.Value),
                            .MinX = Num(c, "minx"), .MinY = Num(c, "miny"), .MaxX = Num(c, "maxx"), .MaxY = Num(c, "maxy")})
                    Case "MinScaleDenominator" : l.MinScaleDenominator = Double.Parse(c.Value, Globalization.CultureInfo.InvariantCulture)
                    Case "MaxScaleDenominator" : l.MaxScaleDenominator = Double.Parse(c.Value, Globalization.CultureInfo.InvariantCulture)
                    Case "Layer" : l.ChildLayers.Add(ReadLayer(c))
                End Select
            Next
            Return l
        End Function

        Private Shared Function Child(e As XElement, name As String) As XElement
            Return e.Elements().FirstOrDefault(Function(x) x.Name.LocalName = name)
        End Function

        Private Shared Function Text(e As XElement, name As String) As String
            Dim c = Child(e, name)
            Return If(c Is Nothing, Nothing, c.Value.Trim())
        End Function

        Private Shared Function Num(e As XElement, attr As String) As Double
            Dim a = e.Attribute(attr)
            Return If(a Is Nothing, 0.0, Double.Parse(a.Value, Globalization.CultureInfo.InvariantCulture))
        End Function
    End Class

    Public Class Service
        Public Property Name As String
        Public Property Title As String
        Public Property Abstract As String
        Public Property Fees As String
        Public Property AccessConstraints As String
    End Class

    Public Class Capability
        Public Property Layer As New Layer()
        Public Property Request As New Request()
    End Class

    Public Class Request
        Public Property GetMap As New OperationType()
    End Class

    Public Class OperationType
        Public Property Format As New List(Of String)
        Public Property DCPType As New List(Of DCPType)
    End Class

    Public Class DCPType
        Public Property Http As New Http()
    End Class

    Public Class Http
        Public Property [Get] As New [Get]()
    End Class

    Public Class [Get]
        Public Property OnlineResource As New OnlineResource()
    End Class

    Public Class OnlineResource
        Public Property Href As String = ""
    End Class

    Public Class Layer
        Public Property Name As String
        Public Property Title As String
        Public Property Abstract As String
        Public Property SRS As New List(Of String)
        Public Property CRS As New List(Of String)
        Public Property Style As New List(Of Style)
        Public Property BoundingBox As New List(Of BoundingBox)
        Public Property MinScaleDenominator As Double?
        Public Property MaxScaleDenominator As Double?
        Public Property ChildLayers As New List(Of Layer)
    End Class

    Public Class Style
        Public Property Name As String
        Public Property Title As String
    End Class

    Public Class BoundingBox
        Public Property CRS As String
        Public Property MinX As Double
        Public Property MinY As Double
        Public Property MaxX As Double
        Public Property MaxY As Double
    End Class

End Namespace
