' Loads configuration items from an XML file or from the tblApplicationConfig table and applies
' each one by its type, either as a registry-style app or form setting or as a database parameter.
' It can also write the application's current items back out to an XML file. Both load paths send
' each item through ApplyApplicationConfigItem, then call ResetOptionen once and raise
' ApplicationConfigApplied. The class also relays events from its update, progress and license
' objects as its own events. It holds error logs queued in _ErrorLogs until the database has no
' open transaction.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Net.Mail
Imports System.Security
Imports System.IO.Path
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Xml

Partial Public Class clsApplication

#Region "Subs & Functions"
    ''' <summary>
    ''' Returns False when the file is missing or contains no ApplicationConfigItems element.
    ''' Otherwise it applies every item and returns True. Any element missing from an item falls
    ''' back to an empty string, or to 0 for the two IDs.
    ''' </summary>
    Public Function LoadApplicationConfig(FileName As String) As Boolean
        If File.Exists(FileName) = False Then Return False

        ' With DTDs ignored and no resolver, the reader does not follow external references
        ' declared in the file.
        Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}
        Dim fs As Xml.XPath.XPathDocument
        ' XPathDocument reads the whole file into memory, so the reader and file can be closed
        ' before the navigator is used.
        Using reader As XmlReader = XmlReader.Create(FileName, settings)
            fs = New Xml.XPath.XPathDocument(reader)
        End Using
        Dim myXPathNavigator As Xml.XPath.XPathNavigator = fs.CreateNavigator()
        Dim nodes As Xml.XPath.XPathNodeIterator

        nodes = myXPathNavigator.[Select]("//ApplicationConfigItems")
        If nodes.Count = 0 Then Return False

        ' The "//" path matches ApplicationConfigItem elements anywhere in the document, not only
        ' inside the container checked above.
        nodes = myXPathNavigator.[Select]("//ApplicationConfigItem")

        While nodes.MoveNext

            Dim RegistryKey As String = ""
            Dim RegistryFormName As String = ""
            Dim RegistrySection As String = ""
            Dim ConfigValue As String = ""
            Dim ID_Parameter As Integer = 0
            Dim ID_ConfigType As Integer = 0

            If nodes.Current.SelectSingleNode("ID_ConfigType") IsNot Nothing Then
                ' The text reaches the Integer through an implicit conversion, and the IsNumber
                ' check keeps non-numeric text from reaching it. Such text leaves the type at 0,
                ' which ApplyApplicationConfigItem ignores.
                If IsNumber(nodes.Current.SelectSingleNode("ID_ConfigType").InnerXml.Trim) Then ID_ConfigType = nodes.Current.SelectSingleNode("ID_ConfigType").InnerXml.Trim
            End If

            If nodes.Current.SelectSingleNode("ID_Parameter") IsNot Nothing Then
                If IsNumber(nodes.Current.SelectSingleNode("ID_Parameter").InnerXml.Trim) Then ID_Parameter = nodes.Current.SelectSingleNode("ID_Parameter").InnerXml.Trim
            End If

            If nodes.Current.SelectSingleNode("ConfigValue") IsNot Nothing Then
                ' Value returns the text content, so an escaped character such as &amp; is
                ' passed on as the character it stands for.
                ConfigValue = nodes.Current.SelectSingleNode("ConfigValue").Value.Trim
            End If

            If nodes.Current.SelectSingleNode("RegistryKey") IsNot Nothing Then
                RegistryKey = nodes.Current.SelectSingleNode("RegistryKey").Value.Trim
            End If

            If nodes.Current.SelectSingleNode("RegistryFormName") IsNot Nothing Then
                RegistryFormName = nodes.Current.SelectSingleNode("RegistryFormName").Value.Trim
            End If

            If nodes.Current.SelectSingleNode("RegistrySection") IsNot Nothing Then
                RegistrySection = nodes.Current.SelectSingleNode("RegistrySection").Value.Trim
            End If

            ' Each item is applied as soon as it is read, so items before a failing one stay
            ' applied.
            ApplyApplicationConfigItem(ID_ConfigType, RegistrySection, RegistryKey, RegistryFormName, ConfigValue, ID_Parameter)
        End While

        ResetOptionen()

        RaiseEvent ApplicationConfigApplied()

        Return True
    End Function

    ''' <summary>
    ''' Collects the application's current items and writes them as
    ''' &lt;xml&gt;&lt;ApplicationConfigItems&gt;&lt;ApplicationConfigItem&gt;… elements. The result
    ''' only reports whether the file exists afterwards.
    ''' </summary>
    Public Function SaveApplicationConfig(FileName As String) As Boolean
        Dim ApplicationConfigItems As New clsApplicationConfigItems(Me)
        ApplicationConfigItems.LoadFromApplication(False)

        ' The file is encoded as ISO-8859-1, and an existing file at this path is overwritten.
        Dim writer As New XmlTextWriter(FileName, Global.System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Try

        With writer
            .Formatting = Global.System.Xml.Formatting.Indented

            ' Formatierung 
            .Indentation = 4

            ' Dokument starten
            .WriteStartDocument()

            ' Kopfdaten schreiben
            .WriteStartElement("xml")

            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")

            .WriteStartElement("ApplicationConfigItems")
        End With

        ' Only ConfigValue, the three Registry fields, ID_ConfigType and ID_Parameter are read
        ' back by LoadApplicationConfig. The other elements are written but ignored on load.
        For Each Item In ApplicationConfigItems.ApplicationConfigItems
            writer.WriteStartElement("ApplicationConfigItem")
            WriteXMLElement(writer, "Caption", Item.Caption.ToString, "")
            WriteXMLElement(writer, "ConfigValue", Item.ConfigValue.ToString, "")
            WriteXMLElement(writer, "Description", Item.Description.ToString, "")
            WriteXMLElement(writer, "PanelName", Item.PanelName.ToString, "")
            WriteXMLElement(writer, "RegistrySection", Item.RegistrySection.ToString, "")
            WriteXMLElement(writer, "RegistryKey", Item.RegistryKey.ToString, "")
            WriteXMLElement(writer, "RegistryFormName", Item.RegistryFormName.ToString, "")
            ' The enum values are written as their numbers, so a type saved as 3 passes the
            ' IsNumber check on reload.
            WriteXMLElement(writer, "ID_ConfigGroup", CInt(Item.ID_ConfigGroup).ToString, "")
            WriteXMLElement(writer, "ID_ConfigType", CInt(Item.ID_ConfigType).ToString, "")
            WriteXMLElement(writer, "ID_ConfigValue", Item.ID_ConfigValue.ToString, "")
            WriteXMLElement(writer, "ID_DataType", CInt(Item.ID_DataType).ToString, "")
            WriteXMLElement(writer, "ID_Parameter", Item.ID_Parameter.ToString, "")

            writer.WriteEndElement()
        Next

        With writer
            ' This closes ApplicationConfigItems, and Close then ends the still-open xml root
            ' element.
            .WriteEndElement()
            .Close()
        End With
        Finally
            ' The writer is also closed when writing throws, and the exception still reaches the
            ' caller. After a normal run this second Close has no further effect.
            writer.Close()
        End Try

        If File.Exists(FileName) = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Type 1 stores the value under section and key, type 2 under form name and key, and type 3 as
    ''' database parameter ID_Parameter. Any other type, including 0, does nothing.
    ''' </summary>
    Private Sub ApplyApplicationConfigItem(ID_ConfigType As Integer, RegistrySection As String, RegistryKey As String, RegistryFormName As String, ConfigValue As String, ID_Parameter As Integer)
        Select Case ID_ConfigType
            Case 1 '=AppSetting
                NetObjects.Registry.Save34uAppSetting(Version.AppTitle, RegistrySection, RegistryKey, ConfigValue)
            Case 2 '=FormSetting
                NetObjects.Registry.Save34uFormSetting(Version.AppTitle, RegistryFormName, RegistryKey, ConfigValue)
            Case 3 '=Datenbank-Parameter
                Database.Parameter.SetParameter(ID_Parameter, ConfigValue)

                Select Case ID_Parameter
                    Case 49 '=Bundesland
                        ' CType turns a numeric string such as "5" into the enum member with that
                        ' value. Non-numeric text cannot be converted here.
                        System.Bundesland = CType(ConfigValue, Enums.eBundeslaender)
                    Case 23 '=Feldbiotoptyp
                        ' Parameter 23 reloads the Biotop combo-box data, so lists built from it
                        ' see the new value.
                        NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Biotop)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Applies every stored row for one ID_Config, with NZ turning database nulls into "" or 0. It
    ''' returns True even when the query yields no DataSet.
    ''' </summary>
    Public Function ApplyApplicationConfig(ID_Config As Integer) As Boolean
        ' ID_Config is an Integer, so only a number is joined into the SQL text.
        Dim ds As DataSet = Database.GetDataset("SELECT * FROM tblApplicationConfig WHERE ID_Config=" & ID_Config)

        If ds IsNot Nothing Then
            For Each row As DataRow In ds.Tables(0).Rows
                Dim RegistryKey As String = NZ(row.Item("RegistryKey"), "")
                Dim RegistryFormName As String = NZ(row.Item("RegistryFormName"), "")
                Dim RegistrySection As String = NZ(row.Item("RegistrySection"), "")
                Dim ConfigValue As String = NZ(row.Item("ConfigValue"), "")
                Dim ID_Parameter As Integer = NZ(row.Item("ID_Parameter"), 0)
                Dim ID_ConfigType As Integer = NZ(row.Item("ID_ConfigType"), 0)
                ApplyApplicationConfigItem(ID_ConfigType, RegistrySection, RegistryKey, RegistryFormName, ConfigValue, ID_Parameter)
            Next
            ' The DataSet is disposed only after every row has been applied.
            ds.Dispose()
        End If

        ResetOptionen()

        RaiseEvent ApplicationConfigApplied()

        Return True
    End Function

