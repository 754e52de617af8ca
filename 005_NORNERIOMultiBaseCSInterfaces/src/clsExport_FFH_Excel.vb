' Exports FFH assessment records, either for species or for habitat types depending on
' Properties.IsExportArten, from the database into a spreadsheet file. StartExport builds and runs
' the query, fills _DataTable and _NumToWork, and can open a cancellable progress form. DoExport
' must be called after it returns True: it re-sorts the rows, maps each source row into a fixed
' set of output columns, writes the file and cleans up through StopExport. _WorkState is shared
' state: StartExport refuses to run unless it is NoWork, the cancel handler sets CancelQuestioned,
' and DoExport checks it before every row and resets it to NoWork when it finishes. The WorkDone
' and WorkCanceled events report how the run ended.
Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsConstants
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports Microsoft.WindowsAPICodePack.Taskbar

Public Class clsExport_FFH_Excel

#Region " Konstanten & Strukturen "

    Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

#End Region

#Region " Variablen "

    ''' <summary>
    ''' Set only by the constructor; it supplies the database, the helper functions, the main window
    ''' and the application title used in message boxes.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Must be assigned before StartExport or DoExport runs, because both read IsExportArten, Jahr
    ''' and Modus from it without a null check.
    ''' </summary>
    Private _Properties As clsExport_FFH_Excel_Properties = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' Holds the query result from StartExport, is replaced by a sorted copy in DoExport, and is
    ''' disposed and cleared by StopExport.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' Acts as the busy flag and the cancel signal. It is NoWork when idle, CancelQuestioned after
    ''' the user confirms a cancel, and DoExport sets it back to NoWork on every exit path.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Number of rows loaded by StartExport; it becomes the progress form's maximum, so each
    ''' processed row advances the bar by one.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' When False, StartExport creates no progress form, so _Progress stays Nothing and DoExport
    ''' skips the progress updates.
    ''' </summary>
    Private _ShowProgress As Boolean = True

#End Region

#Region " Properties "

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            Me._ShowProgress = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, so the extension check in DoExport and the File.Exists and delete
            ' calls all use the trimmed path.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Properties() As clsExport_FFH_Excel_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_FFH_Excel_Properties)
            _Properties = value
        End Set
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property

    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

#End Region

