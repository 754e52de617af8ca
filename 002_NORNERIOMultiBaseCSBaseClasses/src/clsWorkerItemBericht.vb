' Builds a PDF report in memory for one row of tblWorkerItems. Erzeugen checks its inputs and
' creates a fresh instance per report, and Bauen reads the row, creates _Doc and adds up to four
' sections through Abschnitt. Each section is a bold title followed by a two-column name/value
' table. Kopfdaten turns the row's columns into readable values, Eigenschaften flattens the
' Properties JSON, and Lesbar maps its keys to German labels from the lazily built Beschriftungen
' dictionary. The AddBasisContent handler draws the header and footer on every page and reads the
' timestamp that Bauen stores in _Ausgegeben.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Data
Imports System.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF.Engine

#Disable Warning IDE1006 ' Benennungsstile: Namen dürfen nicht mit einem Unterstrich beginnen
Public Class clsWorkerItemBericht

#Enable Warning IDE1006 ' Benennungsstile: Namen dürfen nicht mit einem Unterstrich beginnen
#Region "Member"
    ''' <summary>
    ''' Widths of the name and value columns, passed together as the column-width list to
    ''' AddDataTable in Abschnitt.
    ''' </summary>
    Const cBreiteName = 240
    Const cBreiteWert = 245

    ''' <summary>
    ''' One font helper shared by the section titles, the tables and the header and footer text.
    ''' </summary>
    ReadOnly _Schrift As New PdfLegacyFont
    ''' <summary>
    ''' Declared WithEvents so that _Doc_AddBasisContent is attached to whatever document Bauen
    ''' assigns here; Abschnitt needs this field to be set before it is called.
    ''' </summary>
    Private WithEvents _Doc As PdfLegacyDocument = Nothing

    Private ReadOnly _App As clsApplication
    ''' <summary>
    ''' Taken once in Bauen, so every page footer shows the same output time.
    ''' </summary>
    Private _Ausgegeben As DateTime
#End Region 'Member

    ''' <summary>
    ''' Private, so instances come only from Erzeugen, each with its own _Doc and _Ausgegeben.
    ''' </summary>
    Private Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub 'New

#Region "Public"
    ''' <summary>
    ''' Returns Nothing when the application or its OLEDB connection is missing or the GUID is
    ''' empty, and never opens the database in those cases. Otherwise it returns whatever Bauen
    ''' produces, which can also be Nothing.
    ''' </summary>
    Public Shared Function Erzeugen(ByVal Application As clsApplication, GUID_WorkerItem As String) As MemoryStream
        If Application Is Nothing OrElse Application.Database.OLEDBConnection Is Nothing Then
            Return Nothing
        ElseIf GUID_Empty(GUID_WorkerItem) = True Then
            Return Nothing
        Else
            Dim oBericht As New clsWorkerItemBericht(Application)
            Return oBericht.Bauen(GUID_WorkerItem)
        End If
    End Function 'Erzeugen
#End Region 'Public

