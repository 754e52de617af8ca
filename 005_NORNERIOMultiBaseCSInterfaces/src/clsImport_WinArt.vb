' Imports one group of WinArt files into the observation database: StartImport checks the loaded
' files and takes the first observation table, then ImportData turns each row into a
' clsMultiImport_Beobachtung and hands it to a buffered clsMultiImport writer. While rows are
' mapped, the GetGUID_* helpers turn observer, collection, literature and origin texts into GUIDs,
' creating master records when the database has none and caching results in per-instance
' dictionaries. Application and Properties must be set before StartImport. A cancel click on the
' progress form only changes _WorkState; the row loop checks it, flushes what it already queued
' and raises WorkCanceled, otherwise WorkDone follows the final flush.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Importklasse für das Dateigruppen-Format (WinArt2-Format)
''' </summary>
Public Class clsImport_WinArt
    Inherits Object

#Region "Declarations"

    ''' <summary>
    ''' Raised at the end of ImportData after the final flush and after the progress form is closed,
    ''' when the state has not already been reset to NoImport.
    ''' </summary>
    Public Event WorkDone()

    ''' <summary>
    ''' Raised from inside the row loop after a confirmed cancel, once the rows queued so far have
    ''' been flushed and the progress form is closed.
    ''' </summary>
    Public Event WorkCanceled()

    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the cancel button. It is only
    ''' created when ShowProgress is True, so every use checks for Nothing or uses ?. first.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress
    Private _App As clsApplication
    ''' <summary>
    ''' Trimmed by the GUID_User setter and copied onto every imported observation.
    ''' </summary>
    Private _GUID_User As String = ""
    ''' <summary>
    ''' Trimmed by the GUID_Import setter and copied onto each observation and onto every observer,
    ''' collection and origin record this class creates.
    ''' </summary>
    Private _GUID_Import As String = ""
    Private _Properties As clsImport_WinArt_Properties = Nothing
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Set by StartImport to "ART" or "Artname"; ImportData reads the species text from this column
    ''' in every row.
    ''' </summary>
    Private _ColumnName_Art As String = ""
    Private _MultiImport As clsMultiImport = Nothing
    Private _MultiImport_Beobachtung As clsMultiImport_Beobachtung = Nothing
    ''' <summary>
    ''' Translates WinArt code texts (tolerance, biotope, count details, evidence, behaviour) into
    ''' ids and extra fields on a clsWinArtData per row.
    ''' </summary>
    Private _Mapping As clsMapping_WinArt = New clsMapping_WinArt
    ''' <summary>
    ''' Key is the species text cut before any "(" and trimmed. Value is ID_Art as text, or "-1"
    ''' when ArtFromString found nothing, so each distinct name is looked up only once. None of the
    ''' caches is cleared in StartImport, so they last for the life of the instance.
    ''' </summary>
    Private _Mapping_Arten_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)
    ''' <summary>
    ''' Key is the raw name code from the file, trimmed and lower-cased. The observer and determiner
    ''' columns share this cache.
    ''' </summary>
    Private _Mapping_Beobachter_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private _Mapping_Sammlung_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by the WinArt literature number. An entry is only added when a GUID was found or a new
    ''' record stored, so failed numbers are tried again on their next row.
    ''' </summary>
    Private _Mapping_Literatur_Founded As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Snapshot of tblDaten GUIDs taken at the start of ImportData. Each newly imported GUID is
    ''' appended, so a second row with the same GUID in the file counts as already present.
    ''' </summary>
    Private _List_GUID_Daten As List(Of String) = Nothing
    ''' <summary>
    ''' Snapshot of trash GUIDs. Rows whose GUID appears here are skipped like existing ones.
    ''' </summary>
    Private _List_GUID_Trash As List(Of String) = Nothing
    ''' <summary>
    ''' Snapshot of tblDeletedRecords GUIDs. Rows with these GUIDs are skipped so that removed
    ''' observations are not brought back.
    ''' </summary>
    Private _List_GUID_Deleted As List(Of String) = Nothing
    ''' <summary>
    ''' Runs NoImport to InProgress (ImportData), then to CancelQuestioned (confirmed cancel), then
    ''' back to NoImport. StartImport refuses to run unless the state is NoImport.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    Private _CancelQuery As Boolean = False
    ''' <summary>
    ''' Cleared at each StartImport. Each entry carries _ImportState.IndexDaten_Current as its row
    ''' reference.
    ''' </summary>
    Private _ImportErrors As List(Of Standard.Components.clsLogItem) = New List(Of Standard.Components.clsLogItem)
    ''' <summary>
    ''' Replaced by a new instance at each StartImport, so a reference taken from ImportStat before
    ''' that keeps the previous statistics.
    ''' </summary>
    Private _ImportState As clsImportStat = New clsImportStat

#End Region 'Declarations