#Region " Construktor "

    ''' <summary>
    ''' This is the only place _App is assigned, which is why Application is read-only.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        _App = Application
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised at the end of DoExport for both successful and failed writes; the Boolean return
    ''' value of DoExport tells the two apart.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised only when DoExport sees a confirmed cancel between rows, after the partial file has
    ''' been deleted.
    ''' </summary>
    Public Event WorkCanceled()

#End Region

    ''' <summary>
    ''' Declared WithEvents so that the CancelClicked and Progress handlers at the end of the class
    ''' receive the form's events. It is Nothing when no progress is shown and after StopExport.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    ''' <summary>
    ''' Loads the data and prepares progress, but writes nothing. It returns False when an export is
    ''' already running or when there are no rows, and returns True only when at least one row is
    ''' loaded, which is the precondition for DoExport.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim strSQL As New StringBuilder

        ' Prevents a second start while a run is in progress or a cancel is pending.
        If Not _WorkState = clsEnums.eExportState.NoWork Then
            Return False
        End If

        ' Species branch. The criteria table is joined with LEFT OUTER JOIN, but the WHERE clause
        ' tests its Flag_Deleted and Flag_Visible columns. Those columns are NULL for assessments
        ' without a criterion, and NULL fails both comparisons, so such rows are dropped as well.
        If Properties.IsExportArten Then
            strSQL.Append("SELECT tblFFHBewertung.*, ")
            strSQL.Append("tblFFHKBS.Kriterium, tblFFHKBS.Kriterium_Info, tblFFHKBS.ID_DataType, tblFFHKBS.Einheit, tblFFHKBS.A, tblFFHKBS.B, tblFFHKBS.C, tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort, tblFFHKBS.Grenze_A, tblFFHKBS.Grenze_C, ")
            strSQL.Append("tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.BfN_Code, ")
            strSQL.Append("tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BFN, tblGeometrie.ID_Ort_FFH_Land ")
            strSQL.Append("FROM tblFFHBewertung ")
            strSQL.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            strSQL.Append("INNER JOIN tblArten ON tblFFHBewertung.ID_Art = tblArten.ID_Art ")
            strSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
            strSQL.Append("WHERE ")
            strSQL.Append("tblFFHKBS.Flag_Deleted=0 AND tblFFHKBS.Flag_Visible=1 ")
            ' A Jahr of zero or less means all years. Otherwise the helper's result is placed
            ' inside IN (...), so it must be a comma-separated list of years that is valid in SQL.
            If Properties.Jahr > 0 Then strSQL.Append("AND tblFFHBewertung.Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ")")
            ' A Modus other than these two cases adds no location-type filter, so assessments from
            ' every location are exported.
            Select Case Properties.Modus
                Case eFFHMode.FFHManagement
                    strSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ") 'Code 44 = FFH Flächen
                Case eFFHMode.FFHMonitoring
                    strSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ") 'Code 12,13,14= FFH Linien
            End Select
        Else
            ' Habitat-type branch; it mirrors the species query with the LRT tables and their own
            ' criteria and group columns.
            strSQL.Append("SELECT tblFFHLRTBewertung.*, ")
            strSQL.Append("tblFFHKBSLRT.Kriterium, tblFFHKBSLRT.Kriterium_Info, tblFFHKBSLRT.ID_DataType, tblFFHKBSLRT.Einheit, tblFFHKBSLRT.A, tblFFHKBSLRT.B, tblFFHKBSLRT.C, tblFFHKBSLRT.ID_KBSLRTGruppe, tblFFHKBSLRT.ID_Sort, tblFFHKBSLRT.Grenze_A, tblFFHKBSLRT.Grenze_C, ")
            strSQL.Append("tblFFHLRT.Bezeichnung, tblFFHLRT.CodeFFH, ")
            strSQL.Append("tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BFN, tblGeometrie.ID_Ort_FFH_Land ")
            strSQL.Append("FROM tblFFHLRTBewertung ")
            strSQL.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
            strSQL.Append("INNER JOIN tblFFHLRT ON tblFFHLRTBewertung.ID_LRT = tblFFHLRT.ID_LRT ")
            strSQL.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
            strSQL.Append("WHERE ")
            strSQL.Append("tblFFHKBSLRT.Flag_Deleted=0 AND tblFFHKBSLRT.Flag_Visible=1 ")
            If Properties.Jahr > 0 Then strSQL.Append("AND tblFFHLRTBewertung.Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ")")
            Select Case Properties.Modus
                Case eFFHMode.FFHManagement
                    strSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ") 'Code 44 = FFH Flächen
                Case eFFHMode.FFHMonitoring
                    strSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ") 'Code 12,13,14= FFH Linien
            End Select
        End If

        'Datensatz laden
        _DataTable = Application.Database.GetDataset(strSQL.ToString).Tables(0)
        ' Both empty cases show the same warning and return False before any progress form is
        ' created, so there is nothing to clean up.
        If _DataTable Is Nothing Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' _NumWorkDone is reset here so that a second export on the same instance counts from
        ' zero.
        _NumToWork = _DataTable.Rows.Count
        _NumWorkDone = 0
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Creates the progress form only after the data is known to be non-empty. Its maximum
        ' equals the row count, matching the one-per-row increments in DoExport.
        If ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden exportiert... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            ' Lets the progress form paint before the long DoExport loop takes over the UI thread.
            System.Windows.Forms.Application.DoEvents()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shared cleanup for every end of an export. DeleteFile is True on cancel and on failure, so a
    ''' partially written or unusable file is removed.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

        If Not _DataTable Is Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        If DeleteFile Then
            If System.IO.File.Exists(_FileName) Then
                System.IO.File.Delete(_FileName)
                ' If the first delete has not removed the file, a second attempt is made through
                ' the Visual Basic FileSystem API.
                If System.IO.File.Exists(_FileName) Then
                    Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
                End If
            End If
        End If

        ' Closes the form before the reference is dropped, so no orphaned progress window stays
        ' open. GC.Collect follows because a large data table has just been released.
        If Not _Progress Is Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()
        System.GC.Collect()

        Return True
    End Function

    ''' <summary>
    ''' Requires a successful StartExport, because it uses _DataTable directly. It returns True when
    ''' the file exists after writing and also returns True after a cancel, so callers must rely on
    ''' WorkCanceled to detect a cancellation.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim success As Boolean = False

        'Datameldung
        Dim dtFFH As DataTable
        Dim drFFH As DataRow
        Dim strEinheit As String = ""
        Dim intBewertung As Integer = 0
        ' Lists the columns that are passed to the Access writer as memo fields; the Excel writer
        ' does not use it.
        Dim lstSpalteNameMemo As New List(Of String)

        'Check/Add 'ID_Sort_Int'
        If Not _DataTable.Columns.Contains("ID_Sort_Int") Then _DataTable.Columns.Add("ID_Sort_Int", Type.GetType("System.Int32"))

        'Abweichende Sortierung der Gesamtbewertungen richten
        '  - und gruppieren der gesamtbewertungen nach oben
        '  - Unter Berücksichtungen der jahre umsortieren
        If Properties.IsExportArten Then
            ' #############################################
            ' ############ ARTEN
            ' #############################################
            ' Sortier-Hack (nicht schön)
            For Each drHack As DataRow In _DataTable.Rows
                ' Assigns ID_Sort_Int by criterion. The four overall assessments get 40001 to
                ' 40004 and are moved to group 4. The visit and remark additional-info rows get 1
                ' and 3 and are moved to group 0, so they come before criteria of groups 1 to 3.
                ' The Select that follows sorts by species code, location identifiers, name, year
                ' and then ID_Sort_Int. Its CopyToDataTable call requires at least one row, which
                ' StartExport already guarantees.
                Select Case NZ(drHack("ID_KBS"), 0)
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr)
                        drHack("ID_Sort_Int") = 40004   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSGruppe") = 4      'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Jahr"
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                        drHack("ID_Sort_Int") = 40003   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSGruppe") = 4      'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                        drHack("ID_Sort_Int") = 40002   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSGruppe") = 4      'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Zustand Habitat"
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population)
                        drHack("ID_Sort_Int") = 40001   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSGruppe") = 4      'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Zustand Population"
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Zusatzinfo_Begang)
                        ' A value of 1 sorts this row ahead of every group-based key of group 1 or
                        ' higher, since those start at 10000.
                        drHack("ID_Sort_Int") = 1
                        drHack("ID_KBSGruppe") = 0      'Alle Zusatzinformationen gleich auf '0' setzen
                    ' set aside: eKBSGruppe declares no ZusammengefassteBewertungen (another version): Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.ZusammengefassteBewertungen_4)
                        ' drHack("ID_Sort_Int") = 2
                        ' drHack("ID_KBSGruppe") = 0      'Alle Zusammengefassten Bewertungen gleich auf '0' setzen
                    Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Zusatzinfo_Bemerkungen)
                        drHack("ID_Sort_Int") = 3
                        drHack("ID_KBSGruppe") = 0      'Alle Zusatzinformationen gleich auf '0' setzen
                    Case Else
                        ' Group-based key: group times 10000 plus the criterion's own ID_Sort,
                        ' with NULL read as 0. For example, group 2 with ID_Sort 15 gives 20015
                        ' and sorts after all group-1 keys. Groups stay separate as long as
                        ' ID_Sort is below 10000.
                        drHack("ID_Sort_Int") = CInt(NZ(drHack("ID_KBSGruppe"), 0)) * 10000 + CInt(NZ(drHack("ID_Sort"), 0))
                End Select
            Next

            'Auswahl mit neuer Sortierung generieren
            _DataTable = _DataTable.Select("1=1", "BfN_Code, ID_Ort_FFH_BfN, ID_Ort_FFH_Land, Ortsbezeichnung, Jahr, ID_Sort_Int").CopyToDataTable()
        Else
            ' #############################################
            ' ############ LRT
            ' #############################################
            ' Sortier-Hack (nicht schön)
            For Each drHack As DataRow In _DataTable.Rows
                ' Same re-sorting scheme for habitat types, keyed on ID_KBSLRT and
                ' ID_KBSLRTGruppe. The overall labels differ here; for example, the yearly overall
                ' row is renamed "Gesamtbewertung Zeitraum".
                Select Case NZ(drHack("ID_KBSLRT"), 0)
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr)
                        drHack("ID_Sort_Int") = 40004   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSLRTGruppe") = 4   'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Zeitraum"
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                        drHack("ID_Sort_Int") = 40003   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSLRTGruppe") = 4   'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                        drHack("ID_Sort_Int") = 40002   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSLRTGruppe") = 4   'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Arteninventar"
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                        drHack("ID_Sort_Int") = 40001   'Gruppenübergreifend dafür sorgen, dass die Gesamtbewertungen zuletzt auftauchen
                        drHack("ID_KBSLRTGruppe") = 4   'Alle gesamtbewertungen auf eine Gruppe umhängen
                        drHack("Kriterium") = "Gesamtbewertung Habitatstrukturen"
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Zusatzinfo_Begang)
                        drHack("ID_Sort_Int") = 1
                        drHack("ID_KBSLRTGruppe") = 0   'Alle Zusatzinformationen gleich auf '0' setzen
                    ' set aside: eKBSLRTGruppe declares no ZusammengefassteBewertungen (another version): Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.ZusammengefassteBewertungen_4)
                        ' drHack("ID_Sort_Int") = 2
                        ' drHack("ID_KBSLRTGruppe") = 0   'Alle Zusammengefassten Bewertungen gleich auf '0' setzen
                    Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Zusatzinfo_Bemerkungen)
                        drHack("ID_Sort_Int") = 3
                        drHack("ID_KBSLRTGruppe") = 0   'Alle Zusatzinformationen gleich auf '0' setzen
                    Case Else
                        ' Same formula as for species, e.g. group 3 with ID_Sort 7 gives 30007,
                        ' which is still below the overall rows at 40001 and above.
                        drHack("ID_Sort_Int") = CInt(NZ(drHack("ID_KBSLRTGruppe"), 0)) * 10000 + CInt(NZ(drHack("ID_Sort"), 0))
                End Select
            Next

            'Auswahl mit neuer Sortierung generieren
            _DataTable = _DataTable.Select("1=1", "CodeFFH, ID_Ort_FFH_BfN, ID_Ort_FFH_Land, Ortsbezeichnung, Jahr, ID_Sort_Int").CopyToDataTable()
        End If

        'Daten kopieren, formatieren und speichern
        dtFFH = New DataTable
        ' The order in which columns are added here is the column order of the exported sheet.
        ' Species exports get three leading name and code columns, habitat exports get two.
        If Properties.IsExportArten Then
            'Felder generieren
            dtFFH.Columns.Add("Art_Deutsch", Type.GetType("System.String"))
            dtFFH.Columns.Add("Art_Wissenschaftlich", Type.GetType("System.String"))
            dtFFH.Columns.Add("Art_Kuerzel_BfN", Type.GetType("System.String"))
        Else
            'Felder generieren
            dtFFH.Columns.Add("LRT", Type.GetType("System.String"))
            dtFFH.Columns.Add("LRT_Kuerzel_BfN", Type.GetType("System.String"))
        End If
        dtFFH.Columns.Add("Ortsbezeichnung", Type.GetType("System.String"))
        dtFFH.Columns.Add("Ortskennung_BfN", Type.GetType("System.String"))
        dtFFH.Columns.Add("Ortskennung_Land", Type.GetType("System.String"))
        ' Jahr is the only numeric column besides the trailing ID column; every other output
        ' column is text.
        dtFFH.Columns.Add("Jahr", Type.GetType("System.Int32"))
        dtFFH.Columns.Add("Gruppe", Type.GetType("System.String"))
        dtFFH.Columns.Add("Merkmal", Type.GetType("System.String"))
        dtFFH.Columns.Add("Merkmal_Info", Type.GetType("System.String"))
        dtFFH.Columns.Add("Wert", Type.GetType("System.String"))
        dtFFH.Columns.Add("Bewertung", Type.GetType("System.String"))
        dtFFH.Columns.Add("Bewertung_Gutachterlich", Type.GetType("System.String"))
        dtFFH.Columns.Add("Bedeutung", Type.GetType("System.String"))
        dtFFH.Columns.Add("Begruendung", Type.GetType("System.String"))
        dtFFH.Columns.Add("Bemerkung", Type.GetType("System.String"))
        dtFFH.Columns.Add("Merkmal_Typ", Type.GetType("System.String"))
        If Properties.IsExportArten Then
            ' The criterion ID is placed in the last column under the name of the source key,
            ' defaulting to 0 when it is NULL.
            dtFFH.Columns.Add("ID_KBS", Type.GetType("System.Int32"))
        Else
            dtFFH.Columns.Add("ID_KBSLRT", Type.GetType("System.Int32"))
        End If

        'Step 1: Datentabelle füllen und formatieren
        For Each drData As DataRow In _DataTable.Rows
            ' Wenn Abbruch, dann entsprechend handeln
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                ' The cancel is only seen here, between rows. The partial output is discarded by
                ' StopExport(True), the state is reset so a new export may start, and True is
                ' returned.
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If

            'Wert Modifizieren
            strEinheit = NZ(drData("Einheit"), "")
            ' strEinheit is reassigned for every row because the percent branch below overwrites
            ' it with " %". A non-blank unit gets a leading space, so "m" with the value 12 later
            ' reads "12 m".
            If strEinheit.Trim() <> "" Then strEinheit = " " & strEinheit
            ' Effective rating: a non-zero expert rating overrides the computed one. For example,
            ' Bewertung 2 with Bewertung_Gutachterlich 3 gives 3, so a DT_Auswahl value is taken
            ' from column C. It is used only for the DT_Auswahl value.
            intBewertung = CInt(NZ(drData("Bewertung"), 0))
            If Not NZ(drData("Bewertung_Gutachterlich"), 0) = 0 Then intBewertung = CInt(NZ(drData("Bewertung_Gutachterlich"), 0))

            'Zeile anlegen und Stammdaten übernehmen
            drFFH = dtFFH.NewRow()
            ' Master data is copied as-is, so NULL source values stay DBNull in the output.
            If Properties.IsExportArten Then
                drFFH("Art_Deutsch") = drData("Art_Deutsch")
                drFFH("Art_Wissenschaftlich") = drData("Art_Wissenschaftlich")
                drFFH("Art_Kuerzel_BfN") = drData("BfN_Code")
            Else
                drFFH("LRT") = drData("Bezeichnung")
                drFFH("LRT_Kuerzel_BfN") = drData("CodeFFH")
            End If
            drFFH("Ortsbezeichnung") = drData("Ortsbezeichnung")
            drFFH("Ortskennung_BfN") = drData("ID_Ort_FFH_BfN")
            drFFH("Ortskennung_Land") = drData("ID_Ort_FFH_Land")
            drFFH("Jahr") = drData("Jahr")

            'Gruppe setzen
            If Properties.IsExportArten Then
                ' Numeric group to label. Overall rows were moved to group 4 and additional info
                ' to group 0 during the re-sort, so they get the two fixed labels. Any other group
                ' number leaves Gruppe empty.
                Select Case NZ(drData("ID_KBSGruppe"), 0)
                    Case 1
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSGruppe.ZustandDerPopulation)
                    Case 2
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSGruppe.Habitatqualitaet)
                    Case 3
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSGruppe.Beeintraechtigungen)
                    Case 0
                        drFFH("Gruppe") = "Zusatzinformationen"
                    Case 4
                        drFFH("Gruppe") = "Zusammengefasste Bewertungen"
                End Select
            Else
                ' Same mapping for habitat groups; only groups 1 to 3 use the enum descriptions,
                ' and each branch uses its own enum.
                Select Case NZ(drData("ID_KBSLRTGruppe"), 0)
                    Case 1
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSLRTGruppe.Habitatstrukturen)
                    Case 2
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSLRTGruppe.Arteninventar)
                    Case 3
                        drFFH("Gruppe") = GetEnumDescription(eFFHKBSLRTGruppe.Beeintraechtigungen)
                    Case 0
                        drFFH("Gruppe") = "Zusatzinformationen"
                    Case 4
                        drFFH("Gruppe") = "Zusammengefasste Bewertungen"
                End Select
            End If

            drFFH("Merkmal") = drData("Kriterium")
            drFFH("Merkmal_Info") = drData("Kriterium_Info")

            'Bedeutung Grenzwerte setzen
            Dim strGrenzwert_A As String = CStr(NZ(drData("A"), ""))
            ' By default, the meaning texts are the raw A, B and C descriptions of the criterion.
            ' They are replaced below only when both limits are numeric and at least one of them
            ' is non-zero.
            Dim strGrenzwert_B As String = CStr(NZ(drData("B"), ""))
            Dim strGrenzwert_C As String = CStr(NZ(drData("C"), ""))
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(drData("Grenze_A"), "")) AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(drData("Grenze_C"), "")) Then
                ' CDbl parses with the current culture. Replacing "." by "," lets a dot-decimal
                ' value parse where the comma is the decimal separator.
                Dim dblGrenzwert_A As Double = CDbl(NZ(drData("Grenze_A"), 0).ToString.Replace(".", ","))
                Dim dblGrenzwert_C As Double = CDbl(NZ(drData("Grenze_C"), 0).ToString.Replace(".", ","))

                If Not dblGrenzwert_A = 0 OrElse Not dblGrenzwert_C = 0 Then
                    Dim enuDataType As eFFHDataType = CInt(NZ(drData("ID_DataType"), 0))
                    Select Case enuDataType
                        ' Percent types store their limits as fractions, so both are scaled by 100
                        ' and the unit becomes " %". For example, 0.25 becomes 25.
                        Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Prozent To eFFHDataType.DT_Zusatzinfo_Prozent_TG
                            dblGrenzwert_A *= 100
                            dblGrenzwert_C *= 100
                            strEinheit = " %"
                    End Select

                    ' The direction of the comparison decides which side is good. With A=50 and
                    ' C=20 in percent, the result is A "> 50 %", B "20 % - 50 %" and C "< 20 %".
                    ' With A=2 and C=5 in metres, it is A "< 2 m", B "2 m - 5 m" and C "> 5 m".
                    If dblGrenzwert_A > dblGrenzwert_C Then
                        strGrenzwert_A = "> " & dblGrenzwert_A & strEinheit
                        strGrenzwert_B = dblGrenzwert_C & strEinheit & " - " & dblGrenzwert_A & strEinheit
                        strGrenzwert_C = "< " & dblGrenzwert_C & strEinheit
                    Else
                        strGrenzwert_A = "< " & dblGrenzwert_A & strEinheit
                        strGrenzwert_B = dblGrenzwert_A & strEinheit & " - " & dblGrenzwert_C & strEinheit
                        strGrenzwert_C = "> " & dblGrenzwert_C & strEinheit
                    End If
                End If
            End If

            'Wert Grenzwerteinheiten checken und setzen
            Dim enuDataType_grenzwerteinheiten As eFFHDataType = CInt(NZ(drData("ID_DataType"), 0))
            ' Picks the source value column by data type. The "To" ranges rely on the enum order
            ' of the additional-info variants, so the groups stay correct only if that order in
            ' eFFHDataType is kept.
            Select Case enuDataType_grenzwerteinheiten
                Case eFFHDataType.DT_Text, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_Wert_Optional, eFFHDataType.DT_Zusatzinfo To eFFHDataType.DT_Zusatzinfo_TG
                    'Strings mit Einheit
                    drFFH("Wert") = NZ(drData("Wert_String"), "") & strEinheit
                Case eFFHDataType.DT_Double, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Double To eFFHDataType.DT_Zusatzinfo_Double_TG
                    'Doubles mit Einheit
                    drFFH("Wert") = NZ(drData("Wert_Double"), "") & strEinheit
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Prozent To eFFHDataType.DT_Zusatzinfo_Prozent_TG
                    'Doubles mit Prozent als Einheit
                    If Not NZ(drData("Wert_Double"), "").ToString.Trim = "" Then drFFH("Wert") = NZ(drData("Wert_Double"), "") * 100 & " %"
                Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Integer To eFFHDataType.DT_Zusatzinfo_Integer_TG
                    'Longs mit Einheit
                    drFFH("Wert") = NZ(drData("Wert_Long"), "") & strEinheit
                ' Selection types export the text of the chosen A, B or C option for the effective
                ' rating. A rating outside 1 to 3 leaves Wert empty.
                Case eFFHDataType.DT_Auswahl
                    'Bewertung
                    Select Case intBewertung
                        Case 1
                            drFFH("Wert") = NZ(drData("A"), "")
                        Case 2
                            drFFH("Wert") = NZ(drData("B"), "")
                        Case 3
                            drFFH("Wert") = NZ(drData("C"), "")
                    End Select
                Case Else
                    'Nothing
                    drFFH("Wert") = ""
            End Select

            ' Ratings 1, 2 and 3 map to the letters A, B and C; 0 or NULL gives an empty string.
            Select Case NZ(drData("Bewertung"), 0)
                Case 1
                    drFFH("Bewertung") = "A"
                Case 2
                    drFFH("Bewertung") = "B"
                Case 3
                    drFFH("Bewertung") = "C"
                Case Else
                    drFFH("Bewertung") = ""
            End Select

            Select Case NZ(drData("Bewertung_Gutachterlich"), 0)
                Case 1
                    drFFH("Bewertung_Gutachterlich") = "A"
                Case 2
                    drFFH("Bewertung_Gutachterlich") = "B"
                Case 3
                    drFFH("Bewertung_Gutachterlich") = "C"
                Case Else
                    drFFH("Bewertung_Gutachterlich") = ""
            End Select

            ' Bedeutung follows the same precedence as the effective rating: the expert rating if
            ' it is set, otherwise the computed rating. It shows the matching limit text, for
            ' example the B range for a rating of 2.
            Select Case NZ(drData("Bewertung_Gutachterlich"), 0)
                Case 1
                    drFFH("Bedeutung") = strGrenzwert_A
                Case 2
                    drFFH("Bedeutung") = strGrenzwert_B
                Case 3
                    drFFH("Bedeutung") = strGrenzwert_C
                Case Else
                    Select Case NZ(drData("Bewertung"), 0)
                        Case 1
                            drFFH("Bedeutung") = strGrenzwert_A
                        Case 2
                            drFFH("Bedeutung") = strGrenzwert_B
                        Case 3
                            drFFH("Bedeutung") = strGrenzwert_C
                        Case Else
                            drFFH("Bedeutung") = ""
                    End Select
            End Select

            drFFH("Begruendung") = drData("Gutachterlich_Begruendung")

            ' Only the exact DT_Text type fills Bemerkung, joining the trimmed Wert_String and
            ' Wert with ", " when both are non-blank. For every other type Bemerkung stays empty.
            If CInt(NZ(drData("ID_DataType"), 0)) = eFFHDataType.DT_Text Then
                'zsm fugen
                If Not NZ(drData("Wert_String"), "").ToString.Trim = "" Then
                    If Not NZ(drData("Wert"), "").ToString.Trim = "" Then
                        drFFH("Bemerkung") = NZ(drData("Wert_String"), "").ToString.Trim & ", " & NZ(drData("Wert"), "").ToString.Trim
                    Else
                        drFFH("Bemerkung") = NZ(drData("Wert_String"), "").ToString.Trim
                    End If
                Else
                    drFFH("Bemerkung") = drData("Wert")
                End If
            End If

            If Properties.IsExportArten Then
                drFFH("ID_KBS") = NZ(drData("ID_KBS"), 0)
            Else
                drFFH("ID_KBSLRT") = NZ(drData("ID_KBSLRT"), 0)
            End If

            ' Writes the enum description of the data type, with NULL read as 0.
            drFFH("Merkmal_Typ") = GetEnumDescription(CType(CInt(NZ(drData("ID_DataType"), 0)), eFFHDataType))

            'Zeile übertragen
            dtFFH.Rows.Add(drFFH)

            'Progress
            _NumWorkDone += 1
            ' DoEvents lets the form process a click on its cancel button, which is the only way
            ' _WorkState can change to CancelQuestioned between rows.
            If Not _Progress Is Nothing Then
                _Progress.Value = _NumWorkDone
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        'SpalteNameMemo erstellen
        lstSpalteNameMemo.Add("Merkmal_Info")

        'Step 2: Daten speichern
        If dtFFH.Rows.Count > 0 Then
            ' The output format follows the file extension, compared case-insensitively. Any other
            ' extension writes nothing, and the missing file then makes the export count as
            ' failed.
            Select Case System.IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".xlsx", ".ods"
                    _App.NetObjects.Access.DataTableToExcelFile(dtFFH, FileName, "FFH-Bewertungen", Nothing)
                Case ".mdb" 'NICHT MEHR UNTERSTÜTZT
                    _App.NetObjects.Access.DataTableToAccessFile(dtFFH, FileName, "FFH_Bewertungen", Nothing, lstSpalteNameMemo, False)
            End Select

        End If
        ' Releases the output table and collects garbage before checking the result, since the
        ' table can be large.
        If Not dtFFH Is Nothing Then
            dtFFH.Dispose()
            dtFFH = Nothing
        End If
        System.GC.Collect()

        'Step 4: Abschließende Arbeiten
        If System.IO.File.Exists(FileName) Then success = True

        ' Success is judged only by whether the file exists. Both branches reset the state and
        ' raise WorkDone, and the failure branch additionally deletes the file.
        If success Then
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        Else
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        End If

        Return success
    End Function

#Region " Progress Events "

    ''' <summary>
    ''' Pauses the taskbar progress while the question is open. A Yes only sets CancelQuestioned and
    ''' closes the form; the actual stop happens in DoExport before its next row.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        Else
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the form's progress on the taskbar, treating the reported value as a percentage out
    ''' of 100.
    ''' </summary>
    Private Sub _Progress_Progress(ByVal value As Single) Handles _Progress.Progress
        TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

End Class