#Region "Private"
    Private Function Bauen(ByVal GUID_WorkerItem As String) As MemoryStream
        ' Datensatz lesen
        Dim dsWorkerItem As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblWorkerItems WHERE GUID_WorkerItem=" & FormatGUID(GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' A failed query, an empty result or an unknown GUID ends here with Nothing, before any
        ' PDF document is created. Only the first row is used.
        If dsWorkerItem Is Nothing OrElse dsWorkerItem.Tables.Count = 0 OrElse dsWorkerItem.Tables(0).Rows.Count = 0 Then
            Return Nothing
        Else
            ' The DataSet is disposed once all sections have been built, so every value the report
            ' needs is copied into strings before this block ends.
            Using dsWorkerItem
                Dim oZeile As DataRow = dsWorkerItem.Tables(0).Rows(0)

                ' Must be set before the page content is drawn, because the footer text in
                ' _Doc_AddBasisContent formats this value.
                _Ausgegeben = Now

                ' PDF-Dokument
                _Doc = New PdfLegacyDocument(60, 70, 40, 42, PdfPageOrientation.Portrait, PdfLegacyDocument.eCompression.Best, PdfLegacyDocument.ePageSize.A4)
                ' Switches off the address box lines and the Pfalz markers, including on page one.
                _Doc.AddAdressBoxLines = False
                _Doc.AddPfalzMarkers = False
                _Doc.AddPfalzMarkersOnlyOnPageOne = False

                ' Kopfdaten
                Abschnitt("Arbeitsauftrag", Kopfdaten(oZeile))

                ' Parameter / Properties (Json)
                Abschnitt("Eigenschaften", Eigenschaften(Feld(oZeile, "Properties")))

                ' Protokoll und Fehlerprotokoll
                Abschnitt("Protokoll", clsWorkerItem.ProtokollZeilen(Feld(oZeile, "Logs")))
                ' Abschnitt skips empty or Nothing lists, so a section and its heading appear only
                ' when ProtokollZeilen yields lines.
                Abschnitt("Fehlerprotokoll", clsWorkerItem.ProtokollZeilen(Feld(oZeile, "LogsErrors")))
            End Using 'dsWorkerItem

            ' The stream is returned to the caller, which becomes responsible for it.
            Return _Doc.ToStreamWithBasisContent()
        End If
    End Function 'Bauen

    ''' <summary>
    ''' Collects header rows in display order: Typ and Status always come first and Kennung always
    ''' comes last. Datei and Benutzer are added only when they are non-empty, and each timestamp
    ''' only when its column exists and holds a date.
    ''' </summary>
    Private Function Kopfdaten(ByVal oZeile As DataRow) As List(Of KeyValuePair(Of String, String))
        Dim aDaten As New List(Of KeyValuePair(Of String, String))

        ' Typ und Status als Text (Enumerationen)
        Dim iTyp As Integer = CInt(Val(NZ(oZeile("ID_WorkerTyp"), 0)))
        ' NZ maps DBNull to 0 before Val and CInt, so a missing type or status becomes enum value
        ' 0 instead of raising an error.
        Dim iStatus As Integer = CInt(Val(NZ(oZeile("ID_Status"), 0)))
        aDaten.Add(Paar("Typ", clsEnums.GetEnumDescription(CType(iTyp, clsEnums.eWorkerItemType))))
        aDaten.Add(Paar("Status", clsEnums.GetEnumDescription(CType(iStatus, clsEnums.eWorkerItemStatus))))

        ' Freitextfelder
        Dim sDatei As String = Feld(oZeile, "FileName")
        If sDatei <> "" Then
            aDaten.Add(Paar("Datei", sDatei))
        End If

        ' GUIDs als Namenstexte
        Dim sBenutzer As String = Benutzer(Feld(oZeile, "GUID_User"))
        If sBenutzer <> "" Then
            aDaten.Add(Paar("Benutzer", sBenutzer))
        End If

        ' Datumsangaben
        Zeitpunkt(aDaten, "Erstellt", oZeile, "DateInsert")
        Zeitpunkt(aDaten, "Gestartet", oZeile, "DateStarted")
        Zeitpunkt(aDaten, "Fertiggestellt", oZeile, "DateFinished")

        ' Read through Feld, so a missing GUID_WorkerItem column passes "" to FormatGUID_Std.
        aDaten.Add(Paar("Kennung", FormatGUID_Std(Feld(oZeile, "GUID_WorkerItem"))))

        Return aDaten
    End Function 'Kopfdaten

    ''' <summary>
    ''' Turns the Properties JSON into rows. Whitespace-only input gives an empty list, so the
    ''' section is skipped. For an object root, each property becomes one row in document order:
    ''' string values are shown without quotes and all other values as raw JSON text. For example,
    ''' {"UsedOrte":true,"FilterText":"x"} gives "Alle enthaltenen Orte und Gebiete importieren" =
    ''' "Ja" and "Filter" = "x".
    ''' </summary>
    Private Shared Function Eigenschaften(ByVal Json As String) As List(Of KeyValuePair(Of String, String))
        Dim aDaten As New List(Of KeyValuePair(Of String, String))

        If Json.Trim = "" Then
            Return aDaten
        End If

        Try
            Using doc As System.Text.Json.JsonDocument = System.Text.Json.JsonDocument.Parse(Json, New System.Text.Json.JsonDocumentOptions())
                ' A valid JSON array or scalar has no property names to list, so it is shown as a
                ' single row named "1".
                If doc.RootElement.ValueKind <> System.Text.Json.JsonValueKind.Object Then
                    aDaten.Add(Paar("1", Json.Trim))
                    Return aDaten
                End If

                For Each Item In doc.RootElement.EnumerateObject
                    Dim sWert As String
                    If Item.Value.ValueKind = System.Text.Json.JsonValueKind.String Then
                        sWert = Item.Value.GetString
                    Else
                        sWert = Item.Value.GetRawText
                    End If
                    aDaten.Add(Lesbar(Item.Name, sWert))
                Next
            End Using 'doc
        Catch ex As System.Text.Json.JsonException
            ' Bei ungültigen Daten den Inhalt 1:1 anzeigen
            aDaten.Clear()
            ' Falls back to the same single-row form as a non-object root; Clear ensures that the
            ' fallback is the only row.
            aDaten.Add(Paar("1", Json.Trim))
        End Try

        Return aDaten
    End Function 'Eigenschaften

    ''' <summary>
    ''' Adds nothing, not even the title, when there is no data. Otherwise it writes the title in 11
    ''' pt bold and then the rows in 9 pt with the cBreiteName/cBreiteWert widths and a 0.1
    ''' light-grey grid.
    ''' </summary>
    Private Sub Abschnitt(ByVal Titel As String, ByVal Daten As List(Of KeyValuePair(Of String, String)))
        If Daten Is Nothing OrElse Daten.Count = 0 Then
            Return
        End If

        _Doc.AddText(Titel, _Schrift.GetFont(11, True, False, False), Color.Black, 0, 10, 4)

        Using dt As New DataTable
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Wert", GetType(String))
            For Each kvp As KeyValuePair(Of String, String) In Daten
                ' Only the name cell gets the "<b>" prefix; the value text is passed on unchanged.
                dt.Rows.Add(New Object() {"<b>" & kvp.Key, kvp.Value})
            Next
            _Doc.AddDataTable(dt, _Schrift.GetFont(9, False, False, False), Color.Black, New List(Of Integer) From {cBreiteName, cBreiteWert}, 0, 0.1F, Color.LightGray)
        End Using
    End Sub 'Abschnitt

    ''' <summary>
    ''' An empty GUID gives "", which makes Kopfdaten leave out the Benutzer row. Otherwise it loads
    ''' the user and uses the trimmed UserName, falling back to the trimmed Login when the name is
    ''' blank.
    ''' </summary>
    Private Function Benutzer(ByVal GUID_User As String) As String
        If GUID_Empty(GUID_User) = True Then
            Return ""
        End If
        Dim oBenutzer As New clsUser(_App, GUID_User)
        Return If(oBenutzer.UserName.Trim <> "", oBenutzer.UserName.Trim, oBenutzer.Login.Trim)
    End Function 'Benutzer

    ''' <summary>
    ''' Adds a row only when the column exists and DBValueToNullableDate yields a value. The text is
    ''' day.month.year with 24-hour hours and minutes.
    ''' </summary>
    Private Shared Sub Zeitpunkt(ByVal Daten As List(Of KeyValuePair(Of String, String)), ByVal Name As String, ByVal oZeile As DataRow, ByVal Spalte As String)
        If oZeile.Table.Columns.Contains(Spalte) = False Then
            Return
        End If

        Dim dt As DateTime? = DBValueToNullableDate(oZeile(Spalte), False)
        If dt.HasValue Then
            Daten.Add(Paar(Name, dt.Value.ToString("dd.MM.yyyy HH:mm")))
        End If
    End Sub 'Zeitpunkt

    ''' <summary>
    ''' Always returns a trimmed string: "" for a missing column or a null value. This lets callers
    ''' compare with "" and call Trim without checks.
    ''' </summary>
    Private Shared Function Feld(ByVal oZeile As DataRow, ByVal Spalte As String) As String
        If oZeile.Table.Columns.Contains(Spalte) = False Then
            Return ""
        End If
        Return NZ(oZeile(Spalte), "").ToString.Trim
    End Function 'Feld

    ''' <summary>
    ''' Names not in Beschriftungen pass through unchanged. Known names take the German label from
    ''' Item1. For flag entries, "1", "True" or "true" becomes "Ja" and "0", "False" or "false"
    ''' becomes "Nein". Any other value, such as "TRUE", is kept, because the Select Case comparison
    ''' is case-sensitive, unlike the dictionary lookup.
    ''' </summary>
    Private Shared Function Lesbar(ByVal Name As String, ByVal Wert As String) As KeyValuePair(Of String, String)
        Dim oBeschriftung As Tuple(Of String, Boolean) = Nothing
        If Beschriftungen.TryGetValue(Name, oBeschriftung) = False Then
            Return Paar(Name, Wert)
        End If

        If oBeschriftung.Item2 = True Then
            ' Boolean-Feld: Wert anhand evtl. 0/1-Wert beschreiben
            Select Case If(Wert, "").Trim
                Case "1", "True", "true"
                    Wert = "Ja"
                Case "0", "False", "false"
                    Wert = "Nein"
            End Select
        End If

        Return Paar(oBeschriftung.Item1, Wert)
    End Function 'Lesbar

