' Builds a WFS 1.0.0 capabilities XML document from the map server configuration and the request's
' base URL. GetWFSCapabilities creates the WFS_Capabilities root and appends the mandatory Name
' and Title to the Service element. It then calls AddMainCapabilities, which appends the optional
' metadata and the contact block into that same Service element. After that it adds the
' Capability/Request section for three operations, a FeatureTypeList entry for each layer flagged
' both visible and WFS, and OGC-namespaced filter capabilities. The order of appends sets element
' order in the output, so Name and Title must be appended before AddMainCapabilities runs.
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.Web
Imports System.Web.UI

Imports NetTopologySuite.Geometries

Imports NORNERIO.Standard.BaseClasses.clsStandard
Imports DotSpatial.Data
Imports DotSpatial.Controls
Imports DotSpatial.Symbology
Imports NORNERIO.Standard.GIS

Partial Public Class clsMapService

	''' <summary>
	''' Appends metadata and contact details under oNode_Service, which the caller has already
	''' attached to oDoc, so everything added here lands in the document immediately. Optional text
	''' values become elements only when they are non-blank after trimming. The ContactInformation
	''' skeleton is always written, with ContactPersonPrimary, ContactPosition and
	''' ContactAddress/AddressType, even when every contact value is blank. Trim is called directly
	''' on each configuration string, so each one must be a non-Nothing String. oData is received
	''' but not read here.
	''' </summary>
	Private Sub AddMainCapabilities(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer, ByRef oDoc As XmlDocument, ByRef oNode_Service As XmlElement)
		Dim oNode As XmlElement
		Dim oNode2 As XmlElement
		Dim oNode_ContactInformation As XmlElement
		Dim s As String
		Dim a() As String

		' ****************************************************************************************
		' Abstract
		' ****************************************************************************************
		s = oConfigMapServer.Abstract
		' A value of only spaces counts as blank and writes no element; otherwise the trimmed text
		' is stored, e.g. "  Stadtplan " becomes "Stadtplan".
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "Abstract", "")
			oNode.InnerText = s.Trim()
			oNode_Service.AppendChild(oNode)
		End If

		' ****************************************************************************************
		' Fees
		' ****************************************************************************************
		s = oConfigMapServer.Fees
		' Same blank test as Abstract, so Fees is written only when configured with visible text.
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "Fees", "")
			oNode.InnerText = s.Trim()
			oNode_Service.AppendChild(oNode)
		End If

		' ****************************************************************************************
		' AccessConstraints
		' ****************************************************************************************
		s = oConfigMapServer.AccessConstraints
		' AccessConstraints follows the same rule: omitted entirely rather than written empty.
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "AccessConstraints", "")
			oNode.InnerText = s.Trim()
			oNode_Service.AppendChild(oNode)
		End If

		' ****************************************************************************************
		' Keywords
		' ****************************************************************************************
		s = oConfigMapServer.KeyWords
		' The blank check runs on the whole string, so a value such as "," still passes and
		' produces a KeywordList of empty Keyword entries.
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "KeywordList", "")
			' Commas and pipes are both accepted as separators by turning every comma into a pipe
			' first. For example "Roads, Rivers|Parks" becomes "Roads| Rivers|Parks".
			s = s.Replace(",", "|")
			' The single-character split keeps empty pieces, so "a,,b" yields three entries, the
			' middle one empty, and each still becomes a Keyword element.
			a = s.Split("|")
			' The loop reuses s as its iteration variable, so the configured keyword string is
			' overwritten here. The next section reassigns s before reading it again. Each piece
			' is trimmed, turning " Rivers" into "Rivers".
			For Each s In a
				oNode2 = oDoc.CreateNode(XmlNodeType.Element, "Keyword", "")
				oNode2.InnerText = s.Trim()
				oNode.AppendChild(oNode2)
			Next
			' KeywordList is attached to Service only after all Keyword children are built. It
			' therefore follows Abstract, Fees and AccessConstraints.
			oNode_Service.AppendChild(oNode)
		End If

		' ****************************************************************************************
		' ContactInformation Anfang
		' ****************************************************************************************
		oNode_ContactInformation = oDoc.CreateNode(XmlNodeType.Element, "ContactInformation", "")
		' ContactInformation is attached unconditionally, before any of its children exist; the
		' following sections append into it through this reference.
		oNode_Service.AppendChild(oNode_ContactInformation)

		' ****************************************************************************************
		' ContactInformation - ContactPersonPrimary Anfang
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ContactPersonPrimary", "")
		' oNode now holds ContactPersonPrimary, and the person and organization elements below are
		' appended to it, not to ContactInformation.
		oNode_ContactInformation.AppendChild(oNode)

		' ****************************************************************************************
		' Kontakt_Name
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Name
		' ContactPerson is added only for a non-blank name; ContactPersonPrimary itself stays in
		' the document even when both of its children are omitted.
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "ContactPerson", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' Kontakt_Organisation
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Organisation
		' The organization goes into the same ContactPersonPrimary element as the person name,
		' after it.
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "ContactOrganization", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' ContactInformation - ContactPersonPrimary Ende
		' ****************************************************************************************

		' ****************************************************************************************
		' ContactPosition
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ContactPosition", "")
		' The position is a fixed text, not taken from configuration.
		oNode.InnerText = "pointOfContact"
		oNode_ContactInformation.AppendChild(oNode)

		' ****************************************************************************************
		' ContactAddress Anfang
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ContactAddress", "")
		' oNode is repointed to ContactAddress here. It stays that element for all the address
		' parts below, until the telephone section reassigns it.
		oNode_ContactInformation.AppendChild(oNode)

		' ****************************************************************************************
		' AddressType
		' ****************************************************************************************
		oNode2 = oDoc.CreateNode(XmlNodeType.Element, "AddressType", "")
		' AddressType is always "postal" and is always the first child of ContactAddress, whatever
		' address fields are configured.
		oNode2.InnerText = "postal"
		oNode.AppendChild(oNode2)

		' ****************************************************************************************
		' Kontakt_Anschrift
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Anschrift
		' Address, PostCode, City, StateOrProvince and Country each follow the same non-blank
		' rule, in this fixed order.
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "Address", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' Kontakt_PLZ
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_PLZ
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "PostCode", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' Kontakt_Ort
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Ort
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "City", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' Kontakt_Bundesland
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Bundesland
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "StateOrProvince", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If

		' ****************************************************************************************
		' Kontakt_Land
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Land
		If s.Trim() <> "" Then
			oNode2 = oDoc.CreateNode(XmlNodeType.Element, "Country", "")
			oNode2.InnerText = s.Trim()
			oNode.AppendChild(oNode2)
		End If


		' ****************************************************************************************
		' ContactAddress Ende
		' ****************************************************************************************


		' ****************************************************************************************
		' Kontakt_Telefon
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_Telefon
		' Telephone and e-mail are appended to ContactInformation itself, after ContactAddress,
		' because oNode is reassigned to a new element here.
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "ContactVoiceTelephone", "")
			oNode.InnerText = s.Trim()
			oNode_ContactInformation.AppendChild(oNode)
		End If

		' ****************************************************************************************
		' Kontakt_EMail
		' ****************************************************************************************
		s = oConfigMapServer.Kontakt_EMail
		' E-mail is last in ContactInformation; a blank value leaves it out.
		If s.Trim() <> "" Then
			oNode = oDoc.CreateNode(XmlNodeType.Element, "ContactElectronicMailAddress", "")
			oNode.InnerText = s.Trim()
			oNode_ContactInformation.AppendChild(oNode)
		End If


		' ****************************************************************************************
		' ContactInformation Ende
		' ****************************************************************************************

	End Sub
	''' <summary>
	''' Returns a new XmlDocument on each call; nothing is cached between requests. Layers are read
	''' from oConfigMapServer.Layers in collection order, so FeatureType order in the output follows
	''' that collection. oData supplies only BasisURL, which is used as the online resource for
	''' every operation.
	''' </summary>
	Private Function GetWFSCapabilities(ByVal oData As clsMapRequestData, ByVal oConfigMapServer As clsConfigMapServer) As XmlDocument
		' This namespace is used only for the ogc-prefixed Filter_Capabilities elements at the
		' end; every other element is created without a namespace.
		Dim namespc As String = "http://www.opengis.net/ogc"
		Dim oDoc As XmlDocument
		Dim oNode_WFS_Capabilities As XmlElement
		Dim oNode_Service As XmlElement
		Dim oNode As XmlElement
		Dim oNode_Capability As XmlElement
		Dim oNode_Request As XmlElement
		Dim oNode_GetCapabilities As XmlElement
		Dim oNode_DescribeFeatureType As XmlElement
		Dim oNode_GetFeature As XmlElement
		Dim oNode_FeatureTypeList As XmlElement
		Dim oNode_FeatureType As XmlElement
		Dim oNode_Filter_Capabilities As XmlElement
		Dim oNode_Scalar_Capabilities As XmlElement
		Dim oNode_Comparison_Operators As XmlElement
		Dim s As String
		' The four WGS84 values are overwritten at the start of each layer iteration, so the zero
		' start values are never written out.
		Dim dMinX As Double = 0
		Dim dMinY As Double = 0
		Dim dMaxX As Double = 0
		Dim dMaxY As Double = 0
		' These working copies receive the projected coordinates. They are refilled from the WGS84
		' values before every projection.
		Dim dMinXNative As Double = 0
		Dim dMinYNative As Double = 0
		Dim dMaxXNative As Double = 0
		Dim dMaxYNative As Double = 0

		' No XML declaration node is created, so the returned document holds only the root element
		' tree.
		oDoc = New XmlDocument

		oNode_WFS_Capabilities = oDoc.CreateNode(XmlNodeType.Element, "WFS_Capabilities", "")
		' The version attribute is fixed and matches the 1.0.0 element layout used throughout.
		oNode_WFS_Capabilities.SetAttribute("version", "1.0.0")
		oDoc.AppendChild(oNode_WFS_Capabilities)

		' ****************************************************************************************
		' Service
		' Der Hauptname des Dienstes für Menschen, evtl. mit langem Namen
		' ****************************************************************************************
		oNode_Service = oDoc.CreateNode(XmlNodeType.Element, "Service", "")
		' Service is attached before its children are built, so AddMainCapabilities can append
		' into it through the reference it is passed.
		oNode_WFS_Capabilities.AppendChild(oNode_Service)

		' ****************************************************************************************
		' Name (Pflicht)
		' ****************************************************************************************
		s = oConfigMapServer.Name
		' Name and Title are written unconditionally, even when blank, unlike the optional fields
		' in AddMainCapabilities; Trim is called directly, so both must be non-Nothing.
		oNode = oDoc.CreateNode(XmlNodeType.Element, "Name", "")
		oNode.InnerText = s.Trim()
		oNode_Service.AppendChild(oNode)

		' ****************************************************************************************
		' Title (Pflicht)
		' ****************************************************************************************
		s = oConfigMapServer.Title
		oNode = oDoc.CreateNode(XmlNodeType.Element, "Title", "")
		oNode.InnerText = s.Trim()
		oNode_Service.AppendChild(oNode)

		' The call comes after Name and Title, so the optional metadata and contact block follow
		' them inside Service.
		AddMainCapabilities(oData, oConfigMapServer, oDoc, oNode_Service)

		' Capability is a sibling of Service under the root and is appended after it, keeping
		' Service first in the document.
		oNode_Capability = oDoc.CreateNode(XmlNodeType.Element, "Capability", "")
		oNode_WFS_Capabilities.AppendChild(oNode_Capability)

		' GetCapabilities, DescribeFeatureType and GetFeature are appended to Request in this
		' order, each with its own format element and DCPType.
		oNode_Request = oDoc.CreateNode(XmlNodeType.Element, "Request", "")
		oNode_Capability.AppendChild(oNode_Request)

		' ****************************************************************************************
		' GetCapabilities
		' ****************************************************************************************
		oNode_GetCapabilities = oDoc.CreateNode(XmlNodeType.Element, "GetCapabilities", "")
		oNode_Request.AppendChild(oNode_GetCapabilities)

		' ****************************************************************************************
		' Format
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "Format", "")
		' Plain text, so InnerText is enough; the format elements below use InnerXml because they
		' are empty child elements.
		oNode.InnerText = "text/xml"
		oNode_GetCapabilities.AppendChild(oNode)

		' ****************************************************************************************
		' DCPType
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "DCPType", "")
		' BasisURL is escaped before it is placed into the markup text. The same URL is given for
		' both GET and POST.
		oNode.InnerXml = "<HTTP><Get onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>" & _
											 "<HTTP><Post onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>"
		oNode_GetCapabilities.AppendChild(oNode)

		' ****************************************************************************************
		' DescribeFeatureType
		' ****************************************************************************************
		oNode_DescribeFeatureType = oDoc.CreateNode(XmlNodeType.Element, "DescribeFeatureType", "")
		oNode_Request.AppendChild(oNode_DescribeFeatureType)

		' ****************************************************************************************
		' SchemaDescriptionLanguage
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "SchemaDescriptionLanguage", "")
		' InnerXml parses the markup into an empty XMLSCHEMA child element rather than storing it
		' as escaped text.
		oNode.InnerXml = "<XMLSCHEMA/>"
		oNode_DescribeFeatureType.AppendChild(oNode)

		' ****************************************************************************************
		' DCPType
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "DCPType", "")
		' The markup is identical to the GetCapabilities DCPType, so DescribeFeatureType points at
		' the same base URL for both GET and POST.
		oNode.InnerXml = "<HTTP><Get onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>" & _
											 "<HTTP><Post onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>"
		oNode_DescribeFeatureType.AppendChild(oNode)

		' ****************************************************************************************
		' GetFeature
		' ****************************************************************************************
		oNode_GetFeature = oDoc.CreateNode(XmlNodeType.Element, "GetFeature", "")
		oNode_Request.AppendChild(oNode_GetFeature)

		' ****************************************************************************************
		' ResultFormat
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ResultFormat", "")
		' GetFeature advertises a single result format, written as an empty GML2 element.
		oNode.InnerXml = "<GML2/>"
		oNode_GetFeature.AppendChild(oNode)

		' ****************************************************************************************
		' DCPType
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "DCPType", "")
		' The third copy of the same DCPType markup; a change to one endpoint has to be made in
		' all three places.
		oNode.InnerXml = "<HTTP><Get onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>" & _
											 "<HTTP><Post onlineResource=""" & System.Security.SecurityElement.Escape(oData.BasisURL) & """ /></HTTP>"
		oNode_GetFeature.AppendChild(oNode)

		' ****************************************************************************************
		' FeatureTypeList
		' ****************************************************************************************
		oNode_FeatureTypeList = oDoc.CreateNode(XmlNodeType.Element, "FeatureTypeList", "")
		' FeatureTypeList is appended to the root, after Capability, not inside it.
		oNode_WFS_Capabilities.AppendChild(oNode_FeatureTypeList)

		' ****************************************************************************************
		' Operations
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "Operations", "")
		' Operations is added once, before any FeatureType, so the single Query operation applies
		' to the list as a whole.
		oNode.InnerXml = "<Query/>"
		oNode_FeatureTypeList.AppendChild(oNode)

		' One FeatureType is written per qualifying layer. If no layer qualifies, FeatureTypeList
		' holds only Operations.
		For Each oConfigMapServerLayer As clsConfigMapServerLayer In oConfigMapServer.Layers
			' A layer needs both flags set; one that is visible but not flagged for WFS is also
			' skipped by the next check.
			If oConfigMapServerLayer.Flag_Visible = False Then Continue For
			If oConfigMapServerLayer.Flag_WFS = False Then Continue For

			oNode_FeatureType = oDoc.CreateNode(XmlNodeType.Element, "FeatureType", "")
			oNode_FeatureTypeList.AppendChild(oNode_FeatureType)

			' ****************************************************************************************
			' Name
			' ****************************************************************************************
			oNode = oDoc.CreateNode(XmlNodeType.Element, "Name", "")
			' Every feature type name gets the "mbcs:" prefix, e.g. a layer named "Strassen" is
			' listed as "mbcs:Strassen". No declaration for that prefix is added to the document.
			oNode.InnerText = "mbcs:" & oConfigMapServerLayer.Name
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' Title
			' ****************************************************************************************
			oNode = oDoc.CreateNode(XmlNodeType.Element, "Title", "")
			' Title and Abstract are copied untrimmed and are always written, so an empty layer
			' abstract produces an empty Abstract element.
			oNode.InnerText = oConfigMapServerLayer.Title
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' Abstract
			' ****************************************************************************************
			oNode = oDoc.CreateNode(XmlNodeType.Element, "Abstract", "")
			oNode.InnerText = oConfigMapServerLayer.Abstract
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' SRS
			' ****************************************************************************************
			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			' The same eight SRS codes are listed for every layer, in the same order as the
			' BoundingBox elements that follow.
			oNode.InnerText = "EPSG:3857"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:4326"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:25832"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:25833"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:31466"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:31467"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:31468"
			oNode_FeatureType.AppendChild(oNode)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "SRS", "")
			oNode.InnerText = "EPSG:31469"
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' LatLongBoundingBox / Bugfixing Komma - Punkt
			' Koordinaten in Grad (WGS84)
			' ****************************************************************************************
			dMinX = oConfigMapServerLayer.xMinWGS84
			dMinY = oConfigMapServerLayer.yMinWGS84
			dMaxX = oConfigMapServerLayer.xMaxWGS84
			dMaxY = oConfigMapServerLayer.yMaxWGS84


			' The WGS84 degree values from the layer configuration are written unchanged as the
			' LatLongBoundingBox.
			oNode = oDoc.CreateNode(XmlNodeType.Element, "LatLongBoundingBox", "")
			' Double.ToString uses the current culture, which under a comma-decimal culture gives
			' "9,123"; replacing the comma gives "9.123". The default format emits no group
			' separators, so only the decimal mark changes.
			oNode.SetAttribute("minx", dMinX.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinY.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxX.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxY.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 3857
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			' Only the minimum and maximum corners are projected, each as its own point, from 4326
			' to the target code. The Native variables were just reset from the degree values, so
			' each projection starts from WGS84 and not from an earlier projection's output.
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 3857)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 3857)

			' The projected corners are written with the same comma-to-point conversion as the
			' degree values.
			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:3857")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 4326
			' ****************************************************************************************
			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			' The 4326 box repeats the LatLongBoundingBox values, now tagged with an explicit SRS
			' attribute.
			oNode.SetAttribute("SRS", "EPSG:4326")
			oNode.SetAttribute("minx", dMinX.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinY.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxX.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxY.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 25832
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			' The same reset-then-project pattern is repeated for each target code.
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 25832)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 25832)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:25832")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 25833
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 25833)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 25833)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:25833")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 31466
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			' For the 3146x codes the code is also passed straight through as the target of the
			' projection call; every box is derived from the same four WGS84 values.
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 31466)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 31466)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:31466")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 31467
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 31467)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 31467)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:31467")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 31468
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 31468)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 31468)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:31468")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

			' ****************************************************************************************
			' BoundingBox 31469
			' ****************************************************************************************
			dMinXNative = dMinX
			dMinYNative = dMinY
			dMaxXNative = dMaxX
			dMaxYNative = dMaxY
			' The last of the eight SRS entries gets the last BoundingBox, so the boxes stay in
			' the same order as the SRS list.
			_Proj.ProjectPoint(dMinXNative, dMinYNative, 4326, 31469)
			_Proj.ProjectPoint(dMaxXNative, dMaxYNative, 4326, 31469)

			oNode = oDoc.CreateNode(XmlNodeType.Element, "BoundingBox", "")
			oNode.SetAttribute("SRS", "EPSG:31469")
			oNode.SetAttribute("minx", dMinXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("miny", dMinYNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxx", dMaxXNative.ToString().Replace(",", "."))
			oNode.SetAttribute("maxy", dMaxYNative.ToString().Replace(",", "."))
			oNode_FeatureType.AppendChild(oNode)

		Next

		' ****************************************************************************************
		' Filter_Capabilities <ogc:Filter_Capabilities>
		' ****************************************************************************************
		oNode_Filter_Capabilities = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Filter_Capabilities", namespc)
		oNode_WFS_Capabilities.AppendChild(oNode_Filter_Capabilities)

		' ****************************************************************************************
		' Scalar_Capabilities <ogc:Scalar_Capabilities>
		' ****************************************************************************************
		oNode_Scalar_Capabilities = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Scalar_Capabilities", namespc)
		' The children use the same prefix and namespace, so they reuse the declaration made on
		' their parent.
		oNode_Filter_Capabilities.AppendChild(oNode_Scalar_Capabilities)

		' ****************************************************************************************
		' Logical_Operators <ogc:Logical_Operators>
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Logical_Operators", namespc)
		' Logical_Operators is an empty element.
		oNode_Scalar_Capabilities.AppendChild(oNode)

		' ****************************************************************************************
		' Comparison_Operators <ogc:Comparison_Operators>
		' ****************************************************************************************
		oNode_Comparison_Operators = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Comparison_Operators", namespc)
		' Comparison_Operators is kept in a variable because the three comparison elements below
		' are appended to it.
		oNode_Scalar_Capabilities.AppendChild(oNode_Comparison_Operators)

		' ****************************************************************************************
		' Simple_Comparisons <ogc:Simple_Comparisons>
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Simple_Comparisons", namespc)
		' Simple_Comparisons, Like and Between become empty child elements of
		' Comparison_Operators, in this order.
		oNode_Comparison_Operators.AppendChild(oNode)

		' ****************************************************************************************
		' Like <ogc:Like>
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Like", namespc)
		oNode_Comparison_Operators.AppendChild(oNode)

		' ****************************************************************************************
		' Between <ogc:Between>
		' ****************************************************************************************
		oNode = oDoc.CreateNode(XmlNodeType.Element, "ogc", "Between", namespc)
		oNode_Comparison_Operators.AppendChild(oNode)

		' The filter capabilities are the last child of the root, after FeatureTypeList, and the
		' document is returned without being serialized here.
		Return oDoc
	End Function

End Class
