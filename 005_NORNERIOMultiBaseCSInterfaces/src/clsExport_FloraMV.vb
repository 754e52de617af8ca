' Writes a selection of observation records from tblDaten to an ISO-8859-1 XML file with a
' bioDataExchange root. StartExport checks the state and sorts the selected GUIDs through
' FillGUIDList into observers, groups and standalone records, then opens the writer and the
' progress window. DoExport then writes persons, grouped samples and standalone samples in that
' order and closes the file through StopExport. Person IDs assigned while writing persons are
' looked up when samples are written, so the phase order matters. A confirmed cancel only sets
' WorkState; each export loop polls it, deletes the partial file and raises WorkCanceled, while a
' normal finish raises WorkDone.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses


Friend Class clsExport_FloraMV

#Disable Warning IDE1006 ' Naming Styles
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    ''' <summary>
    ''' SQL fragment appended in parentheses to every query here, so the only records selected have
    ''' a positive tolerance ID, a positive MTB and non-zero WGS84 x and y, none of them NULL.
    ''' </summary>
    Private Const cDataFilter As String = "Not ID_Toleranz Is NULL " &
                                          "And Not MTB Is NULL " &
                                          "And Not xWGS84 Is NULL " &
                                          "And Not yWGS84 Is NULL " &
                                          "And ID_Toleranz > 0 " &
                                          "And MTB > 0 " &
                                          "And xWGS84 <> 0 " &
                                          "And yWGS84 <> 0"

    ''' <summary>
    ''' Maps each observer GUID to the XML person ID (p1, p2, ...) written by Export_Beobachter.
    ''' InsertGroupStart reads it for recorders and determiners, so it is recreated in StartExport
    ''' and must be filled before any sample is written.
    ''' </summary>
    Private _Mapping_Beobachter As Hashtable = Nothing
    ''' <summary>
    ''' StartExport opens this writer and it stays open across DoExport; StopExport or DoExport's
    ''' Finally block closes it.
    ''' </summary>
    Private _XMLobj As System.Xml.XmlTextWriter = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' Selected record GUIDs; Export_Groups also uses them to decide which members of a group get
    ''' written.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing
    Private _GUID_Export As String = ""
    ''' <summary>
    ''' Filled by FillGUIDList without duplicates: standalone record GUIDs, group GUIDs, and
    ''' observer plus determiner GUIDs.
    ''' </summary>
    Private _GUID_Beobachtungen As New List(Of String)
    Private _GUID_Groups As New List(Of String)
    Private _GUID_Beobachter As New List(Of String)
    ''' <summary>
    ''' NoWork between exports, InProgress during DoExport, CancelQuestioned after the user confirms
    ''' a cancel; StartExport refuses to start unless the state is NoWork.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Sum of the three GUID list counts, used as the initial progress maximum; _NumWorkDone counts
    ''' persons, samples and group items as they are written.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
    Public Event WorkDone()
    Public Event WorkCanceled()
#Enable Warning IDE1006 ' Naming Styles

#Region " Eigenschaften "
    ''' <summary>
    ''' Trimmed on assignment; passed with the written standalone GUIDs to AddGUIDsDatenToExport at
    ''' the end of Export_Beobachtungen.
    ''' </summary>
    Public Property GUID_Export As String
        Get
            Return _GUID_Export
        End Get
        Set
            _GUID_Export = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the cancel button; it is only
    ''' created when ShowProgress is True.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True

    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set
            _ShowProgress = Value
        End Set
    End Property

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Path of the XML file; set it before StartExport. StopExport deletes this file when an export
    ''' is canceled.
    ''' </summary>
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set
            _FileName = Value.Trim
        End Set
    End Property

    Public Property Observations As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set
            _Observations = Value
        End Set
    End Property

    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set
            _WorkState = Value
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
#End Region

#Region " Konstruktor "
    ''' <summary>
    ''' Starts with an empty GUID collection; the caller fills or replaces Observations before
    ''' calling StartExport.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application

        _Observations = New clsGUIDCollection(_App)
    End Sub
#End Region

