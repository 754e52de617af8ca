' Builds WMS 1.1.1-style capabilities entries for two raster layers whose extent is fixed in code,
' as part of clsMapService. Each method appends one filled-in Layer element under a parent element
' the caller supplies, inside the caller's XmlDocument. The two methods differ only in their
' keyword list and their longitude/latitude extent. Each turns its degree box into one BoundingBox
' per advertised coordinate system, using the class field _Proj, in the same order as its eight
' SRS entries. Each also extends the caller's base URL into a GetLegendGraphic link for the
' layer's single default style.
Imports System.Data.SqlClient
Imports Oracle.ManagedDataAccess.Client
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports System.Xml
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsMapService


    ''' <summary>
    ''' Appends one Layer element to oNode_ParentLayer, with a fixed extent and a default style.
    ''' BasisURL is escaped for the legend link markup; Name also goes into it raw, so it must already
    ''' be valid XML attribute text.
    ''' </summary>
    Private Sub AddDefaultLayer_TK25(ByVal oDoc As System.Xml.XmlDocument, ByVal oNode_ParentLayer As System.Xml.XmlElement, ByVal BasisURL As String, ByVal Title As String, ByVal Name As String, ByVal [Abstract] As String)
        ' These are reused node handles. oNode_SubElement is reassigned for every child, so each
        ' child is appended before the variable moves on to the next element.
        Dim oNode_Layer As XmlElement
        Dim oNode_SubElement As XmlElement
        Dim oNode_Style As XmlElement
        Dim oNode_Keyword As XmlElement

        Dim sKeywordList As String
        Dim oKeywords() As String

        ' The BBox_* values hold the degree extent. X1/Y1 and X2/Y2 are scratch copies of the two
        ' opposite corners passed to _Proj, so the degree values stay available for every target
        ' system.
        Dim iTK25_BBox_MINX As Double = 0
        Dim iTK25_BBox_MINY As Double = 0
        Dim iTK25_BBox_MAXX As Double = 0
        Dim iTK25_BBox_MAXY As Double = 0
        Dim iTK25_X1 As Double = 0
        Dim iTK25_Y1 As Double = 0
        Dim iTK25_X2 As Double = 0
        Dim iTK25_Y2 As Double = 0

        ' The Layer is created in no namespace, and all three capability flags are written as the
        ' string "0".
        oNode_Layer = oDoc.CreateNode(Xml.XmlNodeType.Element, "Layer", "")
        oNode_Layer.SetAttribute("queryable", "0")
        oNode_Layer.SetAttribute("opaque", "0")
        oNode_Layer.SetAttribute("cascaded", "0")
        ' The Layer is attached to the parent before it is filled, so every later AppendChild adds
        ' to a node already in the tree. If a later step throws, the parent keeps a partly built
        ' Layer.
        oNode_ParentLayer.AppendChild(oNode_Layer)

        ' Name, Title and Abstract go in through InnerText, which escapes markup characters. For
        ' example, a Title of "A & B" is serialized as A &amp; B. The legend link further down is
        ' the one place where Name is not escaped.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Name", "")
        oNode_SubElement.InnerText = Name
        oNode_Layer.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Title", "")
        oNode_SubElement.InnerText = Title
        oNode_Layer.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Abstract", "")
        oNode_SubElement.InnerText = [Abstract]
        oNode_Layer.AppendChild(oNode_SubElement)

        ' The keyword list is a fixed literal. Splitting "TK25,Raster" on commas and trimming each
        ' part yields two Keyword elements, TK25 and Raster.
        sKeywordList = "TK25,Raster"
        ' A blank list would add no KeywordList element at all.
        If sKeywordList.Trim <> "" Then
            oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "KeywordList", "")
            oKeywords = sKeywordList.Split(",")
            For Each sKeyword In oKeywords
                ' An entry that is blank after trimming, as the middle one in "TK25,,Raster",
                ' produces no Keyword element.
                If sKeyword.Trim = "" Then
                    ' continue For
                Else
                    oNode_Keyword = oDoc.CreateNode(Xml.XmlNodeType.Element, "Keyword", "")
                    oNode_Keyword.InnerText = sKeyword.Trim
                    oNode_SubElement.AppendChild(oNode_Keyword)
                End If
            Next
            ' The KeywordList is attached only after its keywords are added, so it never appears
            ' in the tree empty.
            oNode_Layer.AppendChild(oNode_SubElement)
        End If

        ' Eight SRS entries are advertised in a fixed order, and each gets a matching BoundingBox
        ' below. Adding or removing a system means changing both lists.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:3857"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:4326"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:25832"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:25833"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31466"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31467"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31468"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31469"
        oNode_Layer.AppendChild(oNode_SubElement)


        ' The extent is in decimal degrees: longitude 5.7 to 15.5, latitude 47 to 55.
        iTK25_BBox_MINX = 5.7
        iTK25_BBox_MINY = 47
        iTK25_BBox_MAXX = 15.5
        iTK25_BBox_MAXY = 55

        ' Double.ToString uses the current culture, so under a decimal-comma culture 5.7 prints as
        ' "5,7" and the Replace turns it back into "5.7". Whole values such as 47 print as "47"
        ' and pass through unchanged.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "LatLonBoundingBox", "")
        oNode_SubElement.SetAttribute("minx", iTK25_BBox_MINX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_BBox_MINY.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_BBox_MAXX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_BBox_MAXY.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' Only the corner pairs 5.7/47 and 15.5/55 are projected, and the results are written
        ' directly as min and max for each target system.
        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        ' Source and target are given as EPSG numbers, here 4326 to 3857. The values read back
        ' from X1/Y1 and X2/Y2 afterwards are the ones written into this box.
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 3857)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 3857)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:3857")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' The EPSG:4326 box needs no projection and repeats the LatLonBoundingBox figures, so it
        ' reads the BBox_* variables rather than the scratch ones.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:4326")
        oNode_SubElement.SetAttribute("minx", iTK25_BBox_MINX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_BBox_MINY.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_BBox_MAXX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_BBox_MAXY.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' The scratch corners are reloaded from the degree bounds before each projection. Without
        ' this, the next call would start from the previous system's projected coordinates instead
        ' of from longitude and latitude.
        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        ' The target code in both calls must match the SRS attribute written just below, or the
        ' box would be labelled with the wrong system.
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 25832)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 25832)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:25832")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)


        ' This is the same reload, project and write sequence for EPSG:25833; only the target code
        ' and the SRS label change.
        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 25833)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 25833)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:25833")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        ' The 3146x systems follow in ascending code order, mirroring the SRS list above so each
        ' entry lines up with its box.
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 31466)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 31466)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31466")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 31467)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 31467)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31467")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 31468)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 31468)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31468")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iTK25_X1 = iTK25_BBox_MINX
        iTK25_Y1 = iTK25_BBox_MINY

        iTK25_X2 = iTK25_BBox_MAXX
        iTK25_Y2 = iTK25_BBox_MAXY
        ' This is the last projected box. After it, the scratch variables hold EPSG:31469 values
        ' and are not read again.
        _Proj.ProjectPoint(iTK25_X1, iTK25_Y1, 4326, 31469)
        _Proj.ProjectPoint(iTK25_X2, iTK25_Y2, 4326, 31469)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31469")
        oNode_SubElement.SetAttribute("minx", iTK25_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iTK25_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iTK25_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iTK25_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        '--- start style
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Style", "")
        ' The Style is attached before its children are added. oNode_Style keeps a handle to it
        ' because oNode_SubElement is reused for the style's Name, Title and LegendURL.
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_Style = oNode_SubElement

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Name", "")
        ' The style name "default" matches the STYLE=default parameter in the legend link built
        ' below.
        oNode_SubElement.InnerText = "default"
        oNode_Style.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Title", "")
        oNode_SubElement.InnerText = "Standard-Icon"
        oNode_Style.AppendChild(oNode_SubElement)

        ' The legend is declared as a 16 by 16 image. The Format child in the markup below states
        ' image/png, the same as the link's FORMAT parameter.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "LegendURL", "")
        oNode_SubElement.SetAttribute("width", "16")
        oNode_SubElement.SetAttribute("height", "16")
        ' InnerXml is parsed as markup, so each &amp; becomes a plain & in the href. The result is
        ' BasisURL followed by
        ' &SERVICE=WMS&VERSION=1.1.1&REQUEST=GetLegendGraphic&LAYER=<Name>&FORMAT=image/png&STYLE=default.
        ' BasisURL therefore has to end where more query parameters can follow.
        oNode_SubElement.InnerXml = "<Format>image/png</Format><OnlineResource xmlns:xlink=" & Chr(34) & "http://www.w3.org/1999/xlink" & Chr(34) & " xlink:type=" & Chr(34) & "simple" & Chr(34) & " xlink:href=" & Chr(34) & System.Security.SecurityElement.Escape(BasisURL) & "&amp;SERVICE=WMS&amp;VERSION=1.1.1&amp;REQUEST=GetLegendGraphic&amp;LAYER=" & Name & "&amp;FORMAT=image/png&amp;STYLE=default" & Chr(34) & " />"
        ' The LegendURL is appended to the Style only after its InnerXml has been parsed into
        ' Format and OnlineResource children.
        oNode_Style.AppendChild(oNode_SubElement)

    End Sub

    ''' <summary>
    ''' Builds the same Layer structure as AddDefaultLayer_TK25, differing only in the keywords
    ''' "LAEA,Raster" and a wider degree extent. A change to the shared structure has to be made in
    ''' both methods to keep the two layers consistent.
    ''' </summary>
    Private Sub AddDefaultLayer_LAEA(ByVal oDoc As System.Xml.XmlDocument, ByVal oNode_ParentLayer As System.Xml.XmlElement, ByVal BasisURL As String, ByVal Title As String, ByVal Name As String, ByVal [Abstract] As String)
        Dim oNode_Layer As XmlElement
        Dim oNode_SubElement As XmlElement
        Dim oNode_Style As XmlElement
        Dim oNode_Keyword As XmlElement

        Dim sKeywordList As String
        Dim oKeywords() As String

        Dim iLAEA_BBox_MINX As Double = 0
        Dim iLAEA_BBox_MINY As Double = 0
        Dim iLAEA_BBox_MAXX As Double = 0
        Dim iLAEA_BBox_MAXY As Double = 0
        Dim iLAEA_X1 As Double = 0
        Dim iLAEA_Y1 As Double = 0
        Dim iLAEA_X2 As Double = 0
        Dim iLAEA_Y2 As Double = 0

        ' As in the TK25 layer, the three flags are the string "0" and the element is created in
        ' no namespace.
        oNode_Layer = oDoc.CreateNode(Xml.XmlNodeType.Element, "Layer", "")
        oNode_Layer.SetAttribute("queryable", "0")
        oNode_Layer.SetAttribute("opaque", "0")
        oNode_Layer.SetAttribute("cascaded", "0")
        ' The Layer is attached to the parent first, so an exception later in this method leaves a
        ' partial Layer under oNode_ParentLayer.
        oNode_ParentLayer.AppendChild(oNode_Layer)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Name", "")
        ' InnerText escapes the caller's Name, Title and Abstract here, but Name is later
        ' concatenated raw into the legend link.
        oNode_SubElement.InnerText = Name
        oNode_Layer.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Title", "")
        oNode_SubElement.InnerText = Title
        oNode_Layer.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Abstract", "")
        oNode_SubElement.InnerText = [Abstract]
        oNode_Layer.AppendChild(oNode_SubElement)

        ' Splitting "LAEA,Raster" yields the Keyword elements LAEA and Raster; blank entries would
        ' be skipped.
        sKeywordList = "LAEA,Raster"
        If sKeywordList.Trim <> "" Then
            oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "KeywordList", "")
            oKeywords = sKeywordList.Split(",")
            For Each sKeyword In oKeywords
                If sKeyword.Trim = "" Then
                    ' continue For
                Else
                    oNode_Keyword = oDoc.CreateNode(Xml.XmlNodeType.Element, "Keyword", "")
                    oNode_Keyword.InnerText = sKeyword.Trim
                    oNode_SubElement.AppendChild(oNode_Keyword)
                End If
            Next
            oNode_Layer.AppendChild(oNode_SubElement)
        End If

        ' The SRS list is identical to the TK25 layer's. Each entry again has a BoundingBox
        ' further down, in the same order.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:3857"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:4326"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:25832"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:25833"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31466"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31467"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31468"
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "SRS", "")
        oNode_SubElement.InnerText = "EPSG:31469"
        oNode_Layer.AppendChild(oNode_SubElement)

        ' Arbeitssysteme ETRS89-LAEA Datei in QGis.txt
        iLAEA_BBox_MINX = -25
        ' The extent runs from longitude -25 to 50 and latitude 35 to 70. ToString keeps the minus
        ' sign, so minx is written as "-25" and the comma Replace has nothing to change in these
        ' whole numbers.
        iLAEA_BBox_MINY = 35
        iLAEA_BBox_MAXX = 50
        iLAEA_BBox_MAXY = 70

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "LatLonBoundingBox", "")
        oNode_SubElement.SetAttribute("minx", iLAEA_BBox_MINX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_BBox_MINY.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_BBox_MAXX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_BBox_MAXY.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' Corner -25/35 goes into X1/Y1 and corner 50/70 into X2/Y2; only these two points are
        ' projected for each system.
        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        ' The projected values left in the scratch variables become the EPSG:3857 box. The degree
        ' bounds are untouched, so the next box can still use them.
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 3857)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 3857)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:3857")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' The EPSG:4326 box repeats the LatLonBoundingBox degrees without calling _Proj.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:4326")
        oNode_SubElement.SetAttribute("minx", iLAEA_BBox_MINX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_BBox_MINY.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_BBox_MAXX.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_BBox_MAXY.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        ' The corners are reset to degrees before each projection, so no system is computed from
        ' another system's output.
        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        ' Both corners go from 4326 to 25832, and the SRS attribute just below names the same
        ' code.
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 25832)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 25832)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:25832")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)


        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 25833)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 25833)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:25833")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        ' From here the four 3146x systems follow in ascending code order, matching the SRS list.
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 31466)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 31466)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31466")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 31467)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 31467)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31467")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 31468)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 31468)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31468")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        iLAEA_X1 = iLAEA_BBox_MINX
        iLAEA_Y1 = iLAEA_BBox_MINY

        iLAEA_X2 = iLAEA_BBox_MAXX
        iLAEA_Y2 = iLAEA_BBox_MAXY
        ' This is the final projected box; the scratch corners are not used after it.
        _Proj.ProjectPoint(iLAEA_X1, iLAEA_Y1, 4326, 31469)
        _Proj.ProjectPoint(iLAEA_X2, iLAEA_Y2, 4326, 31469)
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "BoundingBox", "")
        oNode_SubElement.SetAttribute("SRS", "EPSG:31469")
        oNode_SubElement.SetAttribute("minx", iLAEA_X1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("miny", iLAEA_Y1.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxx", iLAEA_X2.ToString().Replace(",", "."))
        oNode_SubElement.SetAttribute("maxy", iLAEA_Y2.ToString().Replace(",", "."))
        oNode_Layer.AppendChild(oNode_SubElement)

        '--- start style
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Style", "")
        ' oNode_Style holds the Style element so that oNode_SubElement can be reused for its three
        ' children.
        oNode_Layer.AppendChild(oNode_SubElement)
        oNode_Style = oNode_SubElement

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Name", "")
        ' The style name "default" matches the STYLE=default parameter carried in the legend link
        ' below.
        oNode_SubElement.InnerText = "default"
        oNode_Style.AppendChild(oNode_SubElement)

        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "Title", "")
        oNode_SubElement.InnerText = "Standard-Icon"
        oNode_Style.AppendChild(oNode_SubElement)

        ' The 16 by 16 size and the image/png Format describe the graphic that the link's
        ' GetLegendGraphic request returns in PNG form.
        oNode_SubElement = oDoc.CreateNode(Xml.XmlNodeType.Element, "LegendURL", "")
        oNode_SubElement.SetAttribute("width", "16")
        oNode_SubElement.SetAttribute("height", "16")
        ' The &amp; entities are decoded when InnerXml is parsed, so the href holds plain &
        ' separators. BasisURL is escaped; Name is inserted without escaping and must already be
        ' valid inside a quoted XML attribute.
        oNode_SubElement.InnerXml = "<Format>image/png</Format><OnlineResource xmlns:xlink=" & Chr(34) & "http://www.w3.org/1999/xlink" & Chr(34) & " xlink:type=" & Chr(34) & "simple" & Chr(34) & " xlink:href=" & Chr(34) & System.Security.SecurityElement.Escape(BasisURL) & "&amp;SERVICE=WMS&amp;VERSION=1.1.1&amp;REQUEST=GetLegendGraphic&amp;LAYER=" & Name & "&amp;FORMAT=image/png&amp;STYLE=default" & Chr(34) & " />"
        ' The LegendURL is the Style's last child, appended after its Format and OnlineResource
        ' have been parsed in.
        oNode_Style.AppendChild(oNode_SubElement)

    End Sub

End Class