#End Region

#Region "Classes"

#End Region

#Region "Structures"

#End Region

#Region "Enums"
    ''' <summary>
    ''' Values used to identify message boxes that carry a check box.
    ''' </summary>
    Public Enum eMsgBoxCheckBox
        InfoBundesland = 1
        KeinePunkteInDerKarte = 2
        Beenden = 3
        DisableLiveProjection = 4
        MissingSystemComponents = 5
    End Enum

    Public Enum eUserLoginAction
        Login = 1
        Logout = 2
    End Enum

    Public Enum eRefreshItems
        OrteUndGebiete = 1
        Importe = 2
    End Enum

#End Region

#Region "Deklarationen"
    Public Delegate Sub BusyChangedEventHandler()
    Public Delegate Sub UserChangedEventHandler()

    Public Delegate Sub ApplicationConfigAppliedEventHandler()
    Public Delegate Sub DataBaseChangedEventHandler()
    Public Delegate Sub DataBaseUpdatedEventHandler()
    Public Delegate Sub BundeslandChangedEventHandler()
    Public Delegate Sub HideSplashEventHandler()

    Public Delegate Sub ImportReferenzDataEventHandler(ConnectionString As String)

    Public Delegate Sub PerformProgressStepEventHandler(Type As clsApplication_NetObjects.eProgressStepType)
    Public Delegate Sub SetProgressDataEventHandler(InfoText As String, MaxValue As Integer)

    Public Delegate Sub ShowLicenseMessageEventHandler(Message As String)
    Public Delegate Sub DataMaintenanceDoneEventHandler()
    Public Delegate Sub ImportDoneEventHandler()
    Public Delegate Sub ImportStartedEventHandler()
    Public Delegate Sub DoCloseApplicationEventHandler()
    Public Delegate Sub DoEndEventHandler()

    ''' <summary>
    ''' Entries of this shape wait in _ErrorLogs until InsertErrorLogs can write them.
    ''' </summary>
    Public Structure udtErrorLog
        Dim ErrMessage As String
        Dim ErrSource As String
        Dim ErrProcedur As String
        Dim ErrNumber As Integer
        Dim DebugInfo As String
        Dim CauseList As String
        Dim StackList As String
    End Structure

    Public Structure udtCloudLog
        Dim Datum As DateTime
        Dim IsError As Boolean
        Dim Message As String
    End Structure