#Region " Schreiben "
    ''' <summary>
    ''' Prepares an export but writes no records. Returns False if an export is already running or
    ''' nothing is selected. Otherwise it sorts the selection, opens the file with bioDataExchange
    ''' and metaData still open, and shows the progress window. DoExport must follow a True result,
    ''' and any exception, including one rethrown by FillGUIDList, yields False.
    ''' </summary>
    Public Function StartExport() As Boolean
        Try

            '1. Prüfen, ob ein Export gerade läuft
            If (_WorkState <> clsEnums.eExportState.NoWork) Then
                Return False
            End If

            '2. Prüfen, ob Daten vorliegen
            If (_Observations.Count = 0) Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                Return False
            End If


            FillGUIDList()

            'XML-Datei anlegen
            _XMLobj = New Xml.XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

            'XML-Datei initialisieren
            With _XMLobj
                .Formatting = Xml.Formatting.Indented
                .Indentation = 4

                .WriteStartDocument()

                .WriteStartElement("bioDataExchange")
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteAttributeString("xsi:schemaLocation", "https://static.schemas.example/FloraMV/XML/v1.1/schema.xsd")

                ' metaData stays open: Export_Beobachter writes persons inside it, and DoExport
                ' closes it before opening samples.
                .WriteStartElement("metaData")
            End With

            WriteElement("sourceSystem", "MultiBaseCS")
            ' Produces day.month.year, a literal T, then hours:minutes, taking the current time
            ' twice.
            WriteElement("creationDate", Now.ToString("dd.MM.yyyy") & "T" & Now.ToString("HH:mm"))


            ' Recreated for every export so that person IDs start again at p1.
            _Mapping_Beobachter = New Hashtable

            ' Initial progress maximum only; each export phase later resets the bar to its own
            ' count.
            _NumToWork = (_GUID_Beobachter.Count + _GUID_Groups.Count + _GUID_Beobachtungen.Count)
            _NumWorkDone = 0

            'ProgressBar initialisieren und zeigen
            If (_ShowProgress) Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Flora-MV Daten werden exportiert... Bitte warten..."

                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With

                ' Lets the window paint before the query-heavy phases start.
                System.Windows.Forms.Application.DoEvents()
            End If

            Return True

        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes the root element and the file. With DeleteFile the partial file is removed, and the
    ''' VisualBasic FileSystem helper is tried as well if the first delete left the file in place.
    ''' Returns False if no writer exists or if any step throws.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        Try
            If (_XMLobj Is Nothing) Then
                Return False
            End If

            ' Closes bioDataExchange; DoExport has already closed samples before calling this.
            _XMLobj.WriteEndElement()
            _XMLobj.Close()

            If (DeleteFile = True) Then
                If (System.IO.File.Exists(_FileName) = True) Then
                    System.IO.File.Delete(_FileName)

                    If (System.IO.File.Exists(_FileName) = True) Then Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
                End If
            End If

            _Progress.CloseProgress()
            _Progress = Nothing

            System.Windows.Forms.Application.DoEvents()

            Return True

        Catch Ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the selection into grouped records (one entry per group), standalone records, and
    ''' every observer and determiner GUID. Group IDs are only found through selected records.
    ''' Any exception is passed on to StartExport.
    ''' </summary>
    Private Sub FillGUIDList()
        ' Selected GUIDs go to the database in batches as an IN list, and each batch runs four
        ' queries. GUIDCount > 100 sends a batch after 101 entries, so 250 selections give batches
        ' of 101, 101 and 48, the last forced by i reaching Count - 1.
        Try
            Dim sbGUIDs As New System.Text.StringBuilder
            Dim GUIDCount As Integer
            Dim oDataSet As DataSet

            _GUID_Groups.Clear()
            _GUID_Beobachter.Clear()
            _GUID_Beobachtungen.Clear()

            For i As Integer = 0 To _Observations.Count - 1
                If (sbGUIDs.ToString().Trim() = "") Then
                    ' The first entry of a batch gets no leading comma, which keeps the IN list
                    ' valid.
                    sbGUIDs.Append(FormatGUID(_Observations(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    sbGUIDs.Append(String.Concat(",", FormatGUID(_Observations(i), _App.Database.OLEDBConnection, ",", True)))
                End If

                GUIDCount += 1

                If (GUIDCount > 100 Or i = (_Observations.Count - 1)) Then
                    'GroupIDs ermitteln
                    oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 "SELECT DISTINCT GUID_Group " &
                                                                 "FROM tblDaten " &
                                                                 "WHERE GUID_Daten IN (" & sbGUIDs.ToString & ") " &
                                                                 "AND ID_Kategorie IN (6,7) " &
                                                                 "AND NOT ID_Art IN (10000006,10000007) " &
                                                                 "AND NOT GUID_Group IS NULL " &
                                                                 "AND (" & cDataFilter & ")",
                                                                 _App.Database.CommandTimeOut,
                                                                 False,
                                                                 _App.Database.OLEDBTransaction,
                                                                 True,
                                                                 0)

                    ' Collects the group GUIDs of selected grouped records with ID_Kategorie 6 or
                    ' 7 that pass cDataFilter. The Contains check keeps each group once even when
                    ' several batches hit it. Only the group ID is kept, and Export_Groups later
                    ' reloads every member.
                    If (oDataSet.Tables(0).Rows.Count > 0) Then
                        For Each oRow As DataRow In oDataSet.Tables(0).Rows
                            If (_GUID_Groups.Contains(NZ(oRow("GUID_Group"), "").ToString()) = False) Then _GUID_Groups.Add(NZ(oRow("GUID_Group"), "").ToString())
                        Next
                    End If

                    'GUID_Beobachtungen ermitteln (alleinstehende Beobachtungen)
                    oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 "SELECT GUID_Daten " &
                                                                 "FROM tblDaten " &
                                                                 "WHERE GUID_Daten IN (" & sbGUIDs.ToString & ") " &
                                                                 "AND ID_Kategorie IN (6,7) " &
                                                                 "AND NOT ID_Art IN (10000006,10000007) " &
                                                                 "AND GUID_Group IS NULL " &
                                                                 "AND (" & cDataFilter & ")",
                                                                 _App.Database.CommandTimeOut,
                                                                 False,
                                                                 _App.Database.OLEDBTransaction,
                                                                 True,
                                                                 0)

                    ' Records without a group GUID become standalone samples in
                    ' Export_Beobachtungen.
                    If (oDataSet.Tables(0).Rows.Count > 0) Then
                        For Each oRow As DataRow In oDataSet.Tables(0).Rows
                            If (_GUID_Beobachtungen.Contains(NZ(oRow("GUID_Daten"), "").ToString()) = False) Then _GUID_Beobachtungen.Add(NZ(oRow("GUID_Daten"), "").ToString())
                        Next
                    End If


                    'GUID_Beobachter ermitteln
                    oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 "SELECT DISTINCT GUID_Beobachter " &
                                                                 "FROM tblDaten " &
                                                                 "WHERE GUID_Daten IN (" & sbGUIDs.ToString & ") " &
                                                                 "AND ID_Kategorie IN (6,7) " &
                                                                 "AND NOT ID_Art IN (10000006,10000007) " &
                                                                 "AND (" & cDataFilter & ")",
                                                                 _App.Database.CommandTimeOut,
                                                                 False,
                                                                 _App.Database.OLEDBTransaction,
                                                                 True,
                                                                 0)

                    ' Observers of both grouped and standalone selected records, deduplicated
                    ' across batches.
                    If (oDataSet.Tables(0).Rows.Count > 0) Then
                        For Each oRow As DataRow In oDataSet.Tables(0).Rows
                            If (_GUID_Beobachter.Contains(NZ(oRow("GUID_Beobachter"), "").ToString()) = False) Then _GUID_Beobachter.Add(NZ(oRow("GUID_Beobachter"), "").ToString())
                        Next
                    End If

                    'GUID_Bestimmer ermitteln
                    oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 "SELECT DISTINCT GUID_Bestimmer " &
                                                                 "FROM tblDaten " &
                                                                 "WHERE GUID_Daten IN (" & sbGUIDs.ToString & ") " &
                                                                 "AND ID_Kategorie IN (6,7) " &
                                                                 "AND NOT ID_Art IN (10000006,10000007) " &
                                                                 "AND (" & cDataFilter & ")",
                                                                 _App.Database.CommandTimeOut,
                                                                 False,
                                                                 _App.Database.OLEDBTransaction,
                                                                 True,
                                                                 0)

                    ' Determiners join the same list, so each one gets a person entry and an ID.
                    ' Blank values and GUIDs already listed as observers are skipped.
                    If (oDataSet.Tables(0).Rows.Count > 0) Then
                        For Each oRow As DataRow In oDataSet.Tables(0).Rows
                            If (NZ(oRow("GUID_Bestimmer"), "").ToString().Trim() <> "" AndAlso _GUID_Beobachter.Contains(NZ(oRow("GUID_Bestimmer"), "").ToString()) = False) Then _GUID_Beobachter.Add(NZ(oRow("GUID_Bestimmer"), "").ToString())
                        Next
                    End If


                    ' Reset for the next batch.
                    sbGUIDs.Clear()
                    GUIDCount = 0
                End If
            Next

        Catch ex As Exception
            ' Rethrown so that StartExport's Catch turns the failure into False.
            Throw
        End Try
    End Sub
#End Region

#Region " Funktionen "
    ''' <summary>
    ''' Writes one person element per observer or determiner GUID inside metaData, with IDs p1, p2,
    ''' ... in list order, and records each ID in _Mapping_Beobachter. Returns True at once when the
    ''' list is empty, and then no persons element is written. Returns False on cancel, after
    ''' deleting the file, or on any exception.
    ''' </summary>
    Private Function Export_Beobachter() As Boolean
        Dim oBeobachter As clsBeobachter
        Dim MaxLines As Integer = 0
        Dim BeobachterId As Integer = 0

        Try

            If (_GUID_Beobachter.Count = 0) Then Return True


            If (_Progress IsNot Nothing) Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = _GUID_Beobachter.Count
                    .Value = 0
                    .InfoText = "Beobachter werden exportiert... Bitte warten..."
                End With
            End If

            _XMLobj.WriteStartElement("persons")

            For i As Integer = 0 To _GUID_Beobachter.Count - 1
                ' Polled on every iteration; _Progress_CancelClicked sets the flag while the
                ' DoEvents calls below run. Setting NoWork here keeps DoExport's Finally from
                ' closing the writer a second time.
                If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                    StopExport(DeleteFile:=True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If


                oBeobachter = New clsBeobachter(_App, _GUID_Beobachter(i))
                BeobachterId += 1
                ' Hashtable.Add throws on a key that is already present, which would end this
                ' phase with False; the keys come from the deduplicated list.
                _Mapping_Beobachter.Add(oBeobachter.GUID_Beobachter, "p" & BeobachterId)

                _XMLobj.WriteStartElement("person")
                WriteElement("id", "p" & BeobachterId)
                ' The split form needs both names; otherwise the combined Beobachter value is
                ' written as lastName.
                If (oBeobachter.Nachname.Trim <> "" And oBeobachter.Vorname.Trim <> "") Then
                    WriteElement("lastName", oBeobachter.Nachname)
                    WriteElement("firstName", oBeobachter.Vorname)
                Else
                    WriteElement("lastName", oBeobachter.Beobachter)
                End If
                _XMLobj.WriteEndElement()

                _NumWorkDone += 1
                If (_Progress IsNot Nothing) Then
                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                End If


                MaxLines += 1

                ' Flushes the writer after every 501 persons.
                If (MaxLines > 500) Then
                    _XMLobj.Flush()
                    MaxLines = 0
                End If
            Next

            ' Closes persons; DoExport then closes metaData.
            _XMLobj.WriteEndElement()
            _XMLobj.Flush()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads a record and opens a sample, writing its date, uuid, position, comment, project and
    ''' recorders. It then opens occurrences and writes the first occurrence. On return, sample and
    ''' occurrences are still open, so the caller must call InsertGroupEnd, possibly after
    ''' InsertNextGroupItem calls. Returns False without writing if the checks fail, and any
    ''' exception also yields False.
    ''' </summary>
    Private Function InsertGroupStart(GUID_Daten As String) As Boolean
        Try
            Dim oBeobachtung As New clsBeobachtung(_App, GUID_Daten)

            'Datensatz nur übertragen wenn Toleranz und MTB angegeben ist!
            If ((oBeobachtung.MTB = 0) And oBeobachtung.xWGS84 = 0 And oBeobachtung.yWGS84 = 0) Then Return False
            If (oBeobachtung.ID_Toleranz = 0) Then Return False

            _XMLobj.WriteStartElement("sample")


            'Datumsangaben
            If (oBeobachtung.Datum IsNot Nothing) Then
                _XMLobj.WriteStartElement("date")
                _XMLobj.WriteAttributeString("type", "D")
                _XMLobj.WriteString(oBeobachtung.Datum.Value.ToString("yyyy-MM-dd"))
                _XMLobj.WriteEndElement()
            ElseIf (oBeobachtung.Monat > 0) Then
                _XMLobj.WriteStartElement("date")
                _XMLobj.WriteAttributeString("type", "O")
                ' No zero padding: Monat 5 gives 5- followed by the year.
                _XMLobj.WriteString(oBeobachtung.Monat & "-" & oBeobachtung.Jahr)
                _XMLobj.WriteEndElement()
            ElseIf (oBeobachtung.Jahr > 0) Then
                _XMLobj.WriteStartElement("date")
                _XMLobj.WriteAttributeString("type", "Y")
                _XMLobj.WriteString(oBeobachtung.Jahr)
                _XMLobj.WriteEndElement()
            End If

            'GUIDs
            WriteElement("uuid", oBeobachtung.GUID_Group)


            'Positionsdaten
            _XMLobj.WriteStartElement("position")
            ' ID_Toleranz picks the reference. 1 to 3 give a WGS84 point with precision 100, 500
            ' or 1000; 4 to 6 give MTB/Raster, 7 gives MTB/MTBQ, 8 gives MTB alone, and 9 gives a
            ' point without precision. Any other value writes no system, only the description. The
            ' comma replace turns a value such as 12,5 from a comma-decimal culture into 12.5.
            Select Case oBeobachtung.ID_Toleranz
                Case 1
                    WriteElement("srefSystem", "EPSG-4326")
                    WriteElement("wkt", "POINT(" & oBeobachtung.xWGS84.ToString.Replace(",", ".") & " " & oBeobachtung.yWGS84.ToString.Replace(",", ".") & ")")
                    WriteElement("precision", "100")

                Case 2
                    WriteElement("srefSystem", "EPSG-4326")
                    WriteElement("wkt", "POINT(" & oBeobachtung.xWGS84.ToString.Replace(",", ".") & " " & oBeobachtung.yWGS84.ToString.Replace(",", ".") & ")")
                    WriteElement("precision", "500")

                Case 3
                    WriteElement("srefSystem", "EPSG-4326")
                    WriteElement("wkt", "POINT(" & oBeobachtung.xWGS84.ToString.Replace(",", ".") & " " & oBeobachtung.yWGS84.ToString.Replace(",", ".") & ")")
                    WriteElement("precision", "1000")

                Case 4, 5, 6
                    WriteElement("srefSystem", "DE-mtb")
                    WriteElement("mtb", oBeobachtung.MTB & "/" & oBeobachtung.Raster)

                Case 7
                    WriteElement("srefSystem", "DE-mtb")
                    WriteElement("mtb", oBeobachtung.MTB & "/" & oBeobachtung.MTBQ)

                Case 8
                    WriteElement("srefSystem", "DE-mtb")
                    WriteElement("mtb", oBeobachtung.MTB)

                Case 9
                    WriteElement("srefSystem", "EPSG-4326")
                    WriteElement("wkt", "POINT(" & oBeobachtung.xWGS84.ToString.Replace(",", ".") & " " & oBeobachtung.yWGS84.ToString.Replace(",", ".") & ")")
            End Select

            WriteElement("description", oBeobachtung.Ortsbezeichnung)
            ' Closes position.
            _XMLobj.WriteEndElement()


            If (oBeobachtung.Bemerkung.Trim <> "") Then WriteElement("comment", oBeobachtung.Bemerkung.Trim)

            ' Quelle is trimmed and matched case-insensitively by letter or word, so Online and O
            ' both give O; other values write no project.
            Select Case (oBeobachtung.Quelle.Trim.ToLower)
                Case "o", "online"          'Onlinekartierung
                    WriteElement("project", "O")
                Case "r", "raster"          'Rasterkartierung
                    WriteElement("project", "R")
                Case "l", "literatur"       'Literaturfundmeldungen
                    WriteElement("project", "L")
                Case "h", "herbar"          'Datenbanken (Herbar M-V)
                    WriteElement("project", "H")
                Case "k", "kartei"          'Kartei
                    WriteElement("project", "K")
            End Select

            ' Person IDs are wrapped in spaces. For an unmapped observer the lookup returns
            ' Nothing, the string becomes two spaces, and WriteElement skips the blank value.
            WriteElement("recorders", " " & _Mapping_Beobachter(oBeobachtung.GUID_Beobachter) & " ")

            _XMLobj.WriteStartElement("occurrences")
            ' Only the first occurrence opens here; occurrences and sample stay open for
            ' InsertNextGroupItem and InsertGroupEnd.
            _XMLobj.WriteStartElement("occurrence")

            WriteGermanSLTaxon(oBeobachtung)

            'Beobachtung selbst
            WriteElement("uuid", oBeobachtung.GUID_Daten)

            ' The determiner is written by its person ID from the map built in Export_Beobachter.
            If (oBeobachtung.GUID_Bestimmer.Trim <> "") Then WriteElement("determiners", _Mapping_Beobachter(oBeobachtung.GUID_Bestimmer))

            ' Closes only this occurrence.
            _XMLobj.WriteEndElement()

            _NumWorkDone += 1

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chooses the taxon output. A GermanSL ID on the species gives taxonRefList, taxonRef and
    ''' taxonName. Without one, a placeholder species whose Detail_DummyArt holds the prefix
    ''' GermanSL-ID: and a number gives a reference, so GermanSL-ID: 123 yields taxonRef 123, while
    ''' other text gives only taxonName. Otherwise the scientific name with author becomes
    ''' taxonName. Exceptions are swallowed.
    ''' </summary>
    Private Sub WriteGermanSLTaxon(oBeobachtung As clsBeobachtung)
        Dim strID_Art_GermanSL As String

        Try
            'Art
            strID_Art_GermanSL = oBeobachtung.Art.ID_Art_SubSystem("GermanSL")
            If (strID_Art_GermanSL.Trim = "") Then
                If (oBeobachtung.IsDummyArt = True) Then
                    If (oBeobachtung.Detail_DummyArt.Contains("GermanSL-ID: ") = True) Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oBeobachtung.Detail_DummyArt.Replace("GermanSL-ID: ", "").Trim) Then
                            WriteElement("taxonRefList", "GermanSL")
                            WriteElement("taxonRef", oBeobachtung.Detail_DummyArt.Replace("GermanSL-ID: ", "").Trim)
                        Else
                            WriteElement("taxonName", oBeobachtung.Detail_DummyArt.Replace("GermanSL-ID: ", "").Trim)
                        End If
                    Else
                        WriteElement("taxonName", oBeobachtung.Detail_DummyArt)
                    End If
                Else
                    WriteElement("taxonName", oBeobachtung.Art.Art_Wissenschaftlich_Autor)
                End If
            Else
                WriteElement("taxonRefList", "GermanSL")
                WriteElement("taxonRef", strID_Art_GermanSL)
                WriteElement("taxonName", oBeobachtung.Art.Art_Wissenschaftlich_Autor)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds one more occurrence to the sample left open by InsertGroupStart, so the member shares
    ''' that sample's date, place and recorders. Exceptions are swallowed.
    ''' </summary>
    Private Sub InsertNextGroupItem(GUID_Daten As String)
        Try
            Dim oBeobachtung As New clsBeobachtung(_App, GUID_Daten)
            _XMLobj.WriteStartElement("occurrence")

            WriteGermanSLTaxon(oBeobachtung)

            'Beobachtung selbst
            WriteElement("uuid", oBeobachtung.GUID_Daten)

            _XMLobj.WriteEndElement()

            _NumWorkDone += 1

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes the two elements that InsertGroupStart leaves open; call it only after
    ''' InsertGroupStart returned True.
    ''' </summary>
    Private Sub InsertGroupEnd()
        _XMLobj.WriteEndElement()   'Occurrences
        _XMLobj.WriteEndElement()   'Sample
    End Sub

    ''' <summary>
    ''' Writes one sample per group GUID. All group members passing cDataFilter are loaded, but only
    ''' those in the selection are written. The first selected member accepted by InsertGroupStart
    ''' opens the sample, and later members are added as occurrences. Progress steps once per group,
    ''' not once per member. Returns False on cancel or exception.
    ''' </summary>
    Private Function Export_Groups() As Boolean
        Dim oDataSet As DataSet
        Dim strGUID_Daten As String
        Dim GroupStartInserted As Boolean = False
        Dim MaxLines As Integer = 0

        Try
            If (_GUID_Groups.Count = 0) Then Return True

            'ProgressBar initialisieren
            If (_Progress IsNot Nothing) Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = _GUID_Groups.Count
                    .Value = 0
                    .InfoText = "Gruppenbeobachtungen werden exportiert... Bitte warten..."
                End With
            End If

            For i As Integer = 0 To _GUID_Groups.Count - 1
                GroupStartInserted = False

                oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                             "SELECT GUID_Daten " &
                                                             "FROM tblDaten " &
                                                             "WHERE GUID_Group=" & FormatGUID(_GUID_Groups(i), _App.Database.OLEDBConnection, ",", True) & " " &
                                                             "AND (" & cDataFilter & ")",
                                                             _App.Database.CommandTimeOut,
                                                             False,
                                                             _App.Database.OLEDBTransaction,
                                                             True,
                                                             0)

                If (oDataSet.Tables(0).Rows.Count > 0) Then
                    For Each oRow As DataRow In oDataSet.Tables(0).Rows
                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(DeleteFile:=True)
                            _WorkState = clsEnums.eExportState.NoWork
                            RaiseEvent WorkCanceled()

                            Return False
                        End If

                        strGUID_Daten = NZ(oRow("GUID_Daten"), "").ToString()

                        ' Members that are not selected are skipped even though they belong to the
                        ' group.
                        If (_Observations.Contains(strGUID_Daten) = True) Then
                            ' If InsertGroupStart rejects a member, the flag stays False and the
                            ' next selected member tries to open the sample.
                            If (GroupStartInserted = False) Then
                                GroupStartInserted = InsertGroupStart(strGUID_Daten)
                            Else
                                InsertNextGroupItem(strGUID_Daten)
                            End If
                        Else
                            _NumToWork = _NumToWork
                        End If

                        System.Windows.Forms.Application.DoEvents()
                    Next

                    ' A group with no accepted member produces no sample.
                    If (GroupStartInserted = True) Then InsertGroupEnd()
                Else
                    _NumToWork = _NumToWork
                End If


                If (_Progress IsNot Nothing) Then
                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                End If


                MaxLines += 1

                ' Flushes the writer after every 501 groups.
                If (MaxLines > 500) Then
                    _XMLobj.Flush()
                    MaxLines = 0
                End If
            Next


            _XMLobj.Flush()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each standalone record as its own sample with one occurrence, then registers the
    ''' processed GUIDs under the export GUID through AddGUIDsDatenToExport. Each listed GUID is
    ''' added to GUIDList whether or not InsertGroupStart wrote its sample.
    ''' </summary>
    Private Function Export_Beobachtungen() As Boolean
        Dim MaxLines As Integer = 0
        Dim blnGroupStartInserted As Boolean
        Dim GUIDList As New List(Of String)

        Try
            If (_GUID_Beobachtungen.Count = 0) Then Return True


            'ProgressBar initialisieren
            If (_Progress IsNot Nothing) Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = _GUID_Beobachtungen.Count
                    .Value = 0
                    .InfoText = "Beobachtungen werden exportiert... Bitte warten..."
                End With
            End If

            For i As Integer = 0 To _GUID_Beobachtungen.Count - 1
                ' Cancel check: the file is deleted and WorkCanceled is raised before returning.
                If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                    StopExport(DeleteFile:=True)
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return True
                End If

                blnGroupStartInserted = InsertGroupStart(_GUID_Beobachtungen(i))

                If (blnGroupStartInserted = True) Then InsertGroupEnd()

                GUIDList.Add(_GUID_Beobachtungen(i))

                If (_Progress IsNot Nothing) Then
                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                End If


                MaxLines += 1

                If (MaxLines > 500) Then
                    _XMLobj.Flush()
                    MaxLines = 0
                End If
            Next

            _XMLobj.Flush()

            ' Only standalone record GUIDs are passed; grouped records written by Export_Groups
            ' are not in this list.
            _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, GUIDList, _GUID_Export)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the three phases in a fixed order, because samples look up person IDs assigned in
    ''' Export_Beobachter. It requires a prior True result from StartExport. On success it closes
    ''' the file, resets WorkState and raises WorkDone.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim MaxLines As Integer = 0
        Dim ReturnVal As Boolean = True

        Try
            _WorkState = clsEnums.eExportState.InProgress


            'Alle Beobachter in XML-Struktur eintragen
            ReturnVal = (ReturnVal And Export_Beobachter())
            If (ReturnVal = False) Then Return False

            ' Closes the metaData element opened in StartExport; persons sit inside it.
            _XMLobj.WriteEndElement()
            _XMLobj.WriteStartElement("samples")


            'Alle Gruppen in XML-Struktur eintragen
            ReturnVal = (ReturnVal And Export_Groups())
            If (ReturnVal = False) Then Return False


            'Alle einzeln stehenden Beobachtungen in XML-Struktur eintragen
            ReturnVal = (ReturnVal And Export_Beobachtungen())
            If (ReturnVal = False) Then Return False


            ' Closes samples; StopExport then closes the root.
            _XMLobj.WriteEndElement()
            'Schließen der XML-Datei
            StopExport(DeleteFile:=False)

            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()

            Return ReturnVal

        Catch ex As Exception
            Return False
        Finally
            ' A state still InProgress means a phase failed or threw without a cancel. The writer
            ' and the progress window are closed here, and the partial file is left on disk.
            ' Cancel paths have already set NoWork, so they skip this block.
            If (_WorkState = clsEnums.eExportState.InProgress) Then
                Try
                    _XMLobj?.Close()
                    _Progress?.CloseProgress()
                    _Progress = Nothing
                Catch ex As Exception
                End Try
                _WorkState = clsEnums.eExportState.NoWork
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a full date or a year is present and ID_Kategorie is 6 or 7; any
    ''' exception yields False.
    ''' </summary>
    Private Function CheckData(oBeobachtung As clsBeobachtung) As Boolean
        Try
            '1. Datum
            If (oBeobachtung.Datum Is Nothing) And (oBeobachtung.Jahr = 0) Then Return False

            '2. Kategorie
            If (oBeobachtung.ID_Kategorie <> 6) And (oBeobachtung.ID_Kategorie <> 7) Then Return False

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Schreibt ein Value in ein sich bereits im Schreibzustand befindliches xml.textwriter
    ''' </summary>
    Private Sub WriteElement(ByVal TagName As String, ByVal Value As String)
        ' A blank tag or value writes nothing, so optional fields can be passed without checks. A
        ' Nothing value also ends in no element, because exceptions are swallowed here.
        Try
            If (TagName.Trim = "") Then Exit Sub
            If (Value.Trim = "") Then Exit Sub

            With _XMLobj
                .WriteStartElement(TagName)
                .WriteString(Value)
                .WriteEndElement()
            End With

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Events "
    ''' <summary>
    ''' Runs during the DoEvents calls inside the export loops. After confirmation it only sets
    ''' CancelQuestioned and closes the window. The running loop sees the flag on its next iteration
    ''' and deletes the file.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If (MessageBox.Show("Möchten Sie den Export wirklich abbrechen?",
                                _App.Version.AppTitle,
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question) = DialogResult.Yes) Then

                _WorkState = clsEnums.eExportState.CancelQuestioned

                _Progress.CloseProgress()
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region
End Class
