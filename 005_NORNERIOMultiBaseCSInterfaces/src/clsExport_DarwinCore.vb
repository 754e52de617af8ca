' Packs selected observation records into a Darwin Core archive: a zip holding a tab-separated
' occurrence.txt, an EML metadata document and a meta.xml descriptor. A caller sets FileName,
' Properties, Observations and GUID_Export, calls StartExport to check the state and open the
' progress dialog, and then calls DoExport. DoExport fetches the records batch by batch, filters
' each row through CheckData and formats it with AddData into the shared line list, widening a
' bounding box as it goes. StopExport then calls WriteFiles, which adds the header and writes and
' zips the three files. Cancelling through the dialog sets a state flag that the row loop polls.
Imports System.Text
Imports System.Xml
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports Microsoft.WindowsAPICodePack.Taskbar

''' <summary>
''' Properties has to be set before DoExport runs, because CheckData, AddData and both XML writers
''' read it without checking for Nothing.
''' </summary>
Public Class clsExport_DarwinCore

       ''' <summary>
       ''' Shown by StartExport when there is nothing to export, unless the application is in a test
       ''' run.
       ''' </summary>
       Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."
       ''' <summary>
       ''' Target path of the zip archive. Its directory also receives the temporary occurrence.txt,
       ''' meta.xml and eml.xml while the archive is being built.
       ''' </summary>
       Private _FileName As String = ""
       ''' <summary>
       ''' Supplies the record count for the progress bar and the Querys fragments that DoExport
       ''' places inside an IN clause, one batch per fragment.
       ''' </summary>
       Private _Observations As clsGUIDCollection = Nothing
       Private _App As clsApplication = Nothing
       ''' <summary>
       ''' Export options and dataset metadata: filters, licence, creator and geographic
       ''' description.
       ''' </summary>
       Private _Properties As clsExport_DarwinCore_Properties = Nothing
       ''' <summary>
       ''' Passed to AddGUIDsDatenToExport together with the GUIDs of all written records, and only
       ''' after the archive has been written.
       ''' </summary>
       Private _GUID_Export As String = ""
       ''' <summary>
       ''' Maps each ID_Art to the scientific name of its nearest ancestor of type 80.
       ''' SetDataTableFamily fills it once per DoExport, and AddData reads it for every row.
       ''' </summary>
       Private _DataTable_Family As DataTable = Nothing
       ''' <summary>
       ''' Outline used to tag a point as Germany without a per-row lookup. When it is Nothing or is
       ''' neither a Polygon nor a MultiPolygon, every coordinate takes the lookup path in AddData.
       ''' </summary>
       Private _GeometryGermany As NetTopologySuite.Geometries.Geometry = Nothing

       ''' <summary>
       ''' One tab-separated record per accepted row, in the order the rows arrive. The header line
       ''' is inserted at index 0 only when WriteFiles runs.
       ''' </summary>
       Private _Lines As New List(Of String)
       Private _Multimedia As New List(Of String)

       ''' <summary>
       ''' Shared builder reused by AddData for each record and by AddColumnNames for the header.
       ''' Both clear it first, so its text must be copied out with ToString before the next use.
       ''' </summary>
       Private _SB As New StringBuilder
       ''' <summary>
       ''' The four bounds treat 0.0 as "not yet set", so the first exported coordinate seeds each
       ''' of them. They end up in the boundingCoordinates of the EML file.
       ''' </summary>
       Private _MinX As Double = 0.0
       Private _MinY As Double = 0.0
       Private _MaxX As Double = 0.0
       Private _MaxY As Double = 0.0

       ''' <summary>
       ''' Moves from NoWork to InProgress when DoExport starts. It becomes CancelQuestioned after a
       ''' confirmed cancel and returns to NoWork at every exit path of DoExport. StartExport
       ''' refuses to run unless it is NoWork.
       ''' </summary>
       Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

       ''' <summary>
       ''' Number of observation GUIDs. It is the maximum of the progress bar and is fixed by
       ''' StartExport.
       ''' </summary>
       Private _NumToWork As Integer = 0
       ''' <summary>
       ''' Counts fetched rows, including rejected ones, so it can end below or above NumToWork
       ''' depending on what the queries return.
       ''' </summary>
       Private _NumWorkDone As Integer = 0

       ''' <summary>
       ''' WorkDone is raised after a successful write. WorkCanceled is raised on a user cancel, on
       ''' a failed row and on a failed write.
       ''' </summary>
       Public Event WorkDone()
       Public Event WorkCanceled()

       ''' <summary>
       ''' Declared WithEvents so that CancelClicked reaches the handler at the end of the class. It
       ''' stays Nothing when ShowProgress is False, which is why every use first tests it or uses
       ''' the null-conditional operator.
       ''' </summary>
       Private WithEvents _Progress As frmProgress
       Private _ShowProgress As Boolean = True

       Public Property GUID_Export As String
           Get
               Return _GUID_Export
           End Get
           Set(value As String)
               ' The value is trimmed, so assigning Nothing throws a NullReferenceException.
               _GUID_Export = value.Trim
           End Set
       End Property

       Public Property Properties As clsExport_DarwinCore_Properties
           Get
               Return _Properties
           End Get
           Set(value As clsExport_DarwinCore_Properties)
               _Properties = value
           End Set
       End Property

       Public Property ShowProgress As Boolean
           Get
               Return _ShowProgress
           End Get
           Set(value As Boolean)
               _ShowProgress = value
           End Set
       End Property

       Public ReadOnly Property Application As clsApplication
           Get
               Return _App
           End Get
       End Property


       Public Property FileName As String
           Get
               Return _FileName
           End Get
           Set(value As String)
               ' Trimmed like GUID_Export, so a Nothing value throws here as well.
               _FileName = value.Trim
           End Set
       End Property

       ''' <summary>
       ''' Replacing the collection also replaces the one created in the constructor.
       ''' </summary>
       Public Property Observations As clsGUIDCollection
           Get
               Return _Observations
           End Get
           Set(value As clsGUIDCollection)
               _Observations = value
           End Set
       End Property

       ''' <summary>
       ''' The public setter lets code outside the dialog request a stop too: any assignment of
       ''' CancelQuestioned during DoExport is picked up by the next check in the row loop.
       ''' </summary>
       Public Property WorkState As clsEnums.eExportState
           Get
               Return _WorkState
           End Get
           Set(value As clsEnums.eExportState)
               _WorkState = value
           End Set
       End Property

       Public ReadOnly Property NumToWork As Integer
           Get
               Return _NumToWork
           End Get
       End Property

       Public ReadOnly Property NumWorkDone As Integer
           Get
               Return _NumWorkDone
           End Get
       End Property

       ''' <summary>
       ''' Observations starts as an empty collection bound to the application, so calling
       ''' StartExport without filling it reports that there is no data.
       ''' </summary>
       Public Sub New(ByVal Application As clsApplication)

           _App = Application
           _Observations = New clsGUIDCollection(_App)
       End Sub

       ''' <summary>
       ''' Only prepares the run. It does not set InProgress, because DoExport does that itself. It
       ''' returns False when an export is already running, when there are no observations, or when
       ''' any exception occurs, for example while opening the dialog.
       ''' </summary>
       Public Function StartExport() As Boolean


           Try

               If _WorkState <> clsEnums.eExportState.NoWork Then
                   Return False
               End If

               ' An empty selection is not an exception: the user sees a warning, except in test
               ' runs, and gets False.
               If _Observations.Count = 0 Then
                   If _App.TestLauf = False Then
                       MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                   End If
                   Return False
               End If

               ' The maximum is the number of GUIDs. Rows that are missing from or added by the
               ' queries only shift the final bar position, which DoExport sets to the maximum at
               ' the end.
               _NumToWork = _Observations.Count
               _NumWorkDone = 0

               If _ShowProgress = True Then

                   _Progress = New frmProgress(False)
                   With _Progress
                       ' AllowCancel enables the button whose CancelClicked event drives the
                       ' confirmation handler.
                       .AllowCancel = True
                       .Title = _App.Version.AppTitle
                       .MinValue = 0
                       .MaxValue = NumToWork
                       .Value = 0
                       .Increment = 1
                       .InfoText = "Darwin Core-Archiv wird erstellt... Bitte warten..."
                       ' Opened modeless over the main window, so the export keeps running on the
                       ' same thread while the dialog is shown.
                       .Show(_App.System.MainWindow)
                       .Refresh()
                   End With

                   ' Lets the dialog paint before DoExport starts work that holds the UI thread.
                   System.Windows.Forms.Application.DoEvents()

               End If


               Return True

           Catch ex As Exception
               Return False
           End Try

       End Function

       ''' <summary>
       ''' Writes the EML metadata document from Properties and from the bounding box. It must run
       ''' after every AddData call so that the bounds are final. The optional name and contact
       ''' parts appear only when their trimmed values are not empty.
       ''' </summary>
       Private Sub WriteEMLXML(ByVal sFileName_EML As String)

           ' UTF8Encoding(False) writes UTF-8 without a byte order mark.
           Dim oEncoding As System.Text.Encoding = New System.Text.UTF8Encoding(False)
           ' The XmlTextWriter creates or overwrites the file at the given path.
           Dim oWriter As XmlTextWriter = New XmlTextWriter(sFileName_EML, oEncoding)
           Try

           With oWriter
               .Formatting = Formatting.Indented
               .Indentation = 4
               .WriteStartDocument()
               ' The prefixed names and their xmlns declarations are written as plain element and
               ' attribute text. Together they declare the eml and dc prefixes and the GBIF
               ' profile schema location.
               .WriteStartElement("eml:eml")
               .WriteAttributeString("xmlns:eml", "https://eml.ecoinformatics.org/eml-2.2.0")
               .WriteAttributeString("xmlns:dc", "http://purl.org/dc/terms/")
               .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
               .WriteAttributeString("xsi:schemaLocation", "https://eml.ecoinformatics.org/eml-2.2.0 https://rs.gbif.org/schema/eml-gbif-profile/1.3/eml.xsd")
               ' A new GUID is drawn on every call, so two archives built from identical data
               ' still get different package identifiers.
               .WriteAttributeString("packageId", Guid.NewGuid().ToString)
               .WriteAttributeString("system", "MultiBaseCS")
               .WriteAttributeString("scope", "system")
               .WriteAttributeString("xml:lang", "ger")
           End With

           ' The dataset element stays open until the next-to-last WriteEndElement at the end of
           ' the method, so every block below is one of its children.
           oWriter.WriteStartElement("dataset")
           ' The title from Properties serves both as shortName and as the language-tagged title.
           oWriter.WriteStartElement("shortName")
           oWriter.WriteString(Me.Properties.MetaData_Titel)
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("title")
           oWriter.WriteAttributeString("xml:lang", "ger")
           oWriter.WriteString(Me.Properties.MetaData_Titel)
           oWriter.WriteEndElement()
           ' The creator, the associatedParty and later the contact all describe the same person.
           ' givenName and the e-mail element are optional, while surName is always written, even
           ' when it is empty.
           oWriter.WriteStartElement("creator")
           oWriter.WriteStartElement("individualName")
           If Me.Properties.MetaData_Vorname.Trim <> "" Then
               oWriter.WriteStartElement("givenName")
               oWriter.WriteString(Me.Properties.MetaData_Vorname)
               oWriter.WriteEndElement()
           End If
           oWriter.WriteStartElement("surName")
           oWriter.WriteString(Me.Properties.MetaData_Nachname)
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           If Me.Properties.MetaData_EMail.Trim <> "" Then
               oWriter.WriteStartElement("electronicMailAddress")
               oWriter.WriteString(Me.Properties.MetaData_EMail)
               oWriter.WriteEndElement()
           End If
           ' Closes creator. The associatedParty block that follows repeats the same person data.
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("associatedParty")
           oWriter.WriteStartElement("individualName")
           If Me.Properties.MetaData_Vorname.Trim <> "" Then
               oWriter.WriteStartElement("givenName")
               oWriter.WriteString(Me.Properties.MetaData_Vorname)
               oWriter.WriteEndElement()
           End If
           oWriter.WriteStartElement("surName")
           oWriter.WriteString(Me.Properties.MetaData_Nachname)
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           If Me.Properties.MetaData_EMail.Trim <> "" Then
               oWriter.WriteStartElement("electronicMailAddress")
               oWriter.WriteString(Me.Properties.MetaData_EMail)
               oWriter.WriteEndElement()
           End If
           ' An empty role element is written so that associatedParty carries the element.
           oWriter.WriteStartElement("role")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("pubDate")
           ' The publication date is the day of the export, written as year-month-day.
           oWriter.WriteString(Now.ToString("yyyy-MM-dd"))
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("language")
           oWriter.WriteString("ger")
           oWriter.WriteEndElement()
           ' The abstract element is left out completely when the description is blank.
           If Me.Properties.MetaData_Beschreibung.Trim <> "" Then
               oWriter.WriteStartElement("abstract")
               oWriter.WriteString(Me.Properties.MetaData_Beschreibung)
               oWriter.WriteEndElement()
           End If
           oWriter.WriteStartElement("keywordSet")
           oWriter.WriteStartElement("keyword")
           oWriter.WriteString("Beobachtungen")
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("keywordThesaurus")
           oWriter.WriteString("Beobachtungen aus der Artenerfassungssoftware MultiBaseCS")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' Builds the sentence "This work is licensed under a <link>." inside a para. The Select
           ' has no Case Else, so a licence value outside the seven listed cases produces a ulink
           ' without url or citetitle.
           oWriter.WriteStartElement("intellectualRights")
           oWriter.WriteStartElement("para")
           oWriter.WriteString("This work is licensed under a")
           oWriter.WriteStartElement("ulink")
           Select Case Me.Properties.MetaData_License
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_0
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/publicdomain/zero/1.0/deed.de")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Universell (CC-0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution (CC-BY 4.0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by-nc/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution Non Commercial (CC-BY-NC 4.0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by-nc-nd/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution Non Commercial No Derivatives (CC-BY-NC-ND 4.0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by-nc-sa/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution Non Commercial Share Alike (CC-BY-NC-SA 4.0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_ND
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by-nd/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution No Derivatives (CC-BY-ND 4.0) License")
                   oWriter.WriteEndElement()
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_SA
                   oWriter.WriteAttributeString("url", "https://creativecommons.org/licenses/by-sa/4.0/legalcode")
                   oWriter.WriteStartElement("citetitle")
                   oWriter.WriteString("Creative Commons Attribution Share Alike (CC-BY-SA 4.0) License")
                   oWriter.WriteEndElement()
           End Select
           oWriter.WriteEndElement()
           ' The full stop is written after the ulink has been closed, so it follows the link text
           ' inside the para.
           oWriter.WriteString(".")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' The licensed block repeats the chosen licence as a name, a URL and a short
           ' identifier. The three Select blocks have to stay in step with each other and with the
           ' licence column in AddData.
           oWriter.WriteStartElement("licensed")
           oWriter.WriteStartElement("licenseName")
           Select Case Me.Properties.MetaData_License
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_0
                   oWriter.WriteString("Creative Commons Universell 1.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY
                   oWriter.WriteString("Creative Commons Attribution 4.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC
                   oWriter.WriteString("Creative Commons Attribution Non Commercial 4.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
                   oWriter.WriteString("Creative Commons Attribution Non Commercial No Derivatives 4.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
                   oWriter.WriteString("Creative Commons Attribution Non Commercial Share Alike 4.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_ND
                   oWriter.WriteString("Creative Commons Attribution No Derivatives 4.0 International")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_SA
                   oWriter.WriteString("Creative Commons Attribution Share Alike 4.0 International")
           End Select
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("url")
           Select Case Me.Properties.MetaData_License
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_0
                   oWriter.WriteString("https://creativecommons.org/publicdomain/zero/1.0/deed.de")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY
                   oWriter.WriteString("https://creativecommons.org/licenses/by/4.0/legalcode")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC
                   oWriter.WriteString("https://creativecommons.org/licenses/by-nc/4.0/legalcode")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
                   oWriter.WriteString("https://creativecommons.org/licenses/by-nc-nd/4.0/legalcode")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
                   oWriter.WriteString("https://creativecommons.org/licenses/by-nc-sa/4.0/legalcode")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_ND
                   oWriter.WriteString("https://creativecommons.org/licenses/by-nd/4.0/legalcode")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_SA
                   oWriter.WriteString("https://creativecommons.org/licenses/by-sa/4.0/legalcode")
           End Select
           oWriter.WriteEndElement()

           ' The identifier uses the hyphenated form, for example CC-BY-4.0, whereas the data rows
           ' use the underscore form, for example CC_BY_4_0.
           oWriter.WriteStartElement("identifier")
           Select Case Me.Properties.MetaData_License
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_0
                   oWriter.WriteString("CC-0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY
                   oWriter.WriteString("CC-BY-4.0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC
                   oWriter.WriteString("CC-BY-NC-4.0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
                   oWriter.WriteString("CC-BY-NC-ND-4.0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
                   oWriter.WriteString("CC-BY-NC-SA-4.0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_ND
                   oWriter.WriteString("CC-BY-ND-4.0")
               Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_SA
                   oWriter.WriteString("CC-BY-SA-4.0")
           End Select
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' X holds longitude and Y holds latitude, matching the column order in AddData. West
           ' and east therefore come from _MinX and _MaxX, and south and north from _MinY and
           ' _MaxY.
           oWriter.WriteStartElement("coverage")
           oWriter.WriteStartElement("geographicCoverage")
           oWriter.WriteStartElement("geographicDescription")
           oWriter.WriteString(Me.Properties.MetaData_GeographischeBeschreibung)
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("boundingCoordinates")
           oWriter.WriteStartElement("westBoundingCoordinate")
           ' ToString follows the current culture, so under a German culture 8.123456 rounds to
           ' 8.1235, prints as "8,1235" and is turned into "8.1235" by the Replace.
           oWriter.WriteString(Math.Round(_MinX, 4).ToString.Replace(",", "."))
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("eastBoundingCoordinate")
           oWriter.WriteString(Math.Round(_MaxX, 4).ToString.Replace(",", "."))
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("northBoundingCoordinate")
           oWriter.WriteString(Math.Round(_MaxY, 4).ToString.Replace(",", "."))
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("southBoundingCoordinate")
           oWriter.WriteString(Math.Round(_MinY, 4).ToString.Replace(",", "."))
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' The maintenance block declares a single release, with an update frequency of
           ' "unknown".
           oWriter.WriteStartElement("maintenance")
           oWriter.WriteStartElement("description")
           oWriter.WriteStartElement("para")
           oWriter.WriteString("Einmalige Bereitstellung")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           oWriter.WriteStartElement("maintenanceUpdateFrequency")
           oWriter.WriteString("unknown")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' The contact block adds the optional organisation and position to the same person data
           ' used for creator.
           oWriter.WriteStartElement("contact")
           oWriter.WriteStartElement("individualName")
           If Me.Properties.MetaData_Vorname.Trim <> "" Then
               oWriter.WriteStartElement("givenName")
               oWriter.WriteString(Me.Properties.MetaData_Vorname)
               oWriter.WriteEndElement()
           End If
           oWriter.WriteStartElement("surName")
           oWriter.WriteString(Me.Properties.MetaData_Nachname)
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           If Me.Properties.MetaData_Organisation.Trim <> "" Then
               oWriter.WriteStartElement("organizationName")
               oWriter.WriteString(Me.Properties.MetaData_Organisation)
               oWriter.WriteEndElement()
           End If
           If Me.Properties.MetaData_Position.Trim <> "" Then
               oWriter.WriteStartElement("positionName")
               oWriter.WriteString(Me.Properties.MetaData_Position)
               oWriter.WriteEndElement()
           End If
           If Me.Properties.MetaData_EMail.Trim <> "" Then
               oWriter.WriteStartElement("electronicMailAddress")
               oWriter.WriteString(Me.Properties.MetaData_EMail)
               oWriter.WriteEndElement()
           End If
           ' The three closings end contact, dataset and the eml root, in that order.
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           Finally
               ' Closing in Finally releases the file even when a write throws, so that WriteFiles
               ' and the cleanup can still use or delete it.
               oWriter.Close()
           End Try

       End Sub

       ''' <summary>
       ''' Writes the descriptor that tells readers how to parse occurrence.txt: UTF-8,
       ''' tab-separated fields, no quoting, one header line, and column 0 as the record id. The
       ''' field indices must match the column order in AddColumnNames and AddData, so adding a
       ''' column means changing all three places.
       ''' </summary>
       Private Sub WriteMetaXML(ByVal sFileName_Meta As String)

           Dim oEncoding As System.Text.Encoding = New System.Text.UTF8Encoding(False)
           Dim oWriter As XmlTextWriter = New XmlTextWriter(sFileName_Meta, oEncoding)
           Try

           With oWriter
               .Formatting = Formatting.Indented
               .Indentation = 4
               .WriteStartDocument()
               .WriteStartElement("archive")
               .WriteAttributeString("xmlns", "http://rs.tdwg.org/dwc/text/")
               .WriteAttributeString("metadata", "eml.xml")
               .WriteStartElement("core")
               .WriteAttributeString("encoding", "UTF-8")
               ' "\t" and "\n" are written as literal backslash sequences, which is the notation
               ' the text format expects, and not as control characters.
               .WriteAttributeString("fieldsTerminatedBy", "\t")
               .WriteAttributeString("linesTerminatedBy", "\n")
               ' An empty enclosure means fields are never quoted. This is why AddData removes
               ' tabs and line breaks from free-text fields.
               .WriteAttributeString("fieldsEnclosedBy", "")
               ' The header line that AddColumnNames puts first is skipped by readers because
               ' ignoreHeaderLines is 1.
               .WriteAttributeString("ignoreHeaderLines", "1")
               .WriteAttributeString("rowType", "http://rs.tdwg.org/dwc/terms/Occurrence")
           End With
           oWriter.WriteStartElement("files")
           oWriter.WriteStartElement("location")
           oWriter.WriteString("occurrence.txt")
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()
           ' Index 0 is the occurrenceID column, so the record key is the formatted GUID_Daten
           ' value.
           oWriter.WriteStartElement("id")
           oWriter.WriteAttributeString("index", "0")
           oWriter.WriteEndElement()

           ' Each field element maps one column index to its Darwin Core or Dublin Core term. The
           ' order follows AddData exactly: indices 0 to 31 give 32 columns.
           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "0")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/occurrenceID")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "1")
           oWriter.WriteAttributeString("term", "http://purl.org/dc/elements/1.1/language")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "2")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/basisOfRecord")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "3")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/individualCount")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "4")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/organismQuantityType")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "5")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/lifeStage")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "6")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/reproductiveCondition")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "7")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/behavior")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "8")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/eventDate")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "9")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/day")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "10")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/year")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "11")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/month")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "12")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/locality")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "13")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/decimalLatitude")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "14")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/decimalLongitude")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "15")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/geodeticDatum")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "16")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/scientificName")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "17")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/scientificNameAuthorship")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "18")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/vernacularName")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "19")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/coordinateUncertaintyInMeters")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "20")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/identificationVerificationStatus")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "21")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/minimumElevationInMeters")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "22")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/occurrenceRemarks")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "23")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/kingdom")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "24")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/family")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "25")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/taxonRank")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "26")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/countryCode")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "27")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/country")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "28")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/continent")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "29")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/recordedBy")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "30")
           oWriter.WriteAttributeString("term", "http://purl.org/dc/terms/license")
           oWriter.WriteEndElement()

           oWriter.WriteStartElement("field")
           oWriter.WriteAttributeString("index", "31")
           oWriter.WriteAttributeString("term", "http://rs.tdwg.org/dwc/terms/occurrenceStatus")
           oWriter.WriteEndElement()


           ' The two closings end core and archive, and WriteEndDocument is left to Close.
           oWriter.WriteEndElement()
           oWriter.WriteEndElement()

           Finally
               oWriter.Close()
           End Try

       End Sub

       ''' <summary>
       ''' Builds the archive. It creates the zip, writes the three files under fixed names next to
       ''' it, queues them in the zip, commits, closes, and then deletes the loose files. Because
       ''' the names are fixed, files called occurrence.txt, meta.xml or eml.xml in that directory
       ''' are replaced and then removed.
       ''' </summary>
       Private Sub WriteFiles()

           Dim sFileName_Data As String
           Dim sFileName_Meta As String
           Dim sFileName_EML As String

           ' ZipFile.Create opens a new archive stream at the target path.
           Dim oZip As ZipFile = ZipFile.Create(_FileName)
           Try
           ' BeginUpdate and CommitUpdate form a batch. Add only queues a file, and its content is
           ' read during CommitUpdate, so the loose files must still exist at that point.
           oZip.BeginUpdate()

           ' The paths are joined with a backslash, which matches the Windows directory separator.
           sFileName_Data = Path.GetDirectoryName(_FileName) & "\" & "occurrence" & ".txt"
           sFileName_Meta = Path.GetDirectoryName(_FileName) & "\" & "meta" & ".xml"
           sFileName_EML = Path.GetDirectoryName(_FileName) & "\" & "eml" & ".xml"

           ' Leftovers from an earlier run are removed so that only files written now end up in
           ' the archive.
           If File.Exists(sFileName_Data) = True Then
               File.Delete(sFileName_Data)
           End If
           If File.Exists(sFileName_Meta) = True Then
               File.Delete(sFileName_Meta)
           End If
           If File.Exists(sFileName_EML) = True Then
               File.Delete(sFileName_EML)
           End If

           ' The header goes in here, after all data rows exist, so that it lands at index 0.
           AddColumnNames()
           ' WriteAllLines writes UTF-8 without a byte order mark and ends every entry, including
           ' the last, with the platform line break.
           File.WriteAllLines(sFileName_Data, _Lines)
           ' Only the file name is passed as the entry name, so the archive contents are flat,
           ' with no folder path.
           oZip.Add(sFileName_Data, Path.GetFileName(sFileName_Data))
           ' The EML file reads the bounds, which are complete here because every AddData call has
           ' already run.
           WriteEMLXML(sFileName_EML)
           oZip.Add(sFileName_EML, Path.GetFileName(sFileName_EML))
           WriteMetaXML(sFileName_Meta)
           oZip.Add(sFileName_Meta, Path.GetFileName(sFileName_Meta))
           oZip.CommitUpdate()
           Finally
               ' The zip is closed in Finally. Any exception still reaches StopExport, which then
               ' returns False, and the deletions below are skipped in that case.
               oZip.Close()
           End Try


           System.Windows.Forms.Application.DoEvents()

           ' Only the loose copies are deleted here. The archive keeps its own entries.
           If File.Exists(sFileName_Data) = True Then
               File.Delete(sFileName_Data)
           End If

           If File.Exists(sFileName_Meta) = True Then
               File.Delete(sFileName_Meta)
           End If

           If File.Exists(sFileName_EML) = True Then
               File.Delete(sFileName_EML)
           End If

       End Sub

       ''' <summary>
       ''' Ends a run in one of two ways. With DeleteFile True it removes the archive, for a cancel
       ''' or a failure. Otherwise it writes the archive through WriteFiles. Both ways close the
       ''' progress dialog. Any exception makes it return False, and DoExport uses that result to
       ''' detect a failed write.
       ''' </summary>
       Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

           Try

               If DeleteFile = True Then
                   If File.Exists(_FileName) = True Then
                       File.Delete(_FileName)
                       ' A second attempt through the Visual Basic FileSystem helper is made only
                       ' when the file is still present after File.Delete.
                       If File.Exists(_FileName) = True Then
                           Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
                       End If

                   End If
               Else
                   WriteFiles()
               End If

               ' The null-conditional operator covers runs without a dialog. Setting the field to
               ' Nothing afterwards makes the later checks in DoExport skip the dialog.
               _Progress?.CloseProgress()
               _Progress = Nothing

               System.Windows.Forms.Application.DoEvents()
               Return True

           Catch ex As Exception
               Return False
           End Try

       End Function

       ''' <summary>
       ''' Fills the species-to-family table with a recursive query. Each step climbs one parent and
       ''' adds 1 to Level, and only ancestors of type 80 are kept. ROW_NUMBER keeps the nearest
       ''' one. For example, for species A under genus B under C of type 80, C is found at Level 2
       ''' and becomes A's family. Species without such an ancestor get NULL through the LEFT JOIN.
       ''' </summary>
       Private Sub SetDataTableFamily()

           Dim SB As New StringBuilder

           Select Case _App.Database.DBMS
               Case Enums.eDBMS.eSQLServer
                   SB.Append("WITH Hierarchy AS (")
                   SB.Append("SELECT a.ID_Art, a.ID_Parent, p.ID_Art AS Parent_ID_Art, p.Art_wissenschaftlich AS Parent_Art_wissenschaftlich, p.ID_Artentyp AS Parent_ID_Artentyp, 1 AS Level ")
                   SB.Append("FROM tblArten a LEFT JOIN tblArten p ON a.ID_Parent = p.ID_Art ")
                   SB.Append("UNION ALL ")
                   SB.Append("SELECT h.ID_Art, p2.ID_Parent, p2.ID_Art, p2.Art_wissenschaftlich, p2.ID_Artentyp, h.Level + 1 ")
                   SB.Append("FROM Hierarchy h JOIN tblArten p2 ON h.ID_Parent = p2.ID_Art), ")
                   SB.Append("GefundeneParents AS (SELECT ID_Art, Parent_ID_Art, Parent_Art_wissenschaftlich, Level, ROW_NUMBER() OVER (PARTITION BY ID_Art ORDER BY Level) AS rn ")
                   SB.Append("FROM Hierarchy WHERE Parent_ID_Artentyp = 80) ")
                   SB.Append("SELECT a.ID_Art, gp.Parent_Art_wissenschaftlich FROM tblArten a ")
                   SB.Append("LEFT JOIN GefundeneParents gp ON a.ID_Art = gp.ID_Art AND gp.rn = 1")
               Case Enums.eDBMS.ePostGreSQL
                   ' The PostgreSQL text matches the SQL Server text except for the RECURSIVE
                   ' keyword, which PostgreSQL requires for a self-referencing common table
                   ' expression.
                   SB.Append("WITH RECURSIVE Hierarchy AS (")
                   SB.Append("SELECT a.ID_Art, a.ID_Parent, p.ID_Art AS Parent_ID_Art, p.Art_wissenschaftlich AS Parent_Art_wissenschaftlich, p.ID_Artentyp AS Parent_ID_Artentyp, 1 AS Level ")
                   SB.Append("FROM tblArten a LEFT JOIN tblArten p ON a.ID_Parent = p.ID_Art ")
                   SB.Append("UNION ALL ")
                   SB.Append("SELECT h.ID_Art, p2.ID_Parent, p2.ID_Art, p2.Art_wissenschaftlich, p2.ID_Artentyp, h.Level + 1 ")
                   SB.Append("FROM Hierarchy h JOIN tblArten p2 ON h.ID_Parent = p2.ID_Art), ")
                   SB.Append("GefundeneParents AS (SELECT ID_Art, Parent_ID_Art, Parent_Art_wissenschaftlich, Level, ROW_NUMBER() OVER (PARTITION BY ID_Art ORDER BY Level) AS rn ")
                   SB.Append("FROM Hierarchy WHERE Parent_ID_Artentyp = 80) ")
                   SB.Append("SELECT a.ID_Art, gp.Parent_Art_wissenschaftlich FROM tblArten a ")
                   SB.Append("LEFT JOIN GefundeneParents gp ON a.ID_Art = gp.ID_Art AND gp.rn = 1")
           End Select

           ' The first table of the result becomes the lookup. A query error propagates to
           ' DoExport, where it is wrapped and rethrown.
           _DataTable_Family = _App.Database.GetDataset(SB.ToString).Tables(0)

       End Sub

       ''' <summary>
       ''' Requires the WorkState set up by StartExport. It returns True on success and also when
       ''' the user cancelled during the row loop. It returns False when a row could not be built,
       ''' when the archive could not be written, or when a cancel arrived during writing. Other
       ''' errors are rethrown wrapped.
       ''' </summary>
       Public Function DoExport() As Boolean

           Dim oDataset As DataSet = Nothing
           Dim iRowCount As Integer = 0
           ' Collects GUID_Daten only for rows that were actually written. These are passed to
           ' AddGUIDsDatenToExport after the archive exists.
           Dim oGUIDIDCollection As New List(Of String)
           Dim sFNArten As String = ""
           Dim oBeobachtungen As clsBeobachtungen
           Dim bResult As Boolean = True

           Try

               ' From here on, the confirmation handler of the dialog can switch the state to
               ' CancelQuestioned.
               _WorkState = clsEnums.eExportState.InProgress

               ' Puts the taskbar button of the main window into normal progress mode. The Finally
               ' block resets it whatever the outcome.
               TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)

               ' Both lookups are loaded once before the loop, so AddData only reads them for each
               ' row.
               SetDataTableFamily()
               _GeometryGermany = _App.GetGetGeographicItemGeometry("Deutschland", BaseClasses.clsEnums.eGeographicItemGroup.Bundesland)

               ' One query object is reused for all batches. Only its WhereClause changes for each
               ' fragment.
               oBeobachtungen = New clsBeobachtungen(_App)

               For Each sQuery In _Observations.Querys

                   oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & sQuery & ")"
                   ' This dataset type brings in the joined and location columns that CheckData
                   ' and AddData read, such as xWGS84, Ortsbezeichnung and ID_Toleranz.
                   oBeobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                   oDataset = oBeobachtungen.Dataset

                   ' A batch without a dataset or without rows is skipped, and the loop moves on
                   ' to the next fragment.
                   If oDataset Is Nothing Then
                       Continue For
                   End If

                   If oDataset.Tables(0).Rows.Count = 0 Then
                       Continue For
                   End If

                   For Each oRow As DataRow In oDataset.Tables(0).Rows

                       ' The count goes up before filtering, so the bar reflects rows examined,
                       ' not rows exported.
                       _NumWorkDone += 1

                       If _Progress IsNot Nothing Then
                           _Progress.Value = _NumWorkDone
                           ' DoEvents lets a click on cancel be handled between rows. Its effect
                           ' is picked up by the state check after AddData.
                           System.Windows.Forms.Application.DoEvents()
                       End If

                       If oRow Is Nothing = True Then
                           Continue For
                       End If

                       ' A rejected row is not an error. It is simply not written and not
                       ' recorded.
                       If CheckData(oRow) = False Then
                           Continue For
                       End If

                       ' A failed row ends the whole run at once: the target file is removed,
                       ' WorkCanceled is raised and False is returned. As a result, bResult is
                       ' still True whenever the loop continues.
                       bResult = bResult And AddData(oRow, oBeobachtungen.Details)
                       If bResult = False Then

                           Me.StopExport(DeleteFile:=True)
                           _WorkState = clsEnums.eExportState.NoWork
                           RaiseEvent WorkCanceled()
                           Return False

                       End If

                       ' The GUID is recorded after the row is in _Lines, so the list matches the
                       ' archive content.
                       oGUIDIDCollection.Add(NZ(oRow.Item("GUID_Daten"), "").ToString)

                       ' A confirmed cancel is checked after each written row. The target is
                       ' deleted instead of written, so the rows gathered so far are discarded.
                       If _WorkState = clsEnums.eExportState.CancelQuestioned Then

                           Me.StopExport(DeleteFile:=True)
                           _WorkState = clsEnums.eExportState.NoWork
                           RaiseEvent WorkCanceled()
                           Return True

                       End If

                       iRowCount += 1
                       If iRowCount > 500 Then
                           iRowCount = 0
                       End If

                   Next

               Next

               DisposeDataset(oDataset)

               If _Progress IsNot Nothing Then
                   ' The bar is forced to its maximum because the row count can differ from the
                   ' GUID count.
                   _Progress.Value = _Progress.MaxValue
                   System.Windows.Forms.Application.DoEvents()
               End If

               ' Writes and packs the files. If that fails, the archive is removed and the
               ' export is reported as cancelled with a False result.
               If Me.StopExport(False) = False Then
                   Me.StopExport(DeleteFile:=True)
                   _WorkState = clsEnums.eExportState.NoWork
                   RaiseEvent WorkCanceled()
                   Return False
               End If

               ' The exported records are registered only after the archive has been written
               ' successfully.
               _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, oGUIDIDCollection, _GUID_Export)

               ' A cancel confirmed during the write phase is reported here. The archive and the
               ' registration already exist and stay in place, and only the result and the event
               ' change.
               If WorkState = clsEnums.eExportState.CancelQuestioned Then
                   WorkState = clsEnums.eExportState.NoWork
                   RaiseEvent WorkCanceled()
                   Return False
               End If

               WorkState = clsEnums.eExportState.NoWork
               RaiseEvent WorkDone()

               ' Every path that reaches this return has kept bResult at True.
               Return bResult

           Catch ex As Exception
               ' The original exception is kept as InnerException, so callers see both the wrapper
               ' message and the cause.
               Throw New Exception("DoExport war nicht erfolgreich.", ex)
           Finally
               TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)
           End Try

       End Function

       ''' <summary>
       ''' Decides whether a row is exported. Rows are rejected by the dummy, negative and
       ''' not-mapped species flags unless the matching property allows them, by the Verwendung
       ''' rules, by a date that cannot be parsed, by missing coordinates, or by a minimum count of
       ''' 0. Any exception also rejects the row, so unexpected column values never stop the export.
       ''' </summary>
       Private Function CheckData(ByVal oRow As DataRow) As Boolean

           Dim iArtID As Integer
           Dim iIDVerwendung As Integer
           Dim dX As Double = 0.0
           Dim dY As Double = 0.0

           Try

               ' NZ turns database nulls into 0, so a missing species id is passed on as 0.
               iArtID = NZ(oRow.Item("ID_Art"), 0)
               iIDVerwendung = NZ(oRow.Item("ID_Verwendung"), 0)

               ' Each special species category is skipped unless its own export flag is set. A
               ' species that falls into several categories needs every matching flag.
               If _App.NetObjects.Functions.IsDummyArt(iArtID) = True Then
                   If Me.Properties.IsExportDummyArt = False Then
                       Return False
                   End If
               End If

               If _App.NetObjects.Functions.IsNegativNachweis(iArtID) = True Then
                   If Me.Properties.IsExportNegativnachweis = False Then
                       Return False
                   End If
               End If

               If _App.NetObjects.Functions.IsNichtKartiert(iArtID) = True Then
                   If Me.Properties.IsExportNichtKartiert = False Then
                       Return False
                   End If
               End If

               ' The Verwendung is taken from the row, otherwise from the species default for the
               ' configured Bundesland, otherwise it is 1. Code 3 is always excluded, and code 4
               ' needs IsExportBehoerdenintern. For example, a row value of 0 and a species
               ' default of 4 with the flag off rejects the row. AddData repeats this resolution,
               ' so the two places must stay in step.
               If Me.Properties.IsUseVerwendung = True Then

                   If iIDVerwendung = 0 Then
                       iIDVerwendung = Application.NetObjects.ArtData.ArtDataVerwendung(iArtID).Get_ID_Verwendung(Application.System.Bundesland)
                   End If
                   If iIDVerwendung = 0 Then
                       iIDVerwendung = 1
                   End If

                   Select Case iIDVerwendung

                       Case 3
                           Return False
                       Case 4
                           If Me.Properties.IsExportBehoerdenintern = False Then
                               Return False
                           End If
                   End Select

               End If

               '   Die Beobachtung muss ein gültiges Datum haben
               If IsDate(NZ(oRow.Item("Datum"), "")) = False Then
                   Return False
               End If

               ' The check uses the raw xWGS84 and yWGS84 columns, not the export coordinate. Only
               ' both values being 0 rejects the row, so x 0 with y 51.3 still passes.
               dX = 0
               dY = 0

               '    Es muss eine Koordinate angegeben sein
               If IsNumber(NZ(oRow.Item("yWGS84"), 0)) = True Then
                   dY = CDbl_DE(NZ(oRow.Item("yWGS84"), 0))
               End If
               If IsNumber(NZ(oRow.Item("xWGS84"), 0)) = True Then
                   dX = CDbl_DE(NZ(oRow.Item("xWGS84"), 0))
               End If
               If dX = 0 AndAlso dY = 0 Then
                   Return False
               End If

               '   Es muss eine Mindestanzahl angegeben sein
               If IsNumber(NZ(oRow.Item("Anzahl_Min"), "")) = True Then
                   ' Only a numeric minimum of 0 rejects the row. An empty or non-numeric
                   ' Anzahl_Min passes, and its raw text later fills individualCount.
                   If CInt(NZ(oRow.Item("Anzahl_Min"), "")) = 0 Then
                       Return False
                   End If
               End If

               Return True

           Catch ex As Exception
               Return False
           End Try

       End Function

       ''' <summary>
       ''' Builds the header line. Its names and their order must match the values appended by
       ''' AddData and the indices in meta.xml. Every name, including the last, is followed by a
       ''' tab.
       ''' </summary>
       Private Sub AddColumnNames()

           _SB.Clear()
           _SB.Append("occurrenceID" & vbTab)
           _SB.Append("language" & vbTab)
           _SB.Append("basisOfRecord" & vbTab)
           _SB.Append("individualCount" & vbTab)           '   Die Anzahl (siehe Documents/GBIF_Dwc_V1.0_DE_final.pdf S. 33)
           _SB.Append("organismQuantityType" & vbTab)      '   Einheit (Kartierstufe) organism quantity type siehe Documents/GBIF_Dwc_V1.0_DE_final.pdf S. 32
           _SB.Append("lifeStage" & vbTab)
           _SB.Append("reproductiveCondition" & vbTab)
           _SB.Append("behavior" & vbTab)
           _SB.Append("eventDate" & vbTab)
           _SB.Append("day" & vbTab)                       '   Beobachtungstag
           _SB.Append("year" & vbTab)
           _SB.Append("month" & vbTab)
           _SB.Append("locality" & vbTab)                  '   Ort der Beobachtung
           _SB.Append("decimalLatitude" & vbTab)
           _SB.Append("decimalLongitude" & vbTab)
           _SB.Append("geodeticDatum" & vbTab)
           _SB.Append("scientificName" & vbTab)            '   Wissenschaftlicher Name
           _SB.Append("scientificNameAuthorship" & vbTab)  '   Autor des wissenschaftlichen Namens
           _SB.Append("vernacularName" & vbTab)            '   Deutscher Name
           _SB.Append("coordinateUncertaintyInMeters" & vbTab)
           _SB.Append("identificationVerificationStatus" & vbTab)
           _SB.Append("minimumElevationInMeters" & vbTab)
           _SB.Append("occurrenceRemarks" & vbTab)         '   Bemerkung
           _SB.Append("kingdom" & vbTab)
           _SB.Append("family" & vbTab)
           _SB.Append("taxonRank" & vbTab)
           _SB.Append("countryCode" & vbTab)
           _SB.Append("country" & vbTab)
           _SB.Append("continent" & vbTab)
           _SB.Append("recordedBy" & vbTab)                '   Beobachter
           _SB.Append("license" & vbTab)                   '    CC-BY-NC-SA-4.0
           _SB.Append("occurrenceStatus" & vbTab)          '   Statusinformation über das Auftreten, Häufigkeitsangaben

           ' WriteFiles calls this after the row loop, when all data lines are already in the
           ' list, so the header is put in front of them.
           _Lines.Insert(0, _SB.ToString)

       End Sub

       ''' <summary>
       ''' Formats one accepted row as a 32-column tab-separated record and adds it to _Lines,
       ''' widening the bounding box with the export coordinate. Any exception returns False, and
       ''' DoExport then stops the whole export. Free-text columns are cleaned of tabs and line
       ''' breaks because the descriptor declares unquoted fields.
       ''' </summary>
       Private Function AddData(ByVal oRow As DataRow, ByVal oDetails As clsBeobachtungenDetails) As Boolean

           Dim oCoordinate As NetTopologySuite.Geometries.Coordinate

           Dim sOrt As String = ""
           Dim sCode_Land As String = ""
           Dim sBemerkung As String = ""

           Dim iID_ART As Integer
           Dim iIDVerwendung As Integer
           Dim oSB_Bemerkung As New StringBuilder
           Dim dX As Double
           Dim dY As Double
           Dim oRowFamily() As DataRow
           Dim bInGermany As Boolean = True
           Dim iDistanceGermany As Double = 0

           Try

               ' Latitude, longitude and the bounds use the coordinate returned here, which
               ' depends on IsUseHerausgabe. The country test further down uses the raw xWGS84 and
               ' yWGS84 columns instead.
               oCoordinate = _App.NetObjects.Functions.GetExportCoordinate(_App, oRow, Me.Properties.IsUseHerausgabe)

               iID_ART = NZ(oRow.Item("ID_Art"), 0)
               iIDVerwendung = NZ(oRow.Item("ID_Verwendung"), 0)

               ' This is the same fallback as in CheckData: row value, then the species default
               ' for the Bundesland, then 1.
               If iIDVerwendung = 0 Then
                   iIDVerwendung = Application.NetObjects.ArtData.ArtDataVerwendung(iID_ART).Get_ID_Verwendung(Application.System.Bundesland)
               End If
               If iIDVerwendung = 0 Then
                   iIDVerwendung = 1
               End If

               _SB.Clear()
               _SB.Append(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString) & vbTab)                              '   occurrenceID
               _SB.Append("de" & vbTab)                                                                                   '   language
               _SB.Append("HumanObservation" & vbTab)                                                                        '   basisOfRecord
               ' The individualCount column holds the raw Anzahl_Min text, or nothing when the
               ' value is null.
               _SB.Append(NZ(oRow.Item("Anzahl_Min"), "") & vbTab)                                                        '   individualCount
               ' The organismQuantityType comes from the in-memory lookup for ID_GenauigkeitAnzahl
               ' and is requested in English.
               _SB.Append(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, NZ(oRow.Item("ID_GenauigkeitAnzahl"), 0), BaseClasses.clsEnums.eSprache.English) & vbTab)    '   organismQuantityType
               _SB.Append(NZ(oRow.Item("Einheit"), "") & vbTab)                                                           '   lifeStage
               _SB.Append(NZ(oRow.Item("Reproduktion"), "") & vbTab)                                                      '   reproductiveCondition
               _SB.Append(NZ(oRow.Item("Verhalten"), "") & vbTab)                                                         '   behavior
               If IsDate(NZ(oRow.Item("Datum"), "")) = True Then
                   ' Letters in the pattern that are not format specifiers, such as "T", are
                   ' copied literally, giving an ISO-style date and time to the minute.
                   _SB.Append(CDate(NZ(oRow.Item("Datum"), "")).ToString("yyyy-MM-ddTHH:mm") & vbTab)    '	eventDate
               Else
                   _SB.Append(vbTab)                                                                                       '   eventDate
               End If
               If IsDate(NZ(oRow.Item("Datum"), "")) = True Then
                   ' "dd" pads the day to two digits, so day 3 becomes "03".
                   _SB.Append(CDate(NZ(oRow.Item("Datum"), "")).ToString("dd") & vbTab)                                             '   day
               Else
                   _SB.Append(vbTab)                                                                                       '   day
               End If
               ' Year and month come from their own Jahr and Monat columns, not from Datum, and
               ' are written only when they are numeric.
               If IsNumber(NZ(oRow.Item("Jahr"), "")) = True Then
                   _SB.Append(NZ(oRow.Item("Jahr"), "") & vbTab)       '   year
               Else
                   _SB.Append(vbTab)                                                                                       '   year
               End If
               If IsNumber(NZ(oRow.Item("Monat"), "")) = True Then
                   _SB.Append(NZ(oRow.Item("Monat"), "") & vbTab)      '   month
               Else
                   _SB.Append(vbTab)                                                                                       '   month
               End If
               ' When Verwendung handling is active and the resolved code is 2, the locality text
               ' is replaced by a fixed placeholder.
               If Me.Properties.IsUseVerwendung And iIDVerwendung = 2 Then
                   _SB.Append("Ortsbezeichnung entfernt" & vbTab)                      '   locality
               Else
                   sOrt = NZ(oRow.Item("Ortsbezeichnung"), "")
                   ' Tabs would split the locality into extra columns, so they become "->". CR LF
                   ' pairs and single CR or LF characters are removed to keep the record on one line.
                   sOrt = sOrt.Replace(vbTab, "->")
                   sOrt = sOrt.Replace(vbNewLine, "")
                   sOrt = sOrt.Replace(vbCr, "")
                   sOrt = sOrt.Replace(vbLf, "")
                   _SB.Append(sOrt & vbTab)                                            '   locality
               End If
               ' Values are rounded to four decimals, and the Replace turns a culture-dependent
               ' comma into a dot, as in the EML bounds.
               _SB.Append(Math.Round(oCoordinate.Y, 4).ToString.Replace(",", ".") & vbTab)  '   decimalLatitude
               _SB.Append(Math.Round(oCoordinate.X, 4).ToString.Replace(",", ".") & vbTab)  '   decimalLongitude
               ' EPSG:4326 names the WGS84 latitude and longitude system of the exported
               ' coordinate.
               _SB.Append("EPSG:4326" & vbTab)                                             '   geodeticDatum
               _SB.Append(NZ(oRow.Item("Art_Wissenschaftlich"), "") & vbTab)                                   '   scientificName
               _SB.Append(NZ(oRow.Item("Autor"), "") & vbTab)                                                  '   scientificNameAuthorship
               _SB.Append(NZ(oRow.Item("Art_Deutsch"), "") & vbTab)                                            '   vernacularName
               '   coordinateUncertaintyInMeters
               Select Case CInt(NZ(oRow.Item("ID_Toleranz"), 0))
                   Case 1
                       _SB.Append("100" & vbTab)
                   Case 2
                       _SB.Append("500" & vbTab)
                   Case 3
                       _SB.Append("1000" & vbTab)
                   Case 4
                       _SB.Append("688" & vbTab)
                   Case 5
                       _SB.Append("1375" & vbTab)
                   Case 6
                       _SB.Append("2750" & vbTab)
                   Case 7
                       _SB.Append("2750" & vbTab)
                   Case 8
                       _SB.Append("5500" & vbTab)
                   Case Else
                       _SB.Append(vbTab)
               End Select
               _SB.Append(NZ(oRow.Item("Qualitaet"), "") & vbTab)                                              '   identificationVerificationStatus
               ' A height of 0 is treated as unknown and leaves the column empty. The value is
               ' written as stored and not converted.
               If CInt(NZ(oRow.Item("Hoehe"), 0)) <> 0 Then
                   _SB.Append(NZ(oRow.Item("Hoehe"), 0) & vbTab)                                               '   minimumElevationInMeters
               Else
                   _SB.Append(vbTab)                                                                           '   minimumElevationInMeters
               End If
               ' The remarks are built from two optional parts joined by ", ", giving
               ' "Nachweistyp: X, Bemerkung: Y" when both are present and either part alone
               ' otherwise.
               oSB_Bemerkung.Clear()
               oSB_Bemerkung.Clear()
               If NZ(oRow.Item("Nachweistyp"), "").ToString.Trim <> "" Then
                   If oSB_Bemerkung.Length > 0 Then
                       oSB_Bemerkung.Append(", ")
                   End If
                   oSB_Bemerkung.Append("Nachweistyp: " & NZ(oRow.Item("Nachweistyp"), "").ToString.Trim)          '   occurrenceRemarks
               End If
               If NZ(oRow.Item("Bemerkung"), "").ToString.Trim <> "" Then
                   If oSB_Bemerkung.Length > 0 Then
                       oSB_Bemerkung.Append(", ")
                   End If
                   sBemerkung = NZ(oRow.Item("Bemerkung"), "").ToString.Trim
                   sBemerkung = sBemerkung.Replace(vbTab, "; ")
                   ' vbNewLine is replaced before its single characters, so "a", CR LF, "b"
                   ' becomes "a; b" rather than "a; ; b".
                   sBemerkung = sBemerkung.Replace(vbNewLine, "; ")
                   sBemerkung = sBemerkung.Replace(vbCr, "; ")
                   sBemerkung = sBemerkung.Replace(vbLf, "; ")
                   oSB_Bemerkung.Append("Bemerkung: " & sBemerkung)          '   occurrenceRemarks
               End If
               _SB.Append(oSB_Bemerkung.ToString & vbTab)                   '   occurrenceRemarks
               ' The kingdom follows ID_Kategorie: 1 to 5 give Animalia, 6 gives Plantae, 7 gives
               ' Fungi, and anything else leaves the column empty.
               Select Case NZ(oRow.Item("ID_Kategorie"), 0)                 '   kingdom
                   Case 1, 2, 3, 4, 5
                       _SB.Append("Animalia" & vbTab)
                   Case 6
                       _SB.Append("Plantae" & vbTab)
                   Case 7
                       _SB.Append("Fungi" & vbTab)
                   Case Else
                       _SB.Append(vbTab)
               End Select
               If _DataTable_Family IsNot Nothing Then
                   ' Select scans the family table once per row. A missing match or a NULL parent
                   ' name leaves the column empty, and the tab after the block keeps the column in
                   ' place either way.
                   oRowFamily = _DataTable_Family.Select("ID_Art=" & NZ(oRow.Item("ID_Art"), 0))
                   If oRowFamily.Count > 0 Then
                       _SB.Append(NZ(oRowFamily(0).Item("Parent_Art_wissenschaftlich"), ""))                       '   family
                   End If
               End If
               _SB.Append(vbTab)
               ' The species type ids are mapped to rank names. Any other id leaves the column
               ' empty.
               Select Case NZ(oRow.Item("ID_ArtenTyp"), 0)                  '   taxonRank
                   Case 150
                       _SB.Append("subspecies" & vbTab)
                   Case 160
                       _SB.Append("varietas" & vbTab)
                   Case 165
                       _SB.Append("forma" & vbTab)
                   Case 140
                       _SB.Append("species" & vbTab)
                   Case 120
                       _SB.Append("genus" & vbTab)
                   Case Else
                       _SB.Append(vbTab)
               End Select

               ' The raw coordinates are parsed again here, because the country test works on them
               ' rather than on the export coordinate.
               dX = 0
               dY = 0
               If IsNumber(NZ(oRow.Item("yWGS84"), 0)) = True Then
                   dY = CDbl_DE(NZ(oRow.Item("yWGS84"), 0))
               End If
               If IsNumber(NZ(oRow.Item("xWGS84"), 0)) = True Then
                   dX = CDbl_DE(NZ(oRow.Item("xWGS84"), 0))
               End If

               ' The three country columns are filled by one of three paths. A point on or inside
               ' the German outline gets DE, Germany and Europe. Any other point with coordinates
               ' goes through the Bundesland lookup and the code and name helpers. A row without
               ' coordinates gets three empty columns.
               bInGermany = False
               If dX <> 0.0 OrElse dY <> 0.0 Then
                   If _GeometryGermany IsNot Nothing Then
                       ' The 9999 start value stays in place when the geometry is neither a
                       ' Polygon nor a MultiPolygon, so such a point never counts as inside.
                       iDistanceGermany = 9999
                       If TypeOf _GeometryGermany Is NetTopologySuite.Geometries.Polygon Then
                           ' The distance is kept unrounded, so only a point on or inside the
                           ' geometry gives 0 and counts as inside.
                           iDistanceGermany = CType(_GeometryGermany, NetTopologySuite.Geometries.Polygon).Distance(_App.NetObjects.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(dX, dY)))
                       End If
                       If TypeOf _GeometryGermany Is NetTopologySuite.Geometries.MultiPolygon Then
                           iDistanceGermany = CType(_GeometryGermany, NetTopologySuite.Geometries.MultiPolygon).Distance(_App.NetObjects.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(dX, dY)))
                       End If
                       If iDistanceGermany = 0 Then
                           bInGermany = True
                           _SB.Append("DE" & vbTab)                                                                '   countryCode
                           _SB.Append("Germany" & vbTab)                                                           '   country
                           _SB.Append("Europe" & vbTab)                                                            '   continent
                       End If
                   End If
               End If
               If bInGermany = False Then
                   If dX <> 0.0 OrElse dY <> 0.0 Then
                       ' The region name returned by the lookup drives all three helpers, so the
                       ' code, country and continent describe the same place.
                       sOrt = _App.GetGeographicItem(dX, dY, BaseClasses.clsEnums.eGeographicItemGroup.Bundesland)
                       sCode_Land = _App.NetObjects.Functions.GetLaenderCode(sOrt)
                       _SB.Append(sCode_Land & vbTab)                                                                    '   countryCode
                       sCode_Land = _App.NetObjects.Functions.GetLaenderEnglishName(sOrt)
                       _SB.Append(sCode_Land & vbTab)                                                                    '   country
                       sCode_Land = _App.NetObjects.Functions.GetContinentEnglishName(sOrt)
                       _SB.Append(sCode_Land & vbTab)                                                                    '   continent
                   Else
                       _SB.Append(vbTab)
                       _SB.Append(vbTab)
                       _SB.Append(vbTab)
                   End If
               End If

               ' recordedBy carries only the observer GUID, and only when IsExportBeobachterIDs is
               ' set. Otherwise the column is empty.
               If Me.Properties.IsExportBeobachterIDs = True Then
                   sOrt = FormatGUID_Std(NZ(oRow.Item("GUID_Beobachter"), "").ToString)
                   _SB.Append(sOrt & vbTab)                                                                              '   recordedBy
               Else
                   _SB.Append(vbTab)
               End If
               ' The licence is written in underscore form, which differs from the hyphenated
               ' identifier in the EML file.
               Select Case Me.Properties.MetaData_License
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_0
                       _SB.Append("CC_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY
                       _SB.Append("CC_BY_4_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC
                       _SB.Append("CC_BY_NC_4_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
                       _SB.Append("CC_BY_NC_ND_4_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
                       _SB.Append("CC_BY_NC_SA_4_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_ND
                       _SB.Append("CC_BY_ND_4_0" & vbTab)
                   Case BaseClasses.clsEnums.eCreativeCommonsLicense.CC_BY_SA
                       _SB.Append("CC_BY_SA_4_0" & vbTab)
               End Select

               ' This is the last column, so no tab follows it. Every written record is marked as
               ' present.
               _SB.Append("present")       '   Presence in GBIF, vgl. https://doi.org/10.15468/xped8z, Kapitel presence

               ' Each bound starts from 0.0, is seeded by the first coordinate and is then only
               ' widened. For example, X values 8.2, 7.9 and 9.1 leave MinX at 7.9 and MaxX at
               ' 9.1.
               If _MinX = 0.0 Then
                   _MinX = oCoordinate.X
               Else
                   If oCoordinate.X < _MinX Then
                       _MinX = oCoordinate.X
                   End If
               End If

               If _MinY = 0.0 Then
                   _MinY = oCoordinate.Y
               Else
                   If oCoordinate.Y < _MinY Then
                       _MinY = oCoordinate.Y
                   End If
               End If

               If _MaxX = 0.0 Then
                   _MaxX = oCoordinate.X
               Else
                   If oCoordinate.X > _MaxX Then
                       _MaxX = oCoordinate.X
                   End If
               End If

               If _MaxY = 0.0 Then
                   _MaxY = oCoordinate.Y
               Else
                   If oCoordinate.Y > _MaxY Then
                       _MaxY = oCoordinate.Y
                   End If
               End If

               ' The record is added only once it is complete, so a row that throws earlier leaves
               ' no partial line behind.
               _Lines.Add(_SB.ToString)

               Return True

           Catch ex As Exception
               Return False
           End Try

       End Function

       ''' <summary>
       ''' Asks for confirmation. On Yes it sets CancelQuestioned and closes the dialog, and
       ''' DoExport sees the state after the current row. On No nothing changes and the export
       ''' continues.
       ''' </summary>
       Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

           If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
               _WorkState = clsEnums.eExportState.CancelQuestioned
               _Progress.CloseProgress()
               _Progress?.Dispose()
               ' DoEvents lets the closed dialog disappear before control returns to the row loop
               ' that raised the event.
               System.Windows.Forms.Application.DoEvents()
           End If


       End Sub

End Class