#Disable Warning IDE1006 ' Benennungsstile: Namen dürfen nicht mit einem Unterstrich beginnen
    ''' <summary>
    ''' Built on first access and cached in _Beschriftungen. Keys match ignoring case, Item1 holds
    ''' the label, and Item2 marks entries whose values Lesbar translates to Ja/Nein.
    ''' </summary>
    Private Shared ReadOnly Property Beschriftungen As Dictionary(Of String, Tuple(Of String, Boolean))
#Enable Warning IDE1006 ' Benennungsstile: Namen dürfen nicht mit einem Unterstrich beginnen
        Get
            If _Beschriftungen IsNot Nothing Then
                Return _Beschriftungen
            End If

            Dim dt As New Dictionary(Of String, Tuple(Of String, Boolean))(StringComparer.OrdinalIgnoreCase)

            ' Both helpers write through the indexer, so registering a key a second time replaces
            ' the earlier entry instead of throwing.
            Dim Boolean_ As Action(Of String, String) =
                Sub(n, t) dt(n) = Tuple.Create(t, True)
            Dim Text_ As Action(Of String, String) =
                Sub(n, t) dt(n) = Tuple.Create(t, False)

            Boolean_("ChangedAtlas", "Geänderte Atlanten")
            Boolean_("ChangedAufnahmen", "Geänderte Aufnahmen")
            Boolean_("ChangedBeobachter", "Geänderte Beobachter")
            Boolean_("ChangedBeobachtungen", "Geänderte Beobachtungen / Änderungen in abhängigen Tabellen (Weitere Felder, Details, Dokumentation)")
            Boolean_("ChangedDetails", "Geänderte Zusatzfelder bei vorhandenen Beobachtungen übernehmen")
            Boolean_("NewDetails", "Neue Zusatzfelder bei vorhandenen Beobachtungen übernehmen")
            Boolean_("DeleteDetails", "In der Quelle fehlende Zusatzfelder bei vorhandenen Beobachtungen entfernen")
            Boolean_("ChangedHerkunft", "Geänderte Herkünfte")
            Boolean_("ChangedLiteratur", "Geänderte Literaturangaben")
            Boolean_("ChangedOrte", "Geänderte Orte / Änderungen in abhängigen Tabellen (Ortsdetails, Dokumentation, usw.)")
            Boolean_("ChangedOrtsdetails", "Geänderte Ortsdetails bei vorhandenen Orten übernehmen")
            Boolean_("NewOrtsdetails", "Neue Ortsdetails bei vorhandenen Orten übernehmen")
            Boolean_("DeleteOrtsdetails", "In der Quelle fehlende Ortsdetails bei vorhandenen Orten entfernen")
            Boolean_("ChangedSammlung", "Geänderte Sammlungen")
            Boolean_("ChangedRegionen", "Geänderte räumliche Einheiten")
            Boolean_("ChangedFFHBewertung", "Geänderte FFH-Bewertungen")
            Boolean_("DisableNewOrte", "Neue Orte ausblenden")
            Boolean_("ImportFFHData", "Daten zum FFH-Monitoring importieren")
            Boolean_("ImportDeleted", "Gelöschte Beobachtungen in den Papierkorb verschieben")
            Boolean_("SetFlagSyncToTrue", "Datensätze mit dem Status „Synchronisieren" & ChrW(&H201C) & " übernehmen")
            Boolean_("CheckTargetDBEmpty", "Vor dem Import prüfen, ob Zieldatenbank leer ist")
            Boolean_("ChangedGUIDHerkunft", "Geänderte Herkunftszuordnung übernehmen")
            Boolean_("NoChangedGUIDHerkunft", "Geänderte Herkunftszuordnung nicht übernehmen")
            Boolean_("UsedAtlas", "Alle enthaltenen Atlanten importieren")
            Boolean_("UsedBeobachter", "Alle enthaltenen Beobachter importieren")
            Boolean_("UsedHerkunft", "Alle enthaltenen Herkünfte importieren")
            Boolean_("UsedOrte", "Alle enthaltenen Orte und Gebiete importieren")
            Boolean_("UsedSammlung", "Alle enthaltenen Sammlungen importieren")
            Boolean_("UsedRegionen", "Alle enthaltenen räumlichen Einheiten importieren")
            Boolean_("UsedLiteratur", "Alle enthaltenen Literaturangaben importieren")
            Boolean_("ChangedMode_OnlyNewer", "Nur neuere Datensätze übernehmen")

            Text_("FFHZeitraumStart", "FFH-Monitoring: Zeitraum von")
            Text_("FFHZeitraumEnde", "FFH-Monitoring: Zeitraum bis")
            Text_("FilterText", "Filter")
            Boolean_("CreateIndexes", "Indizes in der Exportdatei anlegen")
            Boolean_("ExportReferences", "Referenzlisten mit exportieren")
            Boolean_("Remove_Bemerkung", "Bemerkung entfernen")
            Boolean_("Remove_Beobachter", "Beobachter entfernen")
            Boolean_("Remove_Bestimmer", "Bestimmer entfernen")
            Boolean_("Remove_Ortsbezeichnung", "Ortsbezeichnung entfernen")
            Boolean_("IsUseVerwendung", "Verwendung beachten (kein Export bei: keine Herausgabe bzw. nur behördenintern)")
            Boolean_("IsExportBehoerdenintern", "Behördeninterne Datensätze mit exportieren")
            Boolean_("IsUseHerausgabe", "Herausgabe beachten")
            Boolean_("ExportDocuments_ToFile", "Bilder und Dokumente als Datei verpacken")
            Text_("ExportDocuments_FileName", "Datei für Bilder und Dokumente")
            Boolean_("ExportKorrekturElemente", "Korrekturinformationen exportieren")
            Boolean_("LockStatus_Beobachtungen", "Änderungsschutz für Beobachtungen exportieren")
            Boolean_("LockStatus_OrteUndGebiete", "Änderungsschutz für Orte und Gebiete exportieren")
            Boolean_("LockStatus_Beobachter", "Änderungsschutz für Beobachter exportieren")
            Boolean_("LockStatus_Herkunft", "Änderungsschutz für Herkünfte exportieren")
            Text_("Remove_Zusatzfelder_IDUF", "Entfernte Zusatzfelder (vordefiniert)")
            Text_("Remove_Zusatzfelder_UserItems", "Entfernte Zusatzfelder (benutzerdefiniert)")
            Boolean_("ExportDeleted_Beobachtungen", "Gelöschte Beobachtungen exportieren")
            Boolean_("ExportDeleted_Masterdata", "Gelöschte Stammdaten exportieren")
            Boolean_("FFH_ExportData", "Daten zum FFH-Monitoring exportieren")
            Boolean_("FFH_ExportBeobachtungen", "FFH-Monitoring: Beobachtungsdaten mit exportieren")
            Boolean_("FFH_ExportSelectedOrte", "FFH-Monitoring: Ausgewählte Orte für Export verwenden")
            Text_("FFH_Zeitraum_Start", "FFH-Monitoring: Zeitraum von")
            Text_("FFH_Zeitraum_Ende", "FFH-Monitoring: Zeitraum bis")
            Text_("FFH_Bundesland", "FFH-Monitoring: Bundesland")
            Text_("FFH_Arten", "FFH-Monitoring: Arten")
            Text_("FFH_LRT", "FFH-Monitoring: LRT-Typen")
            Boolean_("MasterData_OnlyUsed_Atlas", "Nur verwendete oder markierte Atlanten exportieren")
            Boolean_("MasterData_OnlyUsed_Beobachter", "Nur verwendete oder markierte Beobachter exportieren")
            Boolean_("MasterData_OnlyUsed_Herkunft", "Nur verwendete oder markierte Herkünfte exportieren")
            Boolean_("MasterData_OnlyUsed_OrteUndGebiete", "Nur verwendete oder markierte Orte und Gebiete exportieren")
            Boolean_("MasterData_OnlyUsed_Sammlung", "Nur verwendete oder markierte Sammlungen exportieren")
            Boolean_("MasterData_OnlyUsed_Regionen", "Nur verwendete oder markierte räumliche Einheiten exportieren")
            Boolean_("MasterData_OnlyUsed_Literatur", "Nur verwendete oder markierte Literaturangaben exportieren")

            ' Shared prefix for the seven labels of items marked for export.
            Const cFür_den_Export_markierte As String = "Für den Export markierte"
            Text_("GUID_Beobachter_Export", cFür_den_Export_markierte & " Beobachter")
            Text_("GUID_Atlas_Export", cFür_den_Export_markierte & " Atlanten")
            Text_("GUID_Orte_Export", cFür_den_Export_markierte & " Orte und Gebiete")
            Text_("GUID_Herkunft_Export", cFür_den_Export_markierte & " Herkünfte")
            Text_("GUID_Sammlung_Export", cFür_den_Export_markierte & " Sammlungen")
            Text_("GUID_Regionen_Export", cFür_den_Export_markierte & " räumliche Einheiten")
            Text_("GUID_Literatur_Export", cFür_den_Export_markierte & " Literaturangaben")
            Text_("EPSG", "Koordinatensystem (EPSG)")
            Text_("ExcelFieldList", "Felder der Excel-Datei")
            Text_("ShapeFieldList", "Felder der Shape-Datei")
            Text_("Genauigkeit", "Genauigkeit")
            Text_("FehlendeGenauigkeit", "Umgang mit fehlender Genauigkeit")
            Text_("Geopackage_LayerName", "Layername (GeoPackage)")

            ' Cached so that later lookups skip the rebuild.
            _Beschriftungen = dt
            Return _Beschriftungen
        End Get
    End Property
    ''' <summary>
    ''' Backing field for Beschriftungen; Nothing until the first access.
    ''' </summary>
    Private Shared _Beschriftungen As Dictionary(Of String, Tuple(Of String, Boolean)) = Nothing

    ''' <summary>
    ''' Replaces a Nothing value with "", so every table cell and the Ja/Nein mapping in Lesbar
    ''' receive a string.
    ''' </summary>
    Private Shared Function Paar(ByVal Name As String, ByVal Wert As String) As KeyValuePair(Of String, String)
        Dim kvp As New KeyValuePair(Of String, String)(Name, If(Wert, ""))
        Return kvp
    End Function 'Paar

    ''' <summary>
    ''' Loops over all pages the document has when the event runs. On each page it draws the
    ''' application title and a rule at the top, and a rule with the page footer at the bottom,
    ''' using x from 70 to 555.
    ''' </summary>
    Private Sub _Doc_AddBasisContent(ByVal oDoc As PdfLegacyDocument) Handles _Doc.AddBasisContent
        For i As Integer = 0 To oDoc.PageCount - 1
            oDoc.DrawTextOnPage(i, _App.Version.AppTitle & " – Details eines Arbeitsauftrags", _Schrift.GetFont(9, True, False, False), Color.Black, 70, 30)

            oDoc.DrawLineOnPage(i, 70, 50, 555, 50, Color.Black, 0.1F)

            oDoc.DrawLineOnPage(i, 70, 800, 555, 800, Color.Black, 0.1F)
            ' The page index is zero-based, so the third of five pages reads "Seite 3 von 5". The
            ' time comes from _Ausgegeben as set in Bauen.
            oDoc.DrawTextOnPage(i, "Seite " & CStr(i + 1) & " von " & CStr(oDoc.PageCount) & "  ·  ausgegeben am " & _Ausgegeben.ToString("dd.MM.yyyy HH:mm"), _Schrift.GetFont(8, False, False, False), Color.Black, 70, 805)
        Next i
    End Sub 'DOC_AddBasisContent
#End Region 'Private

End Class 'clsWorkerItemBericht
