' Holds a map server's settings and reads them from or writes them to an XML file. Its layers are
' kept in an ordered list of clsConfigMapServerLayer objects. FromXML fills the server-wide
' fields, the contact block and one layer per Layer element, and ToXML writes the same element
' names back, so the two methods must change together when a field is added. The layer list is
' shared by LayersTable, the lookup and replace methods, both XML methods and Dispose, and the
' lookup and replace methods match layers by GUID through GUID_Equal. HasLicense does not touch
' the layers and reads only ConnectionStringLicense.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses

Public Class clsConfigMapServer

    Private _Func As New clsFunctions
    ''' <summary>
    ''' Starts as an empty list, so lookups, LayersTable and ToXML work before FromXML runs. The
    ''' Layers setter can swap it for another list, and every method then works on that list.
    ''' </summary>
    Private _Layers As New List(Of clsConfigMapServerLayer)

    ''' <summary>
    ''' Both backing fields start as empty strings rather than Nothing, so HasLicense can call Trim
    ''' before any value is assigned.
    ''' </summary>
    Private _ConnectionStringLicense As String = ""
    Private _ConnectionStringGeoItems As String = ""

    ''' <summary>
    ''' Both logging flags are stored in the XML as 1 or 0. They are read back only when the stored
    ''' text is numeric, so a missing element keeps the current value.
    ''' </summary>
    Public Property LogQuerys As Boolean = False
    Public Property LogErrors As Boolean = False

    ''' <summary>
    ''' ToXML leaves out the element while the value is blank or admin, and FromXML turns a blank or
    ''' missing element back into admin, so the default round-trips without being written.
    ''' </summary>
    Public Property AdminPassword As String = "admin"

    Public Property Name As String = ""
    Public Property Title As String = ""
    Public Property [Abstract] As String = ""

    Public Property Fees As String = ""
    Public Property AccessConstraints As String = ""

    Public Property KeyWords As String = ""

    ' Contact Information
    Public Property Kontakt_Name As String = ""
    Public Property Kontakt_Organisation As String = ""
    Public Property Kontakt_Anschrift As String = ""
    Public Property Kontakt_PLZ As String = ""
    Public Property Kontakt_Ort As String = ""
    Public Property Kontakt_Bundesland As String = ""
    Public Property Kontakt_Land As String = ""
    Public Property Kontakt_Telefon As String = ""
    Public Property Kontakt_EMail As String = ""

    ''' <summary>
    ''' Neither FromXML nor ToXML reads or writes this value, so it keeps Brandenburg unless code
    ''' sets it.
    ''' </summary>
    Public Property ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Brandenburg

    ''' <summary>
    ''' This comma-separated ID list is kept as one string and is not part of the XML file either,
    ''' so only the default or a value set in code applies.
    ''' </summary>
    Public Property IDs_SensitiveSpecies As String = "344,345,346,347,383"

    ''' <summary>
    ''' Unlike the other string properties it has no initializer, so it is Nothing until FromXML or
    ''' calling code sets it.
    ''' </summary>
    Public Property ValidIPs As String

    ''' <summary>
    ''' Assigning the value it already holds returns early and leaves the field untouched.
    ''' ConnectionStringGeoItems below follows the same pattern.
    ''' </summary>
    Public Property ConnectionStringLicense As String
        Get
            Return _ConnectionStringLicense
        End Get
        Set(value As String)
            If _ConnectionStringLicense = value Then Return

            _ConnectionStringLicense = value
        End Set
    End Property
    Public Property ConnectionStringGeoItems As String
        Get
            Return _ConnectionStringGeoItems
        End Get
        Set(value As String)
            If _ConnectionStringGeoItems = value Then Return

            _ConnectionStringGeoItems = value
        End Set
    End Property


    ''' <summary>
    ''' Returns True only when the license database reached through ConnectionStringLicense grants
    ''' the app right MapServer. It checks first against the data it loads, then once more after
    ''' refreshing the license from the server. An empty connection string, a failed connection
    ''' check or any exception inside the Try gives False instead of an error.
    ''' </summary>
    Public Function HasLicense() As Boolean
        ' This check runs before the Try, so exceptions here are not caught. A blank or
        ' whitespace-only string returns False without opening the database.
        If ConnectionStringLicense.Trim = "" Then Return False

        Try
            ' A new license object is built on every call, so nothing is cached between calls and
            ' each call repeats the connection and structure checks.
            Dim oLic As New Components.clsDataBaseLicense("MultiBaseCS", 400)
            oLic.SetConnectionFromConnectionString(ConnectionStringLicense, False)
            ' The connection string is set and the structure check is run before ConnectionChecked
            ' is tested on the next line; keep that order.
            oLic.CheckDataBaseStructure(True)
            If oLic.ConnectionChecked = False Then Return False

            ' The first check uses the license data as loaded, and a True here skips the server
            ' round trip entirely.
            If oLic.HasAppRight("MapServer") Then Return True

            'Lizenz aktualisieren
            If Components.clsGlobalFunctions.IsGUID(oLic.GUID_License) = True Then
                ' Reached only when the stored license GUID is well formed. The system proxy is
                ' attached before either server call, so both the import and the update use it.
                Dim DS As New clsProxyProperties
                DS.ProxyType = Enums.eProxyType.eSystemProxy
                oLic.SetProxyProperties(DS)

                ' The import runs before the update, and the recheck below sees whatever these two
                ' calls leave in oLic.
                oLic.ImportLicenseDataToServer(oLic.GUID_License)
                oLic.UpdateLicenseDataFromServer()
            End If

            ' This is the second chance after the refresh; if it is still False, control falls
            ' through to the final Return False.
            If oLic.HasAppRight("MapServer") Then Return True

        Catch ex As Exception
            ' Any failure while connecting, checking or refreshing is reported as no license
            ' rather than passed on.
            Return False

        End Try


        Return False
    End Function

    ''' <summary>
    ''' Builds a new DataTable on every read, with one row per layer in list order and only a subset
    ''' of the layer fields. Edits to the table do not flow back into Layers.
    ''' </summary>
    Public ReadOnly Property LayersTable As DataTable
        Get
            Dim tb As New DataTable
            tb.Columns.Add(New DataColumn("GUID_Layer", Type.GetType("System.String")))
            tb.Columns.Add(New DataColumn("Title", Type.GetType("System.String")))
            tb.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
            tb.Columns.Add(New DataColumn("Flag_Visible", Type.GetType("System.Boolean")))
            tb.Columns.Add(New DataColumn("Flag_WMS", Type.GetType("System.Boolean")))
            tb.Columns.Add(New DataColumn("Flag_WFS", Type.GetType("System.Boolean")))
            tb.Columns.Add(New DataColumn("ID_LayerType", Type.GetType("System.Int32")))
            tb.Columns.Add(New DataColumn("ID_GeometrieType", Type.GetType("System.Int32")))

            Dim row As DataRow

            For Each oItem In Layers
                row = tb.NewRow
                ' The GUID is stored in its standard formatted form, so its text may differ from
                ' oItem.GUID_Layer. When mapping rows back, compare with GUID_Equal rather than
                ' string equality.
                row.Item("GUID_Layer") = Components.clsGlobalFunctions.FormatGUID_Std(oItem.GUID_Layer)
                row.Item("Title") = oItem.Title
                row.Item("Name") = oItem.Name
                row.Item("Flag_Visible") = oItem.Flag_Visible
                row.Item("Flag_WMS") = oItem.Flag_WMS
                row.Item("Flag_WFS") = oItem.Flag_WFS
                row.Item("ID_LayerType") = oItem.ID_LayerType
                row.Item("ID_GeometrieType") = oItem.ID_GeometrieType

                tb.Rows.Add(row)
            Next

            Return tb
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy, so callers that add or remove items change what ToXML
    ''' writes and what Dispose disposes.
    ''' </summary>
    Public Property Layers As List(Of clsConfigMapServerLayer)
        Get
            Return _Layers
        End Get
        Set(value As List(Of clsConfigMapServerLayer))
            _Layers = value
        End Set
    End Property

    ''' <summary>
    ''' Scans the list and compares GUIDs with GUID_Equal, so matching follows that helper's rules
    ''' rather than plain string equality. An empty list gives False.
    ''' </summary>
    Public Function ContainsMapServiceLayer(GUID_Layer As String) As Boolean
        For Each oItem In _Layers
            If Components.clsGlobalFunctions.GUID_Equal(oItem.GUID_Layer, GUID_Layer) = True Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' When no layer matches, returns a new layer carrying only the requested GUID. That object is
    ''' not added to the list, so pass it to SetMapServiceLayer to keep it, and use
    ''' ContainsMapServiceLayer to tell a found layer from a fresh one.
    ''' </summary>
    Public Function GetMapServiceLayer(GUID_Layer As String) As clsConfigMapServerLayer
        For Each oItem In _Layers
            If Components.clsGlobalFunctions.GUID_Equal(oItem.GUID_Layer, GUID_Layer) = True Then Return oItem
        Next

        Return New clsConfigMapServerLayer() With {.GUID_Layer = GUID_Layer}
    End Function

    ''' <summary>
    ''' Replaces the layer with the same GUID at its current position, keeping the order, or appends
    ''' oLayer when none matches. The scan does not stop at a match, so if several layers share the
    ''' GUID, index ends at the last one and only that one is replaced.
    ''' </summary>
    Public Sub SetMapServiceLayer(oLayer As clsConfigMapServerLayer)
        Dim index As Integer = -1

        For Each oItem In _Layers
            If Components.clsGlobalFunctions.GUID_Equal(oItem.GUID_Layer, oLayer.GUID_Layer) = True Then
                index = _Layers.IndexOf(oItem)
            End If
        Next

        ' RemoveAt followed by Insert at the same index puts oLayer exactly where the old entry
        ' was. For example, layers A, B, C and a new B become A, B', C.
        If index > -1 Then
            _Layers.RemoveAt(index)
            _Layers.Insert(index, oLayer)
        Else
            _Layers.Add(oLayer)
        End If
    End Sub

    ''' <summary>
    ''' Returns without changing anything when the file is missing or the root element is not
    ''' ConfigMapServer, and a malformed file makes Load throw to the caller. Otherwise it
    ''' overwrites the server fields and appends one layer per Layer child. The existing list is not
    ''' cleared first, so loading into an object that already has layers keeps the old entries too.
    ''' </summary>
    Public Sub FromXML(XMLFileName As String)
        Dim tmpValue As String = ""

        If IO.File.Exists(XMLFileName) = False Then Return

        Dim XMLDoc As New System.Xml.XmlDocument
        XMLDoc.Load(XMLFileName)

        Dim Root As System.Xml.XmlNode = XMLDoc.DocumentElement

        ' The root name is compared case-insensitively after trimming, so configMapServer is
        ' accepted as well.
        If Root.Name.Trim.ToLower <> "ConfigMapServer".ToLower Then Return

        Me.Title = Components.clsGlobalFunctions.GetXMLChildValue(Root, "Title")
        Me.Name = Components.clsGlobalFunctions.GetXMLChildValue(Root, "Name")
        Me.Abstract = Components.clsGlobalFunctions.GetXMLChildValue(Root, "Abstract")
        Me.Fees = Components.clsGlobalFunctions.GetXMLChildValue(Root, "Fees")
        Me.AccessConstraints = Components.clsGlobalFunctions.GetXMLChildValue(Root, "AccessConstraints")
        Me.KeyWords = Components.clsGlobalFunctions.GetXMLChildValue(Root, "KeyWords")
        Me.ValidIPs = Components.clsGlobalFunctions.GetXMLChildValue(Root, "ValidIPs")

        Me.ConnectionStringLicense = Components.clsGlobalFunctions.GetXMLChildValue(Root, "ConnectionStringLicense")
        Me.ConnectionStringGeoItems = Components.clsGlobalFunctions.GetXMLChildValue(Root, "ConnectionStringGeoItems")

        tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(Root, "LogErrors")
        ' Flags are accepted only as numeric text. CBool maps 0 to False and any other number to
        ' True, so 2 reads as True, while text such as true fails IsNumeric and leaves the current
        ' value.
        If IsNumeric(tmpValue) = True Then Me.LogErrors = CBool(tmpValue)
        tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(Root, "LogQuerys")
        If IsNumeric(tmpValue) = True Then Me.LogQuerys = CBool(tmpValue)

        ' A non-blank stored password goes through Decrypt, the counterpart of the Encrypt call in
        ' ToXML. A blank or missing element falls back to admin.
        tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(Root, "AdminPassword")
        If tmpValue.Trim <> "" Then
            tmpValue = Components.clsGlobalFunctions.Decrypt(tmpValue)
        Else
            tmpValue = "admin"
        End If
        Me.AdminPassword = tmpValue

        ' Every child named Kontakt is read, so if there are several the last one wins. With none,
        ' the contact fields keep their previous values.
        For Each oTmp As System.Xml.XmlNode In Root.ChildNodes
            If oTmp.Name.Trim.ToLower = "Kontakt".ToLower Then
                Me.Kontakt_Name = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Name")
                Me.Kontakt_Anschrift = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Anschrift")
                Me.Kontakt_Bundesland = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Bundesland")
                Me.Kontakt_EMail = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "EMail")
                Me.Kontakt_Land = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Land")
                Me.Kontakt_Organisation = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Organisation")
                Me.Kontakt_Ort = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Ort")
                Me.Kontakt_PLZ = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "PLZ")
                Me.Kontakt_Telefon = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Telefon")

            End If
        Next

        ' One layer is built per Layer child in document order, and that order becomes the list
        ' order used by LayersTable and ToXML.
        For Each oTmp As System.Xml.XmlNode In Root.ChildNodes
            If oTmp.Name.Trim.ToLower = "Layer".ToLower Then
                Dim tmp As New clsConfigMapServerLayer
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "GUID_Layer")
                ' An invalid or missing GUID leaves the layer's own default GUID in place instead
                ' of storing the bad text.
                If Components.clsGlobalFunctions.IsGUID(tmpValue) = True Then tmp.GUID_Layer = tmpValue
                tmp.ConnectionString = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "ConnectionString")
                tmp.Abstract = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Abstract")

                tmp.FillColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "FillColor")
                tmp.IconBorderColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconBorderColor")
                tmp.IconColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconColor")
                tmp.IconFile = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconFile")

                tmp.KeyWords = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "KeyWords")
                tmp.ValidIPs = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "ValidIPs")

                tmp.LineColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "LineColor")
                tmp.Name = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Name")
                tmp.OutlineColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "OutlineColor")
                tmp.Title = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Title")
                tmp.WhereClause = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "WhereClause")

                tmp.CaptionField = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionField")
                tmp.CaptionFieldOrte = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionFieldOrte")
                tmp.CaptionColor = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionColor")

                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Exclude_Quality_False")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Exclude_Quality_False = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Exclude_Quality_NoValue")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Exclude_Quality_NoValue = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Exclude_SensitiveSpecies")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Exclude_SensitiveSpecies = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Exclude_Verwendung")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Exclude_Verwendung = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Filled")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Filled = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "UseHerausgabe")
                If IsNumeric(tmpValue) = True Then tmp.Flag_UseHerausgabe = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "UseHideBeobachter")
                If IsNumeric(tmpValue) = True Then tmp.Flag_UseHideBeobachter = CBool(tmpValue)

                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "Visible")
                If IsNumeric(tmpValue) = True Then tmp.Flag_Visible = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "WFS")
                If IsNumeric(tmpValue) = True Then tmp.Flag_WFS = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "WMS")
                If IsNumeric(tmpValue) = True Then tmp.Flag_WMS = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionEnabled")
                If IsNumeric(tmpValue) = True Then tmp.CaptionEnabled = CBool(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconBorderWidth")
                ' CInt rounds numeric text that has a fraction instead of rejecting it. IsNumeric
                ' and CInt both follow the current culture's number format.
                If IsNumeric(tmpValue) = True Then tmp.IconBorderWidth = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconSize")
                If IsNumeric(tmpValue) = True Then tmp.IconSize = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "IconStyle")
                If IsNumeric(tmpValue) = True Then tmp.IconStyle = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "LineWidth")
                If IsNumeric(tmpValue) = True Then tmp.LineWidth = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "OutlineWidth")
                If IsNumeric(tmpValue) = True Then tmp.OutlineWidth = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionStyle")
                If IsNumeric(tmpValue) = True Then tmp.CaptionStyle = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "CaptionSize")
                If IsNumeric(tmpValue) = True Then tmp.CaptionSize = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "FillPercent")
                If IsNumeric(tmpValue) = True Then tmp.FillPercent = CInt(tmpValue)

                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "ID_GeometrieType")
                If IsNumeric(tmpValue) = True Then tmp.ID_GeometrieType = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "ID_LayerType")
                If IsNumeric(tmpValue) = True Then tmp.ID_LayerType = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "ID_Ortstyp")
                If IsNumeric(tmpValue) = True Then tmp.ID_Ortstyp = CInt(tmpValue)
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "MaxCount_WMS")
                If IsNumeric(tmpValue) = True Then tmp.MaxCount_WMS = CInt(tmpValue)

                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "xMaxWGS84")
                ' ToXML writes coordinates with a dot. Here every dot becomes a comma before the
                ' IsNumeric test and the CDbl_DE call, so 13.4 is passed on as 13,4 and both
                ' spellings in the file are parsed the same way.
                If IsNumeric(tmpValue.Replace(".", ",")) = True Then tmp.xMaxWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(tmpValue.Replace(".", ","))
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "yMaxWGS84")
                If IsNumeric(tmpValue.Replace(".", ",")) = True Then tmp.yMaxWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(tmpValue.Replace(".", ","))
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "xMinWGS84")
                If IsNumeric(tmpValue.Replace(".", ",")) = True Then tmp.xMinWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(tmpValue.Replace(".", ","))
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "yMinWGS84")
                If IsNumeric(tmpValue.Replace(".", ",")) = True Then tmp.yMinWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(tmpValue.Replace(".", ","))

                Dim ot() As String

                ' The list is cleared first so the layer holds only what the file lists. The text
                ' is split on commas, each part is trimmed and empty parts are skipped, so " a,
                ' ,b," adds a and b.
                tmp.OptionalFields_Clear()
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "OptionalFields")
                If tmpValue.Trim <> "" Then
                    ot = tmpValue.Split(",")
                    For Each field In ot
                        If field.Trim = "" Then Continue For
                        tmp.OptionalFields_Add(field.Trim)
                    Next
                End If
                ' The second field list follows the same split, trim and skip rules. ToXML writes
                ' both lists back through OptionalFields and OptionalFieldsOrte.
                tmp.OptionalFields_Orte_Clear()
                tmpValue = Components.clsGlobalFunctions.GetXMLChildValue(oTmp, "OptionalFieldsOrte")
                If tmpValue.Trim <> "" Then
                    ot = tmpValue.Split(",")
                    For Each field In ot
                        If field.Trim = "" Then Continue For
                        tmp.OptionalFields_Orte_Add(field.Trim)
                    Next
                End If

                ' The layer is added only after all its fields are set. No duplicate-GUID check is
                ' made, so a file with repeated GUIDs yields repeated entries.
                _Layers.Add(tmp)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the whole configuration to XMLFileName in ISO-8859-1 with four-space indentation,
    ''' replacing any existing file. It returns True once the writer is closed, and errors from the
    ''' writer reach the caller.
    ''' </summary>
    Public Function ToXML(XMLFileName As String) As Boolean
        Dim xml As System.Xml.XmlTextWriter = Nothing
        xml = New System.Xml.XmlTextWriter(XMLFileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        With xml
            .Formatting = System.Xml.Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement("ConfigMapServer")
            ' Declares the xsi namespace prefix on the root element; this is the only attribute
            ' written.
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        End With

        Components.clsGlobalFunctions.WriteXMLElement(xml, "Title", Me.Title, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Name", Me.Name, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Abstract", Me.Abstract, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Fees", Me.Fees, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "AccessConstraints", Me.AccessConstraints, "")

        Components.clsGlobalFunctions.WriteXMLElement(xml, "KeyWords", Me.KeyWords, "")

        Components.clsGlobalFunctions.WriteXMLElement(xml, "ValidIPs", Me.ValidIPs, "")

        Components.clsGlobalFunctions.WriteXMLElement(xml, "ConnectionStringLicense", Me.ConnectionStringLicense, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "ConnectionStringGeoItems", Me.ConnectionStringGeoItems, "")

        ' Flags are written as 1 or 0, the numeric form that FromXML reads back through IsNumeric
        ' and CBool.
        Components.clsGlobalFunctions.WriteXMLElement(xml, "LogErrors", IIf(Me.LogErrors, "1", "0"), "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "LogQuerys", IIf(Me.LogQuerys, "1", "0"), "")

        ' The password is trimmed before the comparison and before Encrypt, so surrounding spaces
        ' are not saved. A value of admin or blank writes no element and loads back as admin.
        If Me.AdminPassword.Trim <> "" AndAlso Me.AdminPassword.Trim <> "admin" Then
            Components.clsGlobalFunctions.WriteXMLElement(xml, "AdminPassword", Components.clsGlobalFunctions.Encrypt(Me.AdminPassword.Trim), "")
        End If

        ' The contact block is always written, even when every field is empty, as the single
        ' Kontakt element FromXML looks for.
        xml.WriteStartElement("Kontakt")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Name", Me.Kontakt_Name, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Organisation", Me.Kontakt_Organisation, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Anschrift", Me.Kontakt_Anschrift, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "PLZ", Me.Kontakt_PLZ, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Ort", Me.Kontakt_Ort, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Bundesland", Me.Kontakt_Bundesland, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "Land", Me.Kontakt_Land, "")

        Components.clsGlobalFunctions.WriteXMLElement(xml, "Telefon", Me.Kontakt_Telefon, "")
        Components.clsGlobalFunctions.WriteXMLElement(xml, "EMail", Me.Kontakt_EMail, "")

        xml.WriteEndElement()

        For Each oItem In _Layers
            xml.WriteStartElement("Layer")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "GUID_Layer", oItem.GUID_Layer, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "ConnectionString", oItem.ConnectionString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Title", oItem.Title, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Name", oItem.Name, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Visible", IIf(oItem.Flag_Visible = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "WFS", IIf(oItem.Flag_WFS = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "WMS", IIf(oItem.Flag_WMS = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "WhereClause", oItem.WhereClause, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Abstract", oItem.Abstract, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "KeyWords", oItem.KeyWords, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "ValidIPs", oItem.ValidIPs, "")
            ' ID_GeometrieType, ID_LayerType and IconStyle pass through CInt before ToString, so
            ' they are stored as plain integers that FromXML reads back with CInt.
            Components.clsGlobalFunctions.WriteXMLElement(xml, "ID_GeometrieType", CInt(oItem.ID_GeometrieType).ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "ID_LayerType", CInt(oItem.ID_LayerType).ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "ID_Ortstyp", oItem.ID_Ortstyp.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "MaxCount_WMS", oItem.MaxCount_WMS.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconSize", oItem.IconSize.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconColor", oItem.IconColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconFile", oItem.IconFile, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconStyle", CInt(oItem.IconStyle).ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconBorderColor", oItem.IconBorderColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "IconBorderWidth", oItem.IconBorderWidth.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "LineColor", oItem.LineColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "LineWidth", oItem.LineWidth.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "OutlineColor", oItem.OutlineColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "OutlineWidth", oItem.OutlineWidth.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "FillColor", oItem.FillColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Filled", IIf(oItem.Flag_Filled = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "FillPercent", oItem.FillPercent.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Exclude_Quality_False", IIf(oItem.Flag_Exclude_Quality_False = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Exclude_Quality_NoValue", IIf(oItem.Flag_Exclude_Quality_NoValue = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Exclude_SensitiveSpecies", IIf(oItem.Flag_Exclude_SensitiveSpecies = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "Exclude_Verwendung", IIf(oItem.Flag_Exclude_Verwendung = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "UseHerausgabe", IIf(oItem.Flag_UseHerausgabe = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "UseHideBeobachter", IIf(oItem.Flag_UseHideBeobachter = True, "1", "0"), "")
            ' ToString follows the current culture, and any comma is then replaced by a dot. A
            ' culture that writes 13,4 therefore stores 13.4, the form FromXML converts back.
            Components.clsGlobalFunctions.WriteXMLElement(xml, "xMinWGS84", oItem.xMinWGS84.ToString.Replace(",", "."), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "yMinWGS84", oItem.yMinWGS84.ToString.Replace(",", "."), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "xMaxWGS84", oItem.xMaxWGS84.ToString.Replace(",", "."), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "yMaxWGS84", oItem.yMaxWGS84.ToString.Replace(",", "."), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionEnabled", IIf(oItem.CaptionEnabled = True, "1", "0"), "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionField", oItem.CaptionField, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionFieldOrte", oItem.CaptionFieldOrte, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionColor", oItem.CaptionColor, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionStyle", oItem.CaptionStyle.ToString, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "CaptionSize", oItem.CaptionSize.ToString, "")
            ' Each field list is written as one string, and FromXML splits it on commas. A field
            ' name containing a comma would therefore come back as two fields.
            Components.clsGlobalFunctions.WriteXMLElement(xml, "OptionalFields", oItem.OptionalFields, "")
            Components.clsGlobalFunctions.WriteXMLElement(xml, "OptionalFieldsOrte", oItem.OptionalFieldsOrte, "")

            xml.WriteEndElement()
        Next

        ' The root element must be ended before Close, which flushes and releases the file.
        xml.WriteEndElement()
        xml.Close()

        Return True
    End Function


    ''' <summary>
    ''' Disposes every layer but does not empty the list or reset the other fields. The class does
    ''' not implement IDisposable, so a Using block will not call this method.
    ''' </summary>
    Public Sub Dispose()

        For Each oItem In _Layers
            oItem.Dispose()
        Next

    End Sub


End Class