#Region "Properties"

    ''' <summary>
    ''' Gibt an, ob die Import-Form angezeigt werden soll
    ''' </summary>
    Public Property ShowProgress() As Boolean = True

    ''' <summary>
    ''' Created on first use and then reused across imports on this instance. Inserts are buffered
    ''' and written every 100 rows, so Flush is needed to write the remainder. _App must be set
    ''' before first access.
    ''' </summary>
    Private ReadOnly Property MultiImport() As clsMultiImport
        Get
            If _MultiImport Is Nothing Then
                _MultiImport = New clsMultiImport(_App)
                _MultiImport.FlushIntervall_MultiInsert = 100
            End If

            Return _MultiImport
        End Get
    End Property

    ''' <summary>
    ''' Returns the table of the first file whose DataType matches, or Nothing if no such file
    ''' exists. _Properties must not be Nothing.
    ''' </summary>
    Private ReadOnly Property DataTable(ByVal DataType As clsWinArtFile.eDataType) As DataTable
        Get
            For Each File As clsWinArtFile In _Properties.Files
                If File.DataType = DataType Then
                    Return File.DataTable
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Die Eigenschaften des Importes
    ''' </summary>
    Public Property Properties() As clsImport_WinArt_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsImport_WinArt_Properties)
            _Properties = value
        End Set
    End Property

    ''' <summary>
    ''' Die Importfehler
    ''' </summary>
    Public ReadOnly Property ImportErrors() As List(Of Standard.Components.clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property

    ''' <summary>
    ''' Die Importstatistik
    ''' </summary>
    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property

    ''' <summary>
    ''' Der aktuell angemeldete Benutzer
    ''' </summary>
    Public Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            ' The value must not be Nothing, since Trim is called on it before storing.
            _GUID_User = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Die Import-GUID
    ''' </summary>
    Public Property GUID_Import() As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            ' Trimmed like GUID_User. The GetGUID_* helpers read this property when they create
            ' records.
            _GUID_Import = value.Trim()
        End Set
    End Property

    ''' <summary>
    ''' Stellt das Objekt der NORNERIO.MultiBaseCS.BaseClasses-Hauptklasse zur Verfügung
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' While this is anything other than NoImport, StartImport returns Cancel without doing any
    ''' work.
    ''' </summary>
    Public Property WorkState() As clsEnums.eImportState
        Get
            Return _WorkState
        End Get
        Set(value As clsEnums.eImportState)
            _WorkState = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the current statistics object, which StartImport replaces, so the value is only
    ''' meaningful after a start.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _ImportState.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _ImportState.NumDone
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Runs the checks in order (state, files, observation row count, table present, table not
    ''' empty, species column). Each failure shows a message and returns Cancel. After that it runs
    ''' ImportData on the calling thread and returns Successful even when the user cancelled partway
    ''' through; callers tell the two apart by WorkDone or WorkCanceled.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Dim NumRows As Integer

        ' Errors and statistics are reset before any check, so even a refused start clears the
        ' results of the previous run.
        _ImportErrors.Clear()
        _ImportState = New clsImportStat

        'Prüfungen durchführen, ob Import starten kann
        If _WorkState <> clsEnums.eImportState.NoImport Then
            'Import zur Zeit nicht möglich
            Return clsEnums.eImportResult.Cancel
        End If

        ' _Properties must be set; an empty file list stops the import before any database work is
        ' done.
        If _Properties.Files.Count = 0 Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If

        ' Records whether the database already had an open transaction when the import started.
        _ImportState.UseTransaction = _App.Database.HasTransaction

        If _App.Database.HasTransaction = False Then
            If _ImportState.UseTransaction = True Then _App.Database.BeginTransaction()
        End If

        ' Only files of type Beobachtungen add rows; the other types serve as lookup sources for
        ' the helpers. For example, two observation files with 120 and 30 records give NumRows
        ' 150.
        NumRows = 0
        For Each FileEnumerator As clsWinArtFile In _Properties.Files
            Select Case FileEnumerator.DataType
                Case clsWinArtFile.eDataType.Beobachtungen
                    NumRows += FileEnumerator.RecordCount

                Case Else
                    'Ignorieren
            End Select
        Next

        If NumRows = 0 Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If

        ' Only the first observation file's table is imported, so NumRows can be larger than the
        ' rows actually walked.
        _DataTable = DataTable(clsWinArtFile.eDataType.Beobachtungen)
        If _DataTable Is Nothing Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die Daten konnte nicht eingelesen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        If _DataTable.Rows.Count = 0 Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If

        _ColumnName_Art = ""
        ' "ART" takes precedence; "Artname" is only used when "ART" is missing.
        If _DataTable.Columns.Contains("ART") = True Then _ColumnName_Art = "ART"
        If _ColumnName_Art = "" Then
            If _DataTable.Columns.Contains("Artname") = True Then _ColumnName_Art = "Artname"
        End If

        If _ColumnName_Art.Trim = "" Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es keine Spalte für die Artangabe vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If

        ' The statistics target is the summed record count of all observation files.
        ImportStat.NumToWork = NumRows

        ' The progress maximum set here is NumToWork; ImportData later resets it to the row count
        ' of the table it actually walks.
        If ShowProgress = True Then
            'ProgressBar anzeigen
            _Progress = New Standard.Components.Forms.frmProgress(False)

            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden importiert... Bitte warten..."

                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        'Import durchführen
        ImportData()

        ' Reached after ImportData returns, whether it finished or stopped on cancel.
        Return clsEnums.eImportResult.Successful
    End Function

    ''' <summary>
    ''' Processes rows in table order. Rows whose supplied GUID is already known are skipped and
    ''' counted. Every other row is mapped column by column onto a new observation, added to
    ''' MultiImport, and counted through WorkStep. A final Flush writes the buffered rest. Each
    ''' column is read only if it exists, so files without a column simply leave that field unset.
    ''' </summary>
    Private Sub ImportData()
        Dim WinArtData As clsWinArtData
        Dim Art As clsArt
        Dim StrText As String
        Dim StrGUID As String
        Dim LongValue As Integer
        Dim LongValue_rw As Integer
        Dim LongValue_ho As Integer
        Dim QuadrantRaster As Integer
        Dim QuadrantZusatz As Integer
        Dim StrParts() As String
        Dim ErrorFound As Boolean
        Dim Datum As Date
        Dim Jahr As Integer
        Dim Monat As Integer
        Dim Tag As Integer
        Dim ColumnName As String

        ' Set before the loop so the cancel handler and StartImport's guard see a running import.
        _WorkState = clsEnums.eImportState.InProgress

        ' The three GUID lists are loaded once up front, so the per-row duplicate checks are
        ' in-memory list searches rather than database queries.
        _List_GUID_Daten = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblDaten", "GUID_Daten")
        _List_GUID_Trash = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblTrash", "GUID_Daten")
        _List_GUID_Deleted = _App.NetObjects.Functions.GetAllGUIDValues(_App, "tblDeletedRecords", "GUID_DR")

        If _Progress Is Nothing = False Then
            With _Progress
                .Value = 0
                .MinValue = 0
                ' From here on the progress maximum matches the rows this loop walks.
                .MaxValue = _DataTable.Rows.Count
                .InfoText = "WinArt-Daten werden importiert... Bitte warten..."
            End With
        End If

        ' One clsArt instance serves every species lookup in the loop.
        Art = New clsArt(_App)

        For Each Row As DataRow In _DataTable.Rows
            ' Cancel is only checked at the start of each row, so the current row always finishes
            ' before cancelling takes effect.
            If _WorkState = clsEnums.eImportState.CancelQuestioned Then
                'Bereits übernommene Daten schreiben, die restlichen Daten werden nicht importiert
                MultiImport.Flush()
                _WorkState = clsEnums.eImportState.NoImport

                If _Progress Is Nothing = False Then
                    _Progress?.CloseProgress()
                    _Progress?.Dispose()
                    _Progress = Nothing
                End If

                RaiseEvent WorkCanceled()

                _DataTable?.Dispose()
                _DataTable = Nothing

                Exit Sub
            End If

            'Initialisieren
            ErrorFound = False

            'GUID ermitteln
            StrGUID = ""
            ' When both columns exist, GUID_Daten wins because it is read second.
            If _DataTable.Columns.Contains("GUID") = True Then StrGUID = Standard.Components.clsGlobalFunctions.NZ(Row("GUID"), "")
            If _DataTable.Columns.Contains("GUID_Daten") = True Then StrGUID = Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Daten"), "")

            ' Only GUIDs supplied by the file are checked against existing and deleted records;
            ' rows without one always get a fresh random GUID.
            If StrGUID.Trim <> "" Then
                'Vorhandene Kartierung testen
                If ExistsBeobachtung(StrGUID) = True Then
                    'Die Datei ist bereits importiert und befindet sich in der Datenbank oder dem Papierkorb
                    ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(StrGUID))
                    'Als verarbeitet kennzeichnen
                    _ImportState.WorkStep(False, False)

                    ' Skipped rows move the bar by setting Value from NumDone, whereas imported
                    ' rows use PerformStep.
                    If _Progress Is Nothing = False Then _Progress.Value = _ImportState.NumDone

                    Continue For
                ElseIf IsDeletedBeobachtung(StrGUID) = True Then
                    'Die Datei ist bereits importiert, dann jedoch entfernt worden und befindet sich nicht in der Datenbank
                    ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(StrGUID))
                    'Als verarbeitet kennzeichnen
                    _ImportState.WorkStep(False, False)

                    If _Progress Is Nothing = False Then _Progress.Value = _ImportState.NumDone

                    Continue For
                End If
            Else
                'Neue GUID erzeugen
                StrGUID = System.Guid.NewGuid.ToString
            End If

            'Neue Kartierung importieren und vorbereiten
            _List_GUID_Daten.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(StrGUID))

            ' A fresh observation object per row; it is released again after being handed to
            ' MultiImport.
            _MultiImport_Beobachtung = New clsMultiImport_Beobachtung(_App, StrGUID)

            With _MultiImport_Beobachtung
                ' The first call may store a new origin record; later rows reuse the GUID that
                ' GetGUID_Herkunft saved into _Properties.
                .GUID_Herkunft = GetGUID_Herkunft()
                .ID_Kategorie = _Properties.ID_Kategorie
                .Flag_LastImport = True
                .GUID_Datenbankherkunft = "{87B88A15-E9DB-4024-8984-6BA3865F5A5D}"
                .GUID_Import = _GUID_Import
                .GUID_User = _GUID_User
            End With

            ' Up to four location texts are appended in this fixed order: ORTSNAME, ORTLOKAL,
            ' ORTLOKAL2, KO_BEZ.
            If _DataTable.Columns.Contains("ORTSNAME") = True Then _MultiImport_Beobachtung.Add_Ortsbezeichnung(GetRowItemValue(Row, "ORTSNAME"))
            If _DataTable.Columns.Contains("ORTLOKAL") = True Then _MultiImport_Beobachtung.Add_Ortsbezeichnung(GetRowItemValue(Row, "ORTLOKAL"))
            If _DataTable.Columns.Contains("ORTLOKAL2") = True Then _MultiImport_Beobachtung.Add_Ortsbezeichnung(GetRowItemValue(Row, "ORTLOKAL2"))
            If _DataTable.Columns.Contains("KO_BEZ") = True Then _MultiImport_Beobachtung.Add_Ortsbezeichnung(GetRowItemValue(Row, "KO_BEZ"))
            If _DataTable.Columns.Contains("KREIS") = True Then _MultiImport_Beobachtung.Region = GetRowItemValue(Row, "KREIS")

            'Koordinate ergänzen
            LongValue_rw = 0
            If _DataTable.Columns.Contains("GK_R") = True Then
                ' Dots become commas and the text is cut to 7 characters before parsing. For
                ' example, "3456789.12" becomes "3456789,12", then "3456789", which gives 3456789.
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("GK_R"), "").ToString.Replace(".", ",")
                If StrText.Length > 7 Then StrText = StrText.Substring(0, 7)

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText) = True Then
                    LongValue_rw = CInt(StrText)

                    ' Six-digit values are scaled to seven digits. For example, 345678 lies
                    ' between 200000 and 999999 and becomes 3456780. The bounds are exclusive, so
                    ' 200000 and 999999 themselves stay unchanged.
                    If LongValue_rw > 200000 And LongValue_rw < 999999 Then LongValue_rw *= 10
                End If
            End If

            ' The northing is parsed and scaled exactly like the easting.
            LongValue_ho = 0
            If _DataTable.Columns.Contains("GK_H") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("GK_H"), "").ToString.Replace(".", ",")
                If StrText.Length > 7 Then StrText = StrText.Substring(0, 7)

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText) = True Then
                    LongValue_ho = CInt(StrText)

                    If LongValue_ho > 200000 And LongValue_ho < 999999 Then LongValue_ho *= 10
                End If
            End If

            ' The leading digit of the seven-digit easting picks the reference code passed to
            ' SetNewFundpunkt. For example, 3456780 falls between 3000000 and 4000000 and uses
            ' 31467. Values on an exact million boundary, or outside 2000000–6000000, go to the
            ' error branch.
            If LongValue_rw <> 0 And LongValue_ho <> 0 Then
                If LongValue_rw > 2000000 And LongValue_rw < 3000000 Then
                    _MultiImport_Beobachtung.SetNewFundpunkt(LongValue_rw, LongValue_ho, 31466, BaseClasses.clsEnums.eToleranz.Genau)
                ElseIf LongValue_rw > 3000000 And LongValue_rw < 4000000 Then
                    _MultiImport_Beobachtung.SetNewFundpunkt(LongValue_rw, LongValue_ho, 31467, BaseClasses.clsEnums.eToleranz.Genau)
                ElseIf LongValue_rw > 4000000 And LongValue_rw < 5000000 Then
                    _MultiImport_Beobachtung.SetNewFundpunkt(LongValue_rw, LongValue_ho, 31468, BaseClasses.clsEnums.eToleranz.Genau)
                ElseIf LongValue_rw > 5000000 And LongValue_rw < 6000000 Then
                    _MultiImport_Beobachtung.SetNewFundpunkt(LongValue_rw, LongValue_ho, 31469, BaseClasses.clsEnums.eToleranz.Genau)
                Else
                    ' The row is still imported without a location; the log entry keeps both
                    ' values for the user.
                    _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current,
                                                                         "Koordinate",
                                                                         "RW: " & LongValue_rw & ", HW: " & LongValue_ho,
                                                                         "Keine gültige Koordinate",
                                                                         0,
                                                                         True))
                    ErrorFound = True
                End If
            Else
                'Quadrant?
                StrText = ""
                If _DataTable.Columns.Contains("QUADR") = True Then StrText = Standard.Components.clsGlobalFunctions.NZ(Row("QUADR"), "")

                If StrText.Trim <> "" Then
                    'Quadrant in MTB/Q und Zusatz trennen
                    StrParts = StrText.Split("-"c)
                    QuadrantRaster = 0
                    QuadrantZusatz = 0
                    If StrParts.Length > 0 Then
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrParts(0)) = True Then
                            QuadrantRaster = CInt(StrParts(0))
                        End If
                    End If
                    If StrParts.Length > 1 Then
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrParts(1)) = True Then
                            QuadrantZusatz = CInt(StrParts(1))
                        End If
                    End If

                    If QuadrantRaster > 0 Then
                        _MultiImport_Beobachtung.SetNewFundpunktTK25(QuadrantRaster, CStr(QuadrantZusatz))
                    Else
                        _ImportErrors.Add(New Standard.Components.clsLogItem(_ImportState.IndexDaten_Current,
                                                                             "Raster",
                                                                             StrText,
                                                                             "Kein gültiges MTB / MTBQ",
                                                                             0,
                                                                             True))
                        ErrorFound = True
                    End If
                End If
            End If

            ' Units and question marks are removed first. For example, "130-160m" becomes
            ' "130-160": the range is kept as a remark followed by a blank line, and Hoehe takes
            ' the upper value 160. "250m?" becomes "250" and gives Hoehe 250.
            If _DataTable.Columns.Contains("HOEHE") = True Then
                'Z.B. 130-160
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("HOEHE"), "").ToString

                StrText = StrText.Replace("m", "")
                StrText = StrText.Replace("?", "")
                If StrText.Contains("-") = True Then
                    StrParts = StrText.Split("-"c)
                    _MultiImport_Beobachtung.Add_Bemerkung("Höhe: " & StrText, "")
                    _MultiImport_Beobachtung.Add_Leerzeile_Bemerkung()

                    If StrParts.Length > 1 Then
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrParts(1)) = True Then
                            _MultiImport_Beobachtung.Hoehe = CInt(StrParts(1))
                        End If
                    End If
                Else
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText) = True Then
                        _MultiImport_Beobachtung.Hoehe = CInt(StrText)
                    End If
                End If
            End If

            'Jahr
            ColumnName = ""
            ' JAHR is accepted only between 1000 and the current year; a parsed DATUM value below
            ' overwrites it.
            If ColumnName = "" And _DataTable.Columns.Contains("JAHR") = True Then ColumnName = "JAHR"

            If ColumnName.Trim <> "" Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row(ColumnName), "").ToString

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText) = True Then
                    If CInt(StrText) > 999 And CInt(StrText) <= Now().Year Then _MultiImport_Beobachtung.Jahr = CInt(StrText)
                End If
            End If

            'Datum
            ColumnName = ""
            ' DATUM takes precedence over BEO_DATUM.
            If ColumnName = "" And _DataTable.Columns.Contains("DATUM") = True Then ColumnName = "DATUM"
            If ColumnName = "" And _DataTable.Columns.Contains("BEO_DATUM") = True Then ColumnName = "BEO_DATUM"

            If ColumnName.Trim <> "" Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row(ColumnName), "").ToString

                ' Strips a midnight time part. For example, "12.05.1998 00:00:00" becomes
                ' "12.05.1998" before parsing into date, month and year.
                StrText = StrText.Replace("00:00:00", "").Trim

                If Standard.Components.clsGlobalFunctions.GetDateFromString(StrText, Datum, Jahr, Monat, Tag) = True Then
                    _MultiImport_Beobachtung.Datum = Datum
                    _MultiImport_Beobachtung.Monat = Monat
                    _MultiImport_Beobachtung.Jahr = Jahr
                End If

                ' Texts with a dash or colon, such as ranges or remaining times, are also kept
                ' verbatim as a remark, whether or not they parsed.
                If StrText.Contains("-") = True Or StrText.Contains(":") = True Then
                    _MultiImport_Beobachtung.Add_Bemerkung("Datum: " & StrText, "")
                End If
            End If

            'Erstellungsdatum
            If _DataTable.Columns.Contains("ERFDATUM") = True Then
                ' The entry date is never stored as a field, only as a remark formatted
                ' dd.MM.yyyy.
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("ERFDATUM"), "").ToString

                If Standard.Components.clsGlobalFunctions.GetDateFromString(StrText, Datum, Jahr, Monat, Tag) = True Then
                    _MultiImport_Beobachtung.Add_Bemerkung("Erstellungsdatum: " & Datum.ToString("dd.MM.yyyy"), "")
                End If
            End If

            'Bemerkung
            If _DataTable.Columns.Contains("BEMERKUNG") = True Then _MultiImport_Beobachtung.Add_Bemerkung(GetRowItemValue(Row, "BEMERKUNG"), "")
            ' BEMERKUNG and KOMMENT are each added as separate remarks when their columns exist.
            If _DataTable.Columns.Contains("KOMMENT") = True Then _MultiImport_Beobachtung.Add_Bemerkung(GetRowItemValue(Row, "KOMMENT"), "")

            'Art
            StrText = Standard.Components.clsGlobalFunctions.NZ(Row(_ColumnName_Art), "").ToString.Trim

            ' The full text, brackets included, goes into Merkmal and Erfassungsname; Merkmal is
            ' overwritten later with the row index.
            _MultiImport_Beobachtung.Merkmal = StrText
            _MultiImport_Beobachtung.Erfassungsname = StrText

            ' Cuts the text at the first "(". For example, "Bufo bufo (L.)" becomes "Bufo bufo",
            ' which is used as the lookup key after trimming.
            If StrText.Contains("(") = True Then StrText = StrText.Substring(0, StrText.IndexOf("("))
            ' A cache miss triggers one ArtFromString lookup in the import category; the result is
            ' stored either way, so unknown names are not searched again.
            If _Mapping_Arten_Founded.ContainsKey(StrText.Trim) = False Then
                'Neue Art prüfen und ggf. in Verzeichnis aufnehmen
                If Art.ArtFromString(StrText, _Properties.ID_Kategorie, False) = True Then
                    _Mapping_Arten_Founded.Add(StrText.Trim, CStr(Art.ID_Art))
                Else
                    _Mapping_Arten_Founded.Add(StrText.Trim, CStr(-1))
                End If
            End If

            ' -1 marks an unknown species, which is imported as a dummy species carrying the cut
            ' name.
            If CDbl(_Mapping_Arten_Founded.Item(StrText.Trim)) = -1 Then
                'Art ist unbekannt
                _MultiImport_Beobachtung.SetDummyArt(_Properties.ID_Kategorie, StrText)
            Else
                'Art ist gefunden
                _MultiImport_Beobachtung.ID_Art = CInt(_Mapping_Arten_Founded.Item(StrText.Trim))
            End If

            'Beobachter
            ColumnName = ""
            ' BEOBACHT takes precedence over SAMMLER as the observer source.
            If ColumnName = "" AndAlso _DataTable.Columns.Contains("BEOBACHT") = True Then ColumnName = "BEOBACHT"
            If ColumnName = "" AndAlso _DataTable.Columns.Contains("SAMMLER") = True Then ColumnName = "SAMMLER"

            If ColumnName.Trim <> "" Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row(ColumnName), "").ToString.Trim

                _MultiImport_Beobachtung.GUID_Beobachter = GetGUID_Beobachter(StrText)
            End If

            'Literatur
            ColumnName = ""
            If ColumnName = "" AndAlso _DataTable.Columns.Contains("LIT") = True Then ColumnName = "LIT"

            If ColumnName.Trim <> "" Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row(ColumnName), "").ToString.Trim
                ' Only numeric literature numbers are resolved; other texts leave GUID_Literatur
                ' unset.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText) = True Then
                    _MultiImport_Beobachtung.GUID_Literatur = GetGUID_Literatur(CInt(StrText))
                End If
            End If

            'Bestimmer
            If _DataTable.Columns.Contains("BESTIMMER") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("BESTIMMER"), "").ToString.Trim

                ' The determiner is resolved through the same name lookup and cache as the
                ' observer.
                _MultiImport_Beobachtung.GUID_Bestimmer = GetGUID_Beobachter(StrText)
            End If

            'Sammlung
            If _DataTable.Columns.Contains("KOLLEKTION") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("KOLLEKTION"), "").ToString.Trim

                _MultiImport_Beobachtung.GUID_Sammlung = GetGUID_Sammlung(StrText)
            End If

            'Anzahl (gesamt)
            If _DataTable.Columns.Contains("ANZAHL") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("ANZAHL"), "").ToString.Trim

                ' The total count is passed as text; a range from ANZSPEZ can set the count again
                ' after the mapping step.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then _MultiImport_Beobachtung.SetNewAnzahl(StrText.Trim)
            End If

            'Anzahl männlich
            If _DataTable.Columns.Contains("MAENNL") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("MAENNL"), "").ToString.Trim

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then _MultiImport_Beobachtung.AnzahlMaennlich = CInt(StrText.Trim)
            End If
            'Anzahl weiblich
            If _DataTable.Columns.Contains("WEIBL") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("WEIBL"), "").ToString.Trim

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then _MultiImport_Beobachtung.AnzahlWeiblich = CInt(StrText.Trim)
            End If

            'Anzahl adult
            If _DataTable.Columns.Contains("ADULT") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("ADULT"), "").ToString.Trim

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then
                    _MultiImport_Beobachtung.Add_AnzahlDetails("adult: " & StrText.Trim)
                    ' Adult and juvenile counts are written both as a details text and as a
                    ' numeric field.
                    _MultiImport_Beobachtung.AnzahlAdult = CInt(StrText.Trim)
                End If
            End If
            'Anzahl juvenil
            If _DataTable.Columns.Contains("JUVENIL") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("JUVENIL"), "").ToString.Trim

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then
                    _MultiImport_Beobachtung.Add_AnzahlDetails("juvenil: " & StrText.Trim)
                    _MultiImport_Beobachtung.AnzahlJuvenil = CInt(StrText.Trim)
                End If
            End If
            'Anzahl immatur
            If _DataTable.Columns.Contains("IMMAT") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("IMMAT"), "").ToString.Trim

                ' Immature counts exist only as a details text; there is no numeric field for them
                ' here.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True Then _MultiImport_Beobachtung.Add_AnzahlDetails("immatur: " & StrText.Trim)
            End If
            'Laich
            If _DataTable.Columns.Contains("LAICH") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("LAICH"), "").ToString.Trim

                ' Zero values for spawn and larvae are left out of the details text.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True And StrText.Trim <> "0" Then _MultiImport_Beobachtung.Add_AnzahlDetails("Laich: " & StrText.Trim)
            End If
            'Larven
            If _DataTable.Columns.Contains("LARVEN") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("LARVEN"), "").ToString.Trim

                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(StrText.Trim) = True And StrText.Trim <> "0" Then _MultiImport_Beobachtung.Add_AnzahlDetails("Larven: " & StrText.Trim)
            End If
            'Zustand
            If _DataTable.Columns.Contains("ZUSTAND") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("ZUSTAND"), "").ToString.Trim

                If StrText.Trim <> "" Then _MultiImport_Beobachtung.Add_AnzahlDetails("Zustand: " & StrText)
            End If

            'Quelle
            If _DataTable.Columns.Contains("QUELLE") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("QUELLE"), "").ToString.Trim

                ' The source text is only set when non-empty.
                If StrText.Trim <> "" Then _MultiImport_Beobachtung.Quelle = StrText
            End If

            'Anzahl etc. setzen
            WinArtData = New clsWinArtData

            If _DataTable.Columns.Contains("TOLERANZ") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("TOLERANZ"), "").ToString

                ' Uses the category of the species already resolved above, so the species step
                ' must stay before this one.
                If StrText.Trim <> "" Then _Mapping.Set_MBCS_Toleranz(StrText, _App.NetObjects.ArtData.ArtData(_MultiImport_Beobachtung.ID_Art).ID_Kategorie, Properties.ImportMode, WinArtData)
            End If

            If _DataTable.Columns.Contains("BIOTOP") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("BIOTOP"), "").ToString

                If StrText.Trim <> "" Then _Mapping.Set_MBCS_Biotop(StrText, WinArtData)
            End If

            If _DataTable.Columns.Contains("SCHU_GEB") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("SCHU_GEB"), "").ToString

                If StrText.Trim <> "" Then WinArtData.Zusatzfeld_Schutzgebiet = StrText
            End If

            If _DataTable.Columns.Contains("ANZSPEZ") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("ANZSPEZ"), "").ToString.Trim

                ' Count specifics are mapped with the species category, like tolerance, and can
                ' yield count details and a min/max range.
                If StrText.Trim <> "" Then _Mapping.Set_MBCS_AnzahlDetails(StrText, _App.NetObjects.ArtData.ArtData(_MultiImport_Beobachtung.ID_Art).ID_Kategorie, Properties.ImportMode, WinArtData)
            End If

            If _DataTable.Columns.Contains("NACHWEIS") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("NACHWEIS"), "").ToString

                ' NACHWEIS and METODE go through the same mapper; the last argument is False for
                ' the evidence column and True for the method column.
                If StrText.Trim <> "" Then _Mapping.Set_MBCS_Nachweistyp(StrText, Properties.ImportMode, WinArtData, False)
            End If

            If _DataTable.Columns.Contains("METODE") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("METODE"), "").ToString

                If StrText.Trim <> "" Then _Mapping.Set_MBCS_Nachweistyp(StrText, Properties.ImportMode, WinArtData, True)
            End If

            If _DataTable.Columns.Contains("VERH") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("VERH"), "").ToString

                If StrText.Trim <> "" Then _Mapping.Set_MBCS_Verhalten(StrText, Properties.ImportMode, WinArtData)
            End If

            If _DataTable.Columns.Contains("WIRT_PFL") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("WIRT_PFL"), "").ToString

                If StrText.Trim <> "" Then WinArtData.Zusatzfeld_Futterpflanze = StrText
            End If

            If _DataTable.Columns.Contains("UHRZEIT") = True Then
                StrText = Standard.Components.clsGlobalFunctions.NZ(Row("UHRZEIT"), "").ToString.Trim

                If StrText.Trim <> "" Then
                    ' A time is stored as a detail field only if IsDate accepts it, but any
                    ' non-empty text is kept as a remark.
                    If IsDate(StrText) = True Then WinArtData.Zusatzfeld_Uhrzeit = StrText
                    _MultiImport_Beobachtung.Add_Bemerkung("Uhrzeit: " & StrText, "")
                End If
            End If

            With _MultiImport_Beobachtung
                ' Count details from the mapping are appended after those gathered from the
                ' individual count columns.
                If WinArtData.AnzahlDetails.Trim <> "" Then .Add_AnzahlDetails(WinArtData.AnzahlDetails)

                ' Replaces the species text set earlier with the current row index.
                .Merkmal = CStr(_ImportState.IndexDaten_Current)
                .Biotop = WinArtData.Biotop
                .ID_Einheit = WinArtData.ID_Einheit
                .ID_Nachweistyp = WinArtData.ID_Nachweistyp
                .ID_Reproduktion = WinArtData.ID_Reproduktion
                .ID_Toleranz = WinArtData.ID_Toleranz
                .ID_Verhalten = WinArtData.ID_Verhalten
                .ID_GenauigkeitAnzahl = WinArtData.ID_GenauigkeitAnzahl
                .ID_Habitat = WinArtData.ID_Habitat
                .ID_Quartiertyp = WinArtData.ID_Quartiertyp
                .ID_Qualitaet = WinArtData.ID_Qualitaet

                ' A mapped range only replaces the count when its minimum is above zero.
                If WinArtData.Anzahl_Min > 0 Then .SetNewAnzahl(WinArtData.Anzahl_Min, WinArtData.Anzahl_Max, WinArtData.ID_GenauigkeitAnzahl)

                ' Each extra field is added as a detail only when non-empty; labelled details keep
                ' the WinArt field name as their label.
                If WinArtData.Zusatzfeld_Futterpflanze.Trim <> "" Then .Add_Detail(1, "", WinArtData.Zusatzfeld_Futterpflanze)
                If WinArtData.Zusatzfeld_Schutzgebiet.Trim <> "" Then .Add_Detail(0, "Schutzgebiet", WinArtData.Zusatzfeld_Schutzgebiet)
                If WinArtData.Zusatzfeld_Uhrzeit.Trim <> "" Then .Add_Detail(7, "", WinArtData.Zusatzfeld_Uhrzeit)
                If WinArtData.Zusatzfeld_Verhalten.Trim <> "" Then .Add_Detail(0, "Winart: Verhalten", WinArtData.Zusatzfeld_Verhalten)
                If WinArtData.Zusatzfeld_Toleranz.Trim <> "" Then .Add_Detail(0, "Winart: Toleranz", WinArtData.Zusatzfeld_Toleranz)
                If WinArtData.Zusatzfeld_AnzahlSpezifika.Trim <> "" Then .Add_Detail(0, "Winart: AnzahlSpezifika", WinArtData.Zusatzfeld_AnzahlSpezifika)
                If WinArtData.Zusatzfeld_Methode.Trim <> "" Then .Add_Detail(0, "Winart: Methode", WinArtData.Zusatzfeld_Methode)
                If WinArtData.Zusatzfeld_Nachweis.Trim <> "" Then .Add_Detail(0, "Winart: Nachweis", WinArtData.Zusatzfeld_Nachweis)
            End With

            'Daten hinzufügen
            If MultiImport.Add_Beobachtung(_MultiImport_Beobachtung) = True Then
                _ImportState.WorkStep(True, True)
            Else
                _ImportState.WorkStep(False, True)
            End If

            _MultiImport_Beobachtung = Nothing

            'Progress aktualisieren
            _Progress?.PerformStep()
        Next

        ' Writes the rows still in MultiImport's buffer after the last row; without it, up to 99
        ' rows could remain unwritten.
        MultiImport.Flush()

        'Fertig
        If _WorkState <> clsEnums.eImportState.NoImport Then
            'Import abschließen
            _WorkState = clsEnums.eImportState.NoImport

            ' Uses ?. because the form exists only when ShowProgress was set.
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing

            RaiseEvent WorkDone()
        End If

        ' Runs after both the finished path and an early state reset, releasing the table
        ' reference.
        _DataTable?.Dispose()
        _DataTable = Nothing
    End Sub

    ''' <summary>
    ''' Reads a field, turns DBNull into ValueIfNull (empty string by default), and trims the
    ''' result.
    ''' </summary>
    Private Function GetRowItemValue(ByVal oRow As DataRow, ByVal FieldName As String, Optional ByVal ValueIfNull As Object = "") As String
        Return Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName), ValueIfNull).ToString.Trim
    End Function

    ''' <summary>
    ''' Resolves a WinArt literature number to a GUID. It finds the row in the literature file,
    ''' takes its title, and searches tblLiteratur by trimmed title. If no match exists, it creates
    ''' a record from the row's fields. It returns "" for number 0, a missing file, row or title, or
    ''' a failed store.
    ''' </summary>
    Private Function GetGUID_Literatur(ID_Literatur As Integer) As String
        Dim Literatur As clsLiteratur
        Dim DataTable As DataTable
        Dim DataRows() As DataRow
        Dim Titel As String
        Dim GUIDText As String

        Titel = ""

        If ID_Literatur = 0 Then Return ""

        If _Mapping_Literatur_Founded.ContainsKey(ID_Literatur) = False Then
            'Hier muss die Literatur-Datei durchsucht werden
            DataTable = Me.DataTable(clsWinArtFile.eDataType.Literatur)
            If DataTable Is Nothing Then Return ""

            ' The filter compares the LIT column numerically. For example, number 12 gives
            ' "LIT=12"; only the first matching row is used.
            DataRows = DataTable.Select("LIT=" & ID_Literatur)
            If DataRows.Length = 0 Then Return ""

            Titel = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("TITEL"), "").ToString.Trim
            If Titel.Trim = "" Then Return ""

            'Suchen
            Select Case _App.Database.DBMS
                ' Access and SQL Server Compact compare upper-cased text; SQL Server and
                ' PostgreSQL cast the title to varchar(MAX) first; other systems compare the
                ' trimmed title. Single quotes are doubled in every variant.
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact,
                    Standard.BaseClasses.Enums.eDBMS.eAccess
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Literatur", "tblLiteratur", "LTRIM(RTRIM(UPPER(Titel))) LIKE UPPER('" & Titel.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer,
                    Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Literatur", "tblLiteratur", "LTRIM(RTRIM(CAST(Titel AS varchar(MAX)))) LIKE '" & Titel.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Literatur", "tblLiteratur", "LTRIM(RTRIM(Titel)) LIKE '" & Titel.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select

            If GUIDText.Trim = "" Then
                'Hier muss die Literatur gespeichert werden
                Literatur = New clsLiteratur(_App)

                With Literatur
                    .Titel = Titel

                    If DataRows(0).Table.Columns.Contains("AUTOR") = True Then
                        .Autor = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("AUTOR"), "").ToString.Trim
                    End If

                    If DataRows(0).Table.Columns.Contains("ZEITSCHR") = True Then
                        .Zeitschrift = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("ZEITSCHR"), "").ToString.Trim
                    End If

                    If DataRows(0).Table.Columns.Contains("NUMMER") = True Then
                        .Heft = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("NUMMER"), "").ToString.Trim
                    End If

                    If DataRows(0).Table.Columns.Contains("SEITEN") = True Then
                        .Seiten = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("SEITEN"), "").ToString.Trim
                    End If

                    If DataRows(0).Table.Columns.Contains("VERLAG") = True Then
                        .Verlag = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("VERLAG"), "").ToString.Trim
                    End If

                    'Jahr
                    If DataRows(0).Table.Columns.Contains("JAHR") = True Then
                        ' A numeric year goes into Jahr; any other non-empty text is kept as
                        ' Jahrgang.
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("Jahr"), "")) = True Then
                            .Jahr = CInt(Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("Jahr"), 0))
                        Else
                            .Jahrgang = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("Jahr"), "").ToString.Trim
                        End If
                    End If

                    'Erscheinungsort
                    If DataRows(0).Table.Columns.Contains("ERSCHORT") = True Then
                        ' The place of publication has no field of its own and is written into
                        ' Vermerk.
                        If Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("ERSCHORT"), "").ToString.Trim <> "" Then
                            .Vermerk = "Erscheinungsort: " & Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("ERSCHORT"), "").ToString.Trim
                        End If
                    End If

                    ' The number is cached only when storing succeeds; otherwise the function
                    ' returns "".
                    If .Store = True Then
                        _Mapping_Literatur_Founded.Add(ID_Literatur, .GUID_Literatur)
                    End If
                End With
            Else
                _Mapping_Literatur_Founded.Add(ID_Literatur, GUIDText)
            End If
        End If

        If _Mapping_Literatur_Founded.ContainsKey(ID_Literatur) = False Then Return ""
        Return _Mapping_Literatur_Founded.Item(ID_Literatur)
    End Function

    ''' <summary>
    ''' Turns a name code into an observer GUID. If the address file has a row whose NAMECODE
    ''' matches, the name is built as "Nachname, Vorname", or the surname alone, with " Dr." added
    ''' for titles "dr" or "dr." (so N and V give "N, V Dr."). Otherwise the code itself is used.
    ''' The name is normalised, searched, and stored if absent.
    ''' </summary>
    Private Function GetGUID_Beobachter(BeobachterName As String) As String
        Dim Beobachter As clsBeobachter
        Dim DataTable As DataTable
        Dim DataRows() As DataRow
        Dim Vorname As String
        Dim Nachname As String
        Dim Anrede As String
        Dim Name As String
        Dim GUIDText As String

        Vorname = ""
        Nachname = ""
        Name = ""

        If BeobachterName.Trim = "" Then Return ""

        If _Mapping_Beobachter_Founded.ContainsKey(BeobachterName.Trim.ToLower) = False Then
            DataTable = Me.DataTable(clsWinArtFile.eDataType.Adressen)
            If DataTable Is Nothing = False Then
                ' The code is used as a LIKE pattern with doubled quotes, so wildcard characters
                ' inside it act as patterns.
                DataRows = DataTable.Select("NAMECODE LIKE '" & BeobachterName.Replace("'", "''") & "'")
                If DataRows.Length > 0 Then
                    Vorname = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("VORNAME"), "").ToString.Trim
                    Nachname = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("NNAME"), "").ToString.Trim
                    Anrede = Standard.Components.clsGlobalFunctions.NZ(DataRows(0)("ANREDE"), "").ToString.Trim

                    If Nachname.Trim <> "" Then Name = Nachname
                    If Nachname.Trim <> "" AndAlso Vorname.Trim <> "" Then Name = Nachname & ", " & Vorname

                    If Name.Trim <> "" Then
                        If Anrede.ToLower = "dr" OrElse Anrede.ToLower = "dr." Then Name &= " Dr."
                    End If
                End If
            End If
            ' If the address row gives no surname, or there is no row at all, the raw code becomes
            ' the observer name.
            If Name.Trim = "" Then Name = BeobachterName

            ' The name is normalised before both the search and the store, while the cache key
            ' stays the raw code.
            Name = _App.NetObjects.Functions.OptimizeBeobachterName(Name)

            'Suchen
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, Standard.BaseClasses.Enums.eDBMS.eAccess
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(UPPER(Beobachter))) LIKE UPPER('" & Name.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(Beobachter)) LIKE '" & Name.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select

            If GUIDText.Trim = "" Then
                'Speichern
                Beobachter = New clsBeobachter(_App)
                With Beobachter
                    .Beobachter = Name
                    .Vorname = Vorname
                    .Nachname = Nachname
                    .GUID_Import = GUID_Import

                    ' After a successful store, the observer combo data is refreshed so lists
                    ' elsewhere include the new entry; a failed store leaves the code uncached.
                    If .Store(False, False) = True Then
                        _Mapping_Beobachter_Founded.Add(BeobachterName.Trim.ToLower, .GUID_Beobachter)
                        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                    End If
                End With
            Else
                _Mapping_Beobachter_Founded.Add(BeobachterName.Trim.ToLower, GUIDText)
            End If
        End If

        If _Mapping_Beobachter_Founded.ContainsKey(BeobachterName.Trim.ToLower) = False Then Return ""
        Return _Mapping_Beobachter_Founded.Item(BeobachterName.Trim.ToLower)
    End Function

    ''' <summary>
    ''' Resolves a collection name to a GUID by searching tblSammlung and creating a record if
    ''' absent. The name is stored as given, while search and cache use the trimmed text, and the
    ''' cache key is also lower-cased.
    ''' </summary>
    Private Function GetGUID_Sammlung(SammlungName As String) As String
        Dim Sammlung As clsSammlung
        Dim GUIDText As String

        GUIDText = ""

        If SammlungName.Trim = "" Then Return ""

        If _Mapping_Sammlung_Founded.ContainsKey(SammlungName.Trim.ToLower) = False Then
            'Suchen
            Select Case _App.Database.DBMS
                ' Access and SQL Server Compact compare upper-cased text; other systems compare
                ' trimmed text as the database collation handles it.
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact,
                    Standard.BaseClasses.Enums.eDBMS.eAccess
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "LTRIM(RTRIM(UPPER(Sammlung))) LIKE UPPER('" & SammlungName.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    GUIDText = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "LTRIM(RTRIM(Sammlung)) LIKE '" & SammlungName.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select

            If GUIDText.Trim = "" Then
                'Speichern
                Sammlung = New clsSammlung(_App)
                With Sammlung
                    .Sammlung = SammlungName
                    .GUID_Import = GUID_Import

                    If .Store(False) = True Then
                        _Mapping_Sammlung_Founded.Add(SammlungName.Trim.ToLower, .GUID_Sammlung)
                        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
                    End If
                End With
            Else
                _Mapping_Sammlung_Founded.Add(SammlungName.Trim.ToLower, GUIDText)
            End If
        End If

        If _Mapping_Sammlung_Founded.ContainsKey(SammlungName.Trim.ToLower) = False Then Return ""
        Return _Mapping_Sammlung_Founded.Item(SammlungName.Trim.ToLower)
    End Function

    ''' <summary>
    ''' A GUID already set in the properties wins. Otherwise, a non-empty origin name is stored once
    ''' as a new record, and its GUID is written back into _Properties so later rows reuse it. With
    ''' neither set, "" is returned.
    ''' </summary>
    Private Function GetGUID_Herkunft() As String
        Dim Herkunft As clsHerkunft

        If _Properties.GUID_Herkunft.Trim <> "" Then
            Return _Properties.GUID_Herkunft
        End If

        If _Properties.Herkunft.Trim <> "" Then
            Herkunft = New clsHerkunft(_App, "")
            Herkunft.GUID_Import = GUID_Import

            With Herkunft
                .Herkunft = _Properties.Herkunft
                ' The remark carries the day of the import in dd.MM.yyyy form.
                .Bemerkung = "WinArt-Import vom " & Now.ToString("dd.MM.yyyy")

                If .Store(False) = True Then
                    _Properties.GUID_Herkunft = .GUID_Herkunft
                    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                End If
            End With

            ' If storing failed, this still returns the previous GUID_Herkunft value from the
            ' properties.
            Return _Properties.GUID_Herkunft
        End If

        Return ""
    End Function

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' The handler only sets CancelQuestioned after the user confirms; the row loop acts on it at
    ''' the start of the next row.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub

    ''' <summary>
    ''' A GUID counts as existing when it is in the live data list or the trash list; both
    ''' comparisons use the standard GUID format.
    ''' </summary>
    Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
        'In tblDaten nachsehen
        If _List_GUID_Daten.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) = True Then
            'Ist bereits als Kartierung vorhanden
            Return True
        End If

        'In tblTrash nachsehen
        If _List_GUID_Trash.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) = True Then
            'Ist bereits als Kartierung vorhanden
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checked only after ExistsBeobachtung returned False, so the row is logged as deleted only if
    ''' it is neither live nor in the trash.
    ''' </summary>
    Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean
        'In tblDeletedRecords nachsehen
        If _List_GUID_Deleted.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) = True Then
            'Ist bereits gelöscht worden und befindet sich nicht in der Datenbank
            Return True
        End If

        Return False
    End Function

#End Region 'Methods

End Class