#End Region


#Region "Steuerung der Objekte"
    Private Sub _Application_Proxy_ProxyChanged() Handles _Application_Proxy.ProxyChanged
        ' Marking the connection state as Unchecked makes the next query test it again with the
        ' new proxy.
        _IsConnectedToInternet = clsEnums.eInternetConnectState.Unchecked
    End Sub

#Region "Error-Log Steuerung"

    ''' <summary>
    ''' Writes queued error logs only when a connection exists and no transaction is open. Otherwise
    ''' the entries stay queued for a later call.
    ''' </summary>
    Public Sub InsertErrorLogs()
        If Database.OLEDBConnection Is Nothing Then Exit Sub
        If Database.HasTransaction Then
            Exit Sub
        End If

        For Each udtLog As udtErrorLog In _ErrorLogs
            AddErrorLogInt(udtLog, Nothing, Nothing)
        Next

        ' The queue is cleared only after every entry has been passed to AddErrorLogInt.
        _ErrorLogs.Clear()
    End Sub

    ''' <summary>
    ''' Handling both commit and rollback flushes logs queued during a transaction however it ends.
    ''' </summary>
    Private Sub _Application_Database_Transaction_Commit() Handles _Application_Database.Transaction_Commit, _Application_Database.Transaction_Rollback
        InsertErrorLogs()
    End Sub
#End Region

    ''' <summary>
    ''' Passes the step type through unchanged so listeners on this class receive progress from
    ''' NetObjects.
    ''' </summary>
    Private Sub _Application_NetObjects_PerformProgressStep(Type As clsApplication_NetObjects.eProgressStepType) Handles _Application_NetObjects.PerformProgressStep
        RaiseEvent PerformProgressStep(Type)
    End Sub

    Private Sub _Application_NetObjects_SetProgressData(InfoText As String, MaxValue As Integer) Handles _Application_NetObjects.SetProgressData
        RaiseEvent SetProgressData(InfoText, MaxValue)
    End Sub

#Region "Lizenzierung"
    ''' <summary>
    ''' Passes every argument unchanged to the shared ShowTaskDialog and returns its result.
    ''' </summary>
    Public Function ShowTaskDialog(ByRef owner As Object, WindowTitle As String, MainInstruction As String, MainIcon As Microsoft.Samples.TaskDialogIcon, Optional Content As String = "", Optional CommonButtons As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Ok, Optional ExpandedInformation As String = "", Optional Width As UInteger = 250, Optional Footer As String = "", Optional FooterIcon As Microsoft.Samples.TaskDialogIcon = Microsoft.Samples.TaskDialogIcon.Information) As NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons
        Return NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(owner, WindowTitle, MainInstruction, MainIcon, Content, CommonButtons, ExpandedInformation, Width, Footer, FooterIcon)
    End Function

    Private Sub _License_ShowLicenseMessage(Message As String) Handles _LicenseDataBase.ShowLicenseMessage
        RaiseEvent ShowLicenseMessage(Message)
    End Sub
#End Region

#Region "Version"

#End Region

#Region "Update"
    ''' <summary>
    ''' RaiseEvent only works inside the declaring class, so these public subs let other code fire
    ''' these events.
    ''' </summary>
    Public Sub RaiseEvent_DataMaintenanceDone()
        RaiseEvent DataMaintenanceDone()
    End Sub

    Public Sub RaiseEvent_ImportDone()
        RaiseEvent ImportDone()
    End Sub

    Public Sub RaiseEvent_ImportStarted()
        RaiseEvent ImportStarted()
    End Sub

    ''' <summary>
    ''' Forwards the update object's end request to listeners on this class.
    ''' </summary>
    Private Sub _Application_Update_DoEnd() Handles _Application_Update.DoEnd
        RaiseEvent DoEnd()
    End Sub

    ''' <summary>
    ''' Forwards the update object's close request in the same way.
    ''' </summary>
    Private Sub _Application_Update_DoCloseApplication() Handles _Application_Update.DoCloseApplication
        RaiseEvent DoCloseApplication()
    End Sub
#End Region
#End Region

End Class
