' Keeps the values of the ApplicationConfigItems list in step with several sources: registry-style
' application and form settings, database parameters, an Excel sheet named
' "Anwendungskonfiguration", XML files and rows of tblApplicationConfig. The get and set helpers
' scan the list in order by ID_ConfigValue and act on the first match, and the load methods write
' through them or straight into the items. Each file or table import first clears every IsUseItem
' flag and then sets it again for items matched by section and key, form name and key, or
' parameter number. That way the flag afterwards reflects what the source contained. The two
' writers use the same column and element names that the Excel and XML readers look for, and the
' XML writer reads its own file back in.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.IO
Imports System.Xml


Partial Public Class clsApplicationConfigItems

#Region " DataTable "

    ''' <summary>
    ''' Builds a table of the items in one config group, in list order, for display or editing. The
    ''' class keeps only one table in _DataTable. Each call disposes the table from the previous
    ''' call before making a new one, so a table returned earlier must not be used after this is
    ''' called again.
    ''' </summary>
    Public Function GetDataTable(ID_ConfigGroup As clsEnums.eApplicationConfigGroup) As DataTable
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
        End If
        _DataTable = Nothing
        _DataTable = New DataTable
        With _DataTable
            .Columns.Add("IsUseItem", Type.GetType("System.Boolean"))
            .Columns.Add("IsDeprecated", Type.GetType("System.Boolean"))
            .Columns.Add("ID_ConfigType", Type.GetType("System.Int32"))
            .Columns.Add("ID_ConfigValue", Type.GetType("System.Int32"))
            .Columns.Add("ID_DataType", Type.GetType("System.Int32"))
            .Columns.Add("Caption", Type.GetType("System.String"))
            .Columns.Add("ConfigValue", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
        End With
        Dim row As DataRow
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigGroup <> ID_ConfigGroup Then
                Continue For
            End If
            row = _DataTable.NewRow
            With row
                .Item("IsUseItem") = asyConfig.IsUseItem
                .Item("IsDeprecated") = asyConfig.IsDeprecated
                .Item("ID_ConfigType") = CInt(asyConfig.ID_ConfigType)
                .Item("ID_ConfigValue") = asyConfig.ID_ConfigValue
                .Item("ID_DataType") = CInt(asyConfig.ID_DataType)
                .Item("ConfigValue") = asyConfig.ConfigValue
                ' The caption gets the panel as a prefix when one is set. For example, PanelName
                ' "General" and Caption "Timeout" give "General: Timeout", while a blank or
                ' all-space PanelName leaves just "Timeout".
                If asyConfig.PanelName.Trim <> "" Then
                    .Item("Caption") = asyConfig.PanelName & ": " & asyConfig.Caption
                Else
                    .Item("Caption") = asyConfig.Caption
                End If
                .Item("Description") = asyConfig.Description
            End With
            _DataTable.Rows.Add(row)
        Next
        Return _DataTable
    End Function

#End Region

#Region " Get / Set Config Value "

    ''' <summary>
    ''' Returns the caption of the first item with this ID, or an empty string when no item has it.
    ''' Callers cannot tell a missing ID from an empty caption.
    ''' </summary>
    Public Function GetCaption(ByVal ID_ConfigValue As Integer) As String
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                Return asyConfig.Caption
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Same linear search as GetCaption, but returns the item itself so callers can change it
    ''' directly. Returns Nothing when the ID is not in the list.
    ''' </summary>
    Public Function GetApplicationConfigItem(ID_ConfigValue As Integer) As clsApplicationConfigItem
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                Return asyConfig
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' An empty string means either the ID is unknown or the stored value is empty.
    ''' </summary>
    Public Function GetConfigValue(ByVal ID_ConfigValue As Integer) As String
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                Return asyConfig.ConfigValue
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes to the first item with the ID only. If two items share an ID, the later one is never
    ''' reached. Returns False when nothing was found, and the list stays unchanged.
    ''' </summary>
    Public Function SetConfigValue(ByVal ID_ConfigValue As Integer, ByVal Value As String) As Boolean
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                asyConfig.ConfigValue = Value
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same lookup rule as SetConfigValue: first match only, False when the ID is absent.
    ''' </summary>
    Public Function SetIsUseItem(ByVal ID_ConfigValue As Integer, ByVal value As Boolean) As Boolean
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                asyConfig.IsUseItem = value
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region " Load Config Value "

    ''' <summary>
    ''' Refreshes a single item from the place its type says it lives. Returns False when no item
    ''' has the ID, and otherwise the result of SetConfigValue.
    ''' </summary>
    Public Function LoadFromApplication(ByVal ID_ConfigValue As Integer) As Boolean
        Dim fok As Boolean = False
        Dim ConfigValue As String
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            If asyConfig.ID_ConfigValue = ID_ConfigValue Then
                ConfigValue = GetConfigValue(ID_ConfigValue)
                ' For the two registry types, the current in-memory value is passed as the last
                ' argument of the getter. Item types other than these three keep their current
                ' value, which is then written back unchanged.
                Select Case asyConfig.ID_ConfigType
                    Case clsEnums.eApplicationConfigType.AppSetting
                        ConfigValue = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, asyConfig.RegistrySection, asyConfig.RegistryKey, ConfigValue)
                    Case clsEnums.eApplicationConfigType.FormSetting
                        ConfigValue = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, asyConfig.RegistryFormName, asyConfig.RegistryKey, ConfigValue)
                    Case clsEnums.eApplicationConfigType.Parameter
                        ' A Parameter item takes whatever the database parameter returns. The
                        ' current value plays no part in this case.
                        ConfigValue = Application.Database.Parameter.GetParameter(CType(asyConfig.ID_Parameter, clsEnums.eParameter))
                End Select
                ' Exit For stops after the first matching item, so this method and SetConfigValue
                ' agree on which item is updated.
                fok = SetConfigValue(ID_ConfigValue, ConfigValue)
                Exit For
            End If
        Next
        Return fok
    End Function

    ''' <summary>
    ''' Refreshes many items in one pass. With OnlyUseItems True, items whose IsUseItem is False are
    ''' skipped and keep their values. With False, every item is refreshed.
    ''' </summary>
    Public Function LoadFromApplication(ByVal OnlyUseItems As Boolean) As Boolean
        Dim fok As Boolean = True
        Dim ConfigValue As String
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            ' The non-short-circuit And is harmless here because both operands are plain Boolean
            ' properties.
            If OnlyUseItems = True And asyConfig.IsUseItem = False Then
                Continue For
            End If
            ConfigValue = GetConfigValue(asyConfig.ID_ConfigValue)
            Select Case asyConfig.ID_ConfigType
                Case clsEnums.eApplicationConfigType.AppSetting
                    ConfigValue = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, asyConfig.RegistrySection, asyConfig.RegistryKey, ConfigValue)
                Case clsEnums.eApplicationConfigType.FormSetting
                    ConfigValue = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, asyConfig.RegistryFormName, asyConfig.RegistryKey, ConfigValue)
                Case clsEnums.eApplicationConfigType.Parameter
                    ConfigValue = Application.Database.Parameter.GetParameter(CType(asyConfig.ID_Parameter, clsEnums.eParameter))
            End Select
            ' And does not short-circuit, so SetConfigValue still runs for later items after one
            ' has failed. The result is True only if every visited item was found. SetConfigValue
            ' writes to the first item with that ID, so when IDs repeat, a later item's fetched
            ' value lands on the earlier item.
            fok = fok And SetConfigValue(asyConfig.ID_ConfigValue, ConfigValue)
        Next
        Return fok
    End Function

    ''' <summary>
    ''' Imports values from the "Anwendungskonfiguration" sheet of an Excel file, as written by
    ''' WriteConfigToExcelFile. Returns False if the sheet cannot be read or a required column is
    ''' missing. Otherwise it returns True, even when no row matched any item.
    ''' </summary>
    Public Function LoadConfigFromExcelFile(FileName As String) As Boolean
        Dim dsAccess As DataSet = Application.NetObjects.Access.ExcelFileToDataset(FileName, "Anwendungskonfiguration", False)
        If dsAccess Is Nothing Then
            Return False
        End If
        ' All eight columns must exist. If any is missing, the method returns before any IsUseItem
        ' flag is cleared.
        If dsAccess.Tables(0).Columns.Contains("IsUseItem") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("ConfigValue") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("ID_ConfigValue") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("RegistryKey") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("RegistryFormName") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("RegistrySection") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("ID_Parameter") = False Then
            Return False
        End If
        If dsAccess.Tables(0).Columns.Contains("ID_ConfigType") = False Then
            Return False
        End If
        Dim fok As Boolean
        Dim RegistryKey As String
        Dim RegistryFormName As String
        Dim RegistrySection As String
        Dim ConfigValue As String
        Dim ID_ConfigType As Integer
        Dim ID_Parameter As Integer
        ' From here on, any item not named by a matching row stays unused.
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            asyConfig.IsUseItem = False
        Next
        For Each row As DataRow In dsAccess.Tables(0).Rows
            ' The cell becomes the item's IsUseItem flag. The export writes 1 or 0, which converts
            ' to True or False here, and a null cell falls back to 0, which gives False.
            fok = NZ(row.Item("IsUseItem"), 0)
            RegistryKey = NZ(row.Item("RegistryKey"), "")
            RegistryFormName = NZ(row.Item("RegistryFormName"), "")
            RegistrySection = NZ(row.Item("RegistrySection"), "")
            ConfigValue = NZ(row.Item("ConfigValue"), "")
            ID_Parameter = NZ(row.Item("ID_Parameter"), 0)
            ID_ConfigType = NZ(row.Item("ID_ConfigType"), 0)
            ' Each row is applied to the first item that has the same config type and matching
            ' keys. Key comparisons ignore case and surrounding spaces, so " Main " matches
            ' "main". Rows that match nothing are ignored.
            For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
                If CInt(asyConfig.ID_ConfigType) <> ID_ConfigType Then
                    Continue For
                End If
                Select Case asyConfig.ID_ConfigType
                    Case clsEnums.eApplicationConfigType.AppSetting
                        ' AppSetting items are identified by section plus key. The form name in
                        ' the row is not compared for them.
                        If asyConfig.RegistrySection.Trim.ToLower <> RegistrySection.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> RegistryKey.Trim.ToLower Then
                            Continue For
                        End If
                        ' Imported values are stored trimmed, so leading or trailing spaces in a
                        ' cell are lost.
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = fok
                        Exit For
                    Case clsEnums.eApplicationConfigType.FormSetting
                        If asyConfig.RegistryFormName.Trim.ToLower <> RegistryFormName.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> RegistryKey.Trim.ToLower Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = fok
                        Exit For
                    ' Parameter items match on the parameter number alone. Registry columns in the
                    ' row are not compared for them.
                    Case clsEnums.eApplicationConfigType.Parameter
                        If asyConfig.ID_Parameter <> ID_Parameter Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = fok
                        Exit For
                End Select
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Imports the items listed in an XML file written by WriteConfigToXMLFile. Every matched item
    ''' becomes used, because that file lists only used items. Returns False when no
    ''' ApplicationConfigItems element exists, and in that case no flag has been changed yet.
    ''' </summary>
    Public Function LoadConfigFromXMLFile(FileName As String) As Boolean
        ' With DtdProcessing.Prohibit, a document that contains a DTD makes the reader throw
        ' instead of reading it. A Nothing XmlResolver means no external resource is fetched while
        ' parsing.
        Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
        Dim XmlDocument As XPath.XPathDocument
        Using reader As XmlReader = XmlReader.Create(FileName, settings)
            XmlDocument = New XPath.XPathDocument(reader)
        End Using
        Dim nav As XPath.XPathNavigator = XmlDocument.CreateNavigator
        Dim iter As XPath.XPathNodeIterator = nav.Select("//ApplicationConfigItems")
        If iter.Count = 0 Then
            Return False
        End If
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            asyConfig.IsUseItem = False
        Next
        ' Selects ApplicationConfigItem elements at any depth of the document, not only those
        ' under the container element checked above.
        iter = nav.Select("//ApplicationConfigItem")
        Dim RegistryKey As String
        Dim RegistryFormName As String
        Dim RegistrySection As String
        Dim ConfigValue As String
        Dim ID_Parameter As Integer
        Dim ID_ConfigType As Integer
        While iter.MoveNext()
            ' Every field is reset for each element, so a child missing in one element cannot
            ' inherit the value from the previous element.
            RegistryKey = ""
            RegistryFormName = ""
            RegistrySection = ""
            ConfigValue = ""
            ID_Parameter = 0
            ID_ConfigType = 0
            If Not iter.Current.SelectSingleNode("ID_ConfigType") Is Nothing Then
                ' Numbers are taken only when clsGlobalFunctions.IsNumber accepts the trimmed
                ' inner text. Otherwise they stay 0.
                If clsGlobalFunctions.IsNumber(iter.Current.SelectSingleNode("ID_ConfigType").InnerXml.Trim) = True Then
                    ID_ConfigType = CInt(iter.Current.SelectSingleNode("ID_ConfigType").InnerXml.Trim)
                End If
            End If
            If Not iter.Current.SelectSingleNode("ID_Parameter") Is Nothing Then
                If clsGlobalFunctions.IsNumber(iter.Current.SelectSingleNode("ID_Parameter").InnerXml.Trim) = True Then
                    ID_Parameter = CInt(iter.Current.SelectSingleNode("ID_Parameter").InnerXml.Trim)
                End If
            End If
            If Not iter.Current.SelectSingleNode("ConfigValue") Is Nothing Then
                ' Value returns the element's text with entities decoded, so characters escaped by
                ' the writer come back as written.
                ConfigValue = iter.Current.SelectSingleNode("ConfigValue").Value.Trim
            End If
            If Not iter.Current.SelectSingleNode("RegistryKey") Is Nothing Then
                RegistryKey = iter.Current.SelectSingleNode("RegistryKey").Value.Trim
            End If
            If Not iter.Current.SelectSingleNode("RegistryFormName") Is Nothing Then
                RegistryFormName = iter.Current.SelectSingleNode("RegistryFormName").Value.Trim
            End If
            If Not iter.Current.SelectSingleNode("RegistrySection") Is Nothing Then
                RegistrySection = iter.Current.SelectSingleNode("RegistrySection").Value.Trim
            End If
            ' Matching goes by each stored item's own type: section and key for AppSetting, form
            ' name and key for FormSetting, parameter number for Parameter. The first stored item
            ' that matches takes the value.
            For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
                Select Case asyConfig.ID_ConfigType
                    Case clsEnums.eApplicationConfigType.AppSetting
                        If asyConfig.RegistrySection.Trim.ToLower <> RegistrySection.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> RegistryKey.Trim.ToLower Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                    Case clsEnums.eApplicationConfigType.FormSetting
                        If asyConfig.RegistryFormName.Trim.ToLower <> RegistryFormName.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> RegistryKey.Trim.ToLower Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                    Case clsEnums.eApplicationConfigType.Parameter
                        If asyConfig.ID_Parameter <> ID_Parameter Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = ConfigValue.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                End Select
            Next
        End While
        Return True
    End Function

    ''' <summary>
    ''' Imports the settings stored under one ID_Config in tblApplicationConfig over the given
    ''' connection. A Nothing connection, an ID of 0 or a failed query returns False before any flag
    ''' is cleared.
    ''' </summary>
    Public Function LoadConfigFromReferenz(ByVal oCnn As Object, ByVal ID_Config As Integer) As Boolean
        If oCnn Is Nothing Then
            Return False
        End If
        If ID_Config = 0 Then
            Return False
        End If
        ' The query selects every row of that configuration, and the rows are filtered below.
        Dim ds As DataSet = Application.NetObjects.Access.GetDataSet(oCnn, "Select * FROM tblApplicationConfig WHERE ID_Config=" & ID_Config, Application.Database.CommandTimeOut, False, Nothing, True, 0)
        If ds Is Nothing Then
            Return False
        End If
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            asyConfig.IsUseItem = False
        Next
        ' The flags are already cleared at this point. A configuration with no rows therefore
        ' returns True and leaves every item unused.
        If ds.Tables(0).Rows.Count = 0 Then
            Return True
        End If
        For Each row As DataRow In ds.Tables(0).Rows
            ' Rows flagged as deleted are skipped, so their items stay unused unless another row
            ' of the configuration matches them.
            If CBool(NZ(row("Flag_Deleted"), 0)) = True Then
                Continue For
            End If
            For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
                ' The row's type must equal the item's type before any keys are compared, with a
                ' null type cell treated as 0. Key comparison then follows the same trimmed,
                ' case-insensitive rules as the file imports.
                If CInt(asyConfig.ID_ConfigType) <> NZ(row.Item("ID_ConfigType"), 0) Then
                    Continue For
                End If
                Select Case asyConfig.ID_ConfigType
                    Case clsEnums.eApplicationConfigType.AppSetting
                        If asyConfig.RegistrySection.Trim.ToLower <> NZ(row.Item("RegistrySection"), "").ToString.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> NZ(row.Item("RegistryKey"), "").ToString.Trim.ToLower Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = NZ(row.Item("ConfigValue"), "").ToString.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                    Case clsEnums.eApplicationConfigType.FormSetting
                        If asyConfig.RegistryFormName.Trim.ToLower <> NZ(row.Item("RegistryFormName"), "").ToString.Trim.ToLower Then
                            Continue For
                        End If
                        If asyConfig.RegistryKey.Trim.ToLower <> NZ(row.Item("RegistryKey"), "").ToString.Trim.ToLower Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = NZ(row.Item("ConfigValue"), "").ToString.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                    Case clsEnums.eApplicationConfigType.Parameter
                        If asyConfig.ID_Parameter <> NZ(row.Item("ID_Parameter"), 0) Then
                            Continue For
                        End If
                        asyConfig.ConfigValue = NZ(row.Item("ConfigValue"), "").ToString.Trim
                        asyConfig.IsUseItem = True
                        Exit For
                End Select
            Next
        Next
        Return True
    End Function

#End Region

#Region " Write Config Value "

    ''' <summary>
    ''' Exports every item, used or not, to the "Anwendungskonfiguration" sheet, including all eight
    ''' columns that LoadConfigFromExcelFile requires. The return value is a Boolean in an Object.
    ''' </summary>
    Public Function WriteConfigToExcelFile(FileName As String) As Object
        Dim dt As DataTable = New DataTable
        dt.Columns.Add(New DataColumn("IsUseItem", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("ConfigGroup", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("PanelName", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Caption", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("ConfigValue", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("ID_ConfigValue", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("ID_ConfigGroup", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("ID_DataType", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("ID_ConfigType", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("ID_Parameter", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("RegistrySection", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("RegistryKey", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("RegistryFormName", Type.GetType("System.String")))
        Dim row As DataRow
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            row = dt.NewRow
            With row
                ' CInt(True) is -1 in Visual Basic, so Math.Abs turns the flag into 1 for used
                ' items and 0 for others. The importer reads these back as True and False.
                .Item("IsUseItem") = Math.Abs(CInt(asyConfig.IsUseItem))
                ' ConfigGroup holds the group's enum description as readable text beside the
                ' numeric ID_ConfigGroup. The importer does not read either column.
                .Item("ConfigGroup") = clsEnums.GetEnumDescription(asyConfig.ID_ConfigGroup)
                .Item("Caption") = asyConfig.Caption.ToString
                .Item("ConfigValue") = asyConfig.ConfigValue.ToString
                .Item("Description") = asyConfig.Description.ToString
                .Item("PanelName") = asyConfig.PanelName.ToString
                .Item("RegistrySection") = asyConfig.RegistrySection.ToString
                .Item("RegistryKey") = asyConfig.RegistryKey.ToString
                .Item("RegistryFormName") = asyConfig.RegistryFormName.ToString
                .Item("ID_ConfigGroup") = CInt(asyConfig.ID_ConfigGroup)
                .Item("ID_ConfigType") = CInt(asyConfig.ID_ConfigType)
                .Item("ID_ConfigValue") = asyConfig.ID_ConfigValue
                .Item("ID_DataType") = CInt(asyConfig.ID_DataType)
                .Item("ID_Parameter") = asyConfig.ID_Parameter
            End With
            dt.Rows.Add(row)
        Next
        ' Success is judged only by whether a file exists at the path after the export call.
        Application.NetObjects.Access.DataTableToExcelFile(dt, FileName, "Anwendungskonfiguration", Nothing)
        If File.Exists(FileName) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes only the used items to an XML file in ISO-8859-1, then reads that file back into the
    ''' list. The return value is a Boolean in an Object.
    ''' </summary>
    Public Function WriteConfigToXMLFile(FileName As String) As Object
        Dim xmlWriter As New XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        With xmlWriter
            .Formatting = Formatting.Indented 'Serialisierung von ApplicationConfigItems einrücken
            .Indentation = 4 'Einrückung um 4 Zeichen 
            .WriteStartDocument()
            ' Each item is nested inside an outer "xml" element and an ApplicationConfigItems
            ' container. The container must be present, because LoadConfigFromXMLFile returns
            ' False without it.
            .WriteStartElement("xml")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteStartElement("ApplicationConfigItems")
        End With 'Startelement für XML schreiben
        For Each asyConfig As clsApplicationConfigItem In ApplicationConfigItems
            ' Unused items are left out, so a later import of this file marks them unused again.
            If asyConfig.IsUseItem = False Then
                Continue For
            End If
            ' Each used item becomes one element holding twelve child elements. Enum fields are
            ' written as their integer values, which is the form the importer parses with
            ' IsNumber.
            xmlWriter.WriteStartElement("ApplicationConfigItem")
            WriteXMLElement(xmlWriter, "Caption", asyConfig.Caption.ToString, "")
            WriteXMLElement(xmlWriter, "ConfigValue", asyConfig.ConfigValue.ToString, "")
            WriteXMLElement(xmlWriter, "Description", asyConfig.Description.ToString, "")
            WriteXMLElement(xmlWriter, "PanelName", asyConfig.PanelName.ToString, "")
            WriteXMLElement(xmlWriter, "RegistrySection", asyConfig.RegistrySection.ToString, "")
            WriteXMLElement(xmlWriter, "RegistryKey", asyConfig.RegistryKey.ToString, "")
            WriteXMLElement(xmlWriter, "RegistryFormName", asyConfig.RegistryFormName.ToString, "")
            WriteXMLElement(xmlWriter, "ID_ConfigGroup", CInt(asyConfig.ID_ConfigGroup).ToString, "")
            WriteXMLElement(xmlWriter, "ID_ConfigType", CInt(asyConfig.ID_ConfigType).ToString, "")
            WriteXMLElement(xmlWriter, "ID_ConfigValue", asyConfig.ID_ConfigValue.ToString, "")
            WriteXMLElement(xmlWriter, "ID_DataType", CInt(asyConfig.ID_DataType).ToString, "")
            WriteXMLElement(xmlWriter, "ID_Parameter", asyConfig.ID_Parameter.ToString, "")
            xmlWriter.WriteEndElement()
        Next
        With xmlWriter
            .WriteEndElement()
            ' Close finishes the document and releases the file, and that has to happen before the
            ' existence check and the reload below can read it.
            .Close()
        End With
        If File.Exists(FileName) = False Then
            Return False 'Fehler
        End If
        ' Reading the file back clears every IsUseItem flag and sets it again for each item
        ' matched by an element. It also replaces each matched ConfigValue with the trimmed text
        ' from the file. The result of this reload does not affect the return value.
        LoadConfigFromXMLFile(FileName) 'Daten aus xml übertragen
        Return True
    End Function

#End Region

End Class
