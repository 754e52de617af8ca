' Imports a single ringing-data file into the database, whether it arrives as text lines, CSV, an
' XLSX workbook or online XML. The checks run first: the path must exist, a checksum file must sit
' next to it, and no committed import may already carry the same name. Reader helpers then fill
' shared fields (_Lines, _LinesDataTable or the XML node iterator), and per-row methods turn each
' record into rows of empty-schema DataTables. Those tables are then bulk-written in a fixed
' order, lost rings are flagged, and the import record is committed. After the commit, queued
' update statements run and control and ring-stock lists are built.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums.eDBMS
Imports NORNERIO.Standard.BaseClasses
Imports System.Text
Imports DevExpress.Xpo.Logger.Transport
Imports Microsoft.SqlServer.Management.Smo
Imports DocumentFormat.OpenXml.Drawing
Imports System.Windows.Controls
Imports System.Reflection.Emit
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums


Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

#End Region

#Region "Methods"

#Region "Import "

#Region "Funde"

    ''' <summary>
    ''' Returns 1 on full success and -1 for a blank, missing or unreadable path. It returns -2 when
    ''' no checksum state fits, -3 when the file was already imported, and -4 when there are no
    ''' data, an exception occurs or at least one row failed. IsWithErrors is not used as passed; it
    ''' is reset to True and cleared only when the FEHLERFREI checksum test passes. The resulting
    ''' flag is handed to every per-row method and to CreateKontrollliste.
    ''' </summary>
    Private Function DoImportFile(ByVal Dateipfad As String, ByVal IsWithErrors As Boolean) As Integer

        ' Collects the per-row results with a plain And, which in VB does not short-circuit. Every
        ' row's import method is therefore still called after a failure. One failed row turns the
        ' final result into -4, but the file is still committed.
        Dim IsOK As Boolean = True
        Dim Import As BaseClasses.clsImport = Nothing
        ' Stays empty for online XML. For spreadsheet and CSV kinds it holds the GUID of a
        ' per-kind pseudo observer, and for line-based kinds it comes from the ringer-code
        ' mapping. The same value goes onto the import record, the Converter and the list
        ' builders.
        Dim GUID_Beobachter As String = ""
        ' Reused twice. It first builds each lost-ring UPDATE statement, then, after being
        ' cleared, the Aktenzeichen range text passed to CreateKontrollliste.
        Dim os_SQL As New StringBuilder
        Dim Beobachter As clsBeobachter = Nothing
        ' Throttles DoEvents in the loops. Starting from 0, the check i > 10 first fires on the
        ' 12th row and then on every 11th row after that. The counter is never reset between the
        ' row loop and the update-SQL loop, so it carries over.
        Dim i As Integer = 0


        Dim ID_Fundtyp As eFundTyp
        Dim BeringerCode As String = ""
        Dim ID_Vorgang As Integer = 0
        Dim ds_Excel As DataSet = Nothing
        ' Set once by GetSDFType. Three separate Select Case blocks branch on it: the first reads
        ' the source, the second runs the rows, and later blocks decide which lists are built.
        Dim mySDFType As clsEnums.eTypeBirdBaseSDF = 0
        Dim fi As IO.FileInfo = Nothing
        Dim BeobachterName As String = ""
        ' Holds the text line count minus one for a header row. The CSV branches compare it with
        ' the rows that DoReadLinesDataTableFile kept, so the overall progress bar can be
        ' shortened by the lines that were dropped.
        Dim CountLinesTxtFile As Integer = 0


        Try
            ' The status is shown before the path is validated, so a blank or missing file briefly
            ' shows its name before the early return.
            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Verarbeite Daten"
            lblStatus.Refresh()

            ' Cancel is switched off before any work starts, so the user cannot interrupt the file
            ' between the staging and the commit.
            cmdCancel.Enabled = False

            ' A blank path returns -1 before File.Exists is ever called.
            If Dateipfad.Trim = "" Then
                Return -1
            End If

            If Not System.IO.File.Exists(Dateipfad) Then
                Return -1 'Fehler Datei nicht vorhanden
            End If

            ' The FileInfo is taken now because its LastWriteTime and Name are written into the
            ' import record later.
            fi = New System.IO.FileInfo(Dateipfad)

            ' The checksum file must sit in the same folder with the same base name and the
            ' extension .checksum. For example, C:\in\data.sdf needs C:\in\data.checksum, and if
            ' it is absent the result is -2.
            If Not System.IO.File.Exists(System.IO.Path.GetDirectoryName(Dateipfad) & "\" & _
                                         System.IO.Path.GetFileNameWithoutExtension(Dateipfad) & ".checksum") Then
                Return -2 ' Fehler beim Check Sum Test
            End If

            'check ob sie schon reingelaufen ist
            IsWithErrors = True

            ' The checksum is first tested against the error-free state. Only if that passes are
            ' the duplicate check and the clearing of IsWithErrors done here.
            If CheckCheckSum(Dateipfad, "FEHLERFREI") Then

                Select Case _App.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.eSQLServer
                        ' Duplicate check by file name alone, against committed tblImporte rows of
                        ' type BirdBaseSDF; a record left uncommitted by a failed run does not
                        ' count. On SQL Server both sides are upper-cased, so "Abc.sdf"
                        ' matches "ABC.SDF". Other DBMS compare the name as stored. Single quotes
                        ' are doubled so the name stays inside the SQL literal, for example
                        ' O'Hara.sdf becomes 'O''Hara.sdf'.
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", _
                                                     "tblImporte", "ID_Importtyp=" & _
                                                     eImportTypes.BirdBaseSDF & _
                                                     " AND UPPER(FileName)=UPPER('" & Replace(System.IO.Path.GetFileName(Dateipfad), "'", "''") & "') AND Flag_Commit <> 0", _
                                                     0, Nothing, True) > 0 Then
                            ' -3 leaves the file untouched and creates no import record.
                            Return -3 ' Fehler Datei bereits eingelesen
                        End If
                    ' Same duplicate query as above, but without UPPER.
                    Case Else
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", _
                                                     "tblImporte", "ID_Importtyp=" & _
                                                     eImportTypes.BirdBaseSDF & _
                                                     " AND FileName='" & Replace(System.IO.Path.GetFileName(Dateipfad), "'", "''") & "' AND Flag_Commit <> 0", _
                                                     0, Nothing, True) > 0 Then
                            Return -3 ' Fehler Datei bereits eingelesen
                        End If
                End Select


                ' Reached only when the checksum reads error-free and no committed import with
                ' this name exists. Every row is then imported without the error flag.
                IsWithErrors = False
            End If

            ' The file is handled as error-flagged when the error-free test failed. A file whose
            ' checksum matches neither state is rejected with -2.
            If IsWithErrors Then
                ' A file that falls through to here must match the error-flagged checksum state.
                If Not CheckCheckSum(Dateipfad, "FEHLERHAFT") Then
                    Return -2 ' Fehler beim Check Sum Test
                End If

                ' The duplicate check is repeated here because the error-free block above, which
                ' holds the first copy, was skipped for this file.
                Select Case _App.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.eSQLServer
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", _
                                                   "tblImporte", "ID_Importtyp=" & _
                                                   eImportTypes.BirdBaseSDF & _
                                                   " AND UPPER(FileName)=UPPER('" & Replace(System.IO.Path.GetFileName(Dateipfad), "'", "''") & "') AND Flag_Commit <> 0", _
                                                   0, Nothing, True) > 0 Then
                            Return -3 ' Fehler Datei bereits eingelesen
                        End If
                    Case Else
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", _
                                                     "tblImporte", "ID_Importtyp=" & _
                                                     eImportTypes.BirdBaseSDF & _
                                                     " AND FileName='" & Replace(System.IO.Path.GetFileName(Dateipfad), "'", "''") & "' AND Flag_Commit <> 0", _
                                                     0, Nothing, True) > 0 Then
                            Return -3 ' Fehler Datei bereits eingelesen
                        End If
                End Select

            End If

            ' These collections are fields of the control and outlive a single file. They are
            ' emptied here so entries from a previously imported file cannot leak into this one's
            ' bulk writes, lists or update statements.
            _ListHomeZentrale.Clear()
            _ListFundtypen.Clear()
            _ListNestverweise.Clear()
            _ListNestverweiseData.Clear()
            _ListDaten.Clear()
            _ValidRingnummerText.Clear()
            _KontrolllisteItems.Clear()
            _RingeVerloren.Clear()
            ' _Update_SQLs is filled during the row import and run only after the import record is
            ' committed.
            _Update_SQLs.Clear()

            ' The file kind chosen here decides the reader, the row method, the import type and
            ' which lists are produced.
            mySDFType = GetSDFType(Dateipfad)

            ' Resets the per-file counter and flags. _Mapping_Geese is dropped so that observer
            ' names collected from an earlier workbook are not reused.
            _ImportCounter = 0
            _ImportNestverweiseWithBeobachtung = True
            _Mapping_Geese = Nothing
            ' Each branch reads its source and sizes Progress to the number of records. It also
            ' fixes the file-wide Fundtyp, ringer code, Vorgang and observer GUID that every row
            ' of the file will share.
            Select Case mySDFType
                Case clsEnums.eTypeBirdBaseSDF.XML_Online

                    ' The whole XML document is loaded. Every Meldung element at any depth becomes
                    ' one record, and the node iterator is kept in a field so the row loop further
                    ' down can consume it.
                    _XmlPath = New Xml.XPath.XPathDocument(Dateipfad)
                    _XMLNavi = _XmlPath.CreateNavigator
                    _XmlNI = _XMLNavi.Select("//Meldung")
                    With Progress
                        ' XPathNodeIterator.Count counts on a clone, so the later MoveNext loop
                        ' still starts at the first Meldung.
                        .Maximum = _XmlNI.Count()
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    ' Lets the resized progress bar repaint before the long row loop starts.
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ' Online XML reports always import as Wiederfund with an empty
                    ' observer GUID, since no observer is looked up for this kind.
                    ID_Fundtyp = eFundTyp.Wiederfund
                    BeringerCode = ""
                    GUID_Beobachter = ""
                    ' The Vorgang id is derived from the bare file name, not the full path, as in
                    ' every branch.
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))

                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                    ' One line is subtracted for the header row. For example, a file of 101 lines
                    ' counts as 100 data lines.
                    CountLinesTxtFile = System.IO.File.ReadAllLines(Dateipfad).Length - 1
                    ' DoReadLinesDataTableFile fills _LinesDataTable, which the ICora row loop
                    ' below iterates.
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If
                    ' The master bar was sized from raw line counts, so it is reduced by the rows
                    ' the reader dropped. With 100 data lines and 95 kept rows, Maximum falls by
                    ' 5.
                    ProgressMaster.Maximum = ProgressMaster.Maximum - _
                                             (CountLinesTxtFile - _LinesDataTable.Rows.Count)
                    ProgressMaster.Refresh()

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ' ICora files carry no single Fundtyp, so 0 is passed to the Converter, to
                    ' DoBulkImport_DatenZusatz and to the prefix lookup.
                    ID_Fundtyp = 0
                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    ' The pseudo observer is looked up by name in the in-memory cache. If it is
                    ' absent, it is created and stored once, so later ICora files reuse the same
                    ' observer.
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "ICORA-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "ICORA-Import", "", "ICORA-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        ' If Store fails, GUID_Beobachter stays empty and the import continues
                        ' with no observer.
                        If Beobachter.Store(False, False) Then
                            ' The cached observer list is discarded after the insert so that the
                            ' next name lookup sees the new observer.
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' The small-gull CSVs follow the ICora pattern, including the header subtraction
                ' and the master-bar correction. The Fundtyp comes from whether the file holds
                ' ringings or recoveries.
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                    CountLinesTxtFile = System.IO.File.ReadAllLines(Dateipfad).Length - 1
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If
                    ProgressMaster.Maximum = ProgressMaster.Maximum - (CountLinesTxtFile - _LinesDataTable.Rows.Count)
                    ProgressMaster.Refresh()
                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()
                    i = 0

                    ' The Beringungen variant maps to Beringung and the Wiederfunde variant to
                    ' Wiederfund. The file kind alone decides this for every row.
                    Select Case mySDFType
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                            ID_Fundtyp = eFundTyp.Beringung
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                            ID_Fundtyp = eFundTyp.Wiederfund
                    End Select

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    ' This branch uses its own fixed-name pseudo observer, created on first use in
                    ' the same way as for ICora.
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Möwendaten Dr.Muster-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Möwendaten Dr.Muster-Import", "", _
                                                       "Möwendaten Dr.Muster-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' Workbook kinds are read straight into _LinesDataTable. Unlike the CSV kinds,
                ' they do not correct the master progress bar.
                Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ' The Fundtyp is fixed by whether the workbook is the ringing or the recovery
                    ' variant.
                    Select Case mySDFType
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                            ID_Fundtyp = eFundTyp.Beringung
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                            ID_Fundtyp = eFundTyp.Wiederfund
                    End Select

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    ' The observer for these workbooks is again a named pseudo observer, created
                    ' and cached on first use.
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Schwarzkopfmöwen-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Schwarzkopfmöwen-Import", "", _
                                                       "Schwarzkopfmöwen-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' The black-headed gull workbooks repeat the Larus pattern with their own pseudo
                ' observer.
                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    Select Case mySDFType
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                            ID_Fundtyp = eFundTyp.Beringung
                        Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                            ID_Fundtyp = eFundTyp.Wiederfund
                    End Select

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    ' A missing observer is created once. After a successful Store the observer
                    ' cache is cleared so the new GUID is picked up.
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Lachmöwen-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Lachmöwen-Import", "", _
                                                       "Lachmöwen-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' The goose workbooks use a pseudo observer as well, and in addition collect the
                ' real observers from a second sheet of the same file.
                Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    Select Case mySDFType
                        Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                            ID_Fundtyp = eFundTyp.Beringung
                        Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                            ID_Fundtyp = eFundTyp.Wiederfund
                    End Select

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "GEESE-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "GEESE-Import", "", "GEESE-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If


                    ' Opens the same workbook a second time and reads its Beobachter sheet into a
                    ' DataSet.
                    ds_Excel = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "Beobachter", True)
                    ' If the sheet is missing or empty, no observer names are mapped and the
                    ' import continues with the pseudo observer only.
                    If ds_Excel IsNot Nothing Then
                        If ds_Excel.Tables.Count > 0 Then
                            ' collect Person(s)
                            Dim dr_obs As DataRow

                            For Each dr_obs In ds_Excel.Tables(0).Rows
                                ' Builds a display name of the form "Familienname, Vorname". A
                                ' null value becomes an empty string through NZ, and the first
                                ' name is trimmed.
                                Dim curObs As String = NZ(dr_obs.Item("Familienname"), "") & ", " & _
                                                       (NZ(dr_obs.Item("Vorname"), "")).ToString.Trim

                                If curObs.EndsWith(",") Then
                                    curObs = curObs.Substring(0, curObs.Length - 1)
                                End If

                                ' Add (new) Person (kann mehrfach reinkommen)
                                Mapping_Geese.Add_BeobachterName(NZ(dr_obs.Item("Zugangscode"), ""), curObs)
                            Next
                        End If
                    End If


                ' Only recovery workbooks exist for this species, so every row is a Wiederfund.
                Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX

                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    If mySDFType = clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX Then
                        ID_Fundtyp = eFundTyp.Wiederfund
                    End If

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                                        clsMemoryData.eMemoryDataType.Beobachter, _
                                                                        "Mandarinenten-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Mandarinenten-Import", "", "Mandarinenten-Import") With
                                                    {.ID_Anrede = 0,
                                                        .ID_Adressierung = eAdressierung.Beobachter,
                                                        .ID_Personentyp = ePersonentyp.Privat}

                        ' As in the other branches, a failed Store leaves the observer GUID empty.
                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' Storm-petrel workbooks set no file-wide Fundtyp (0), the same as ICora.
                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ID_Fundtyp = 0
                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Buntfußsturmschwalben-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Buntfußsturmschwalben-Import", "", "Buntfußsturmschwalben-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' Little-tern workbooks also leave the Fundtyp at 0 and use their own pseudo
                ' observer.
                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ID_Fundtyp = 0
                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Zwergseeschwalben-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Zwergseeschwalben-Import", "", "Zwergseeschwalben-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If

                ' Great-bustard workbooks hold recoveries only and therefore always import as
                ' Wiederfund.
                Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then
                        Return -1 'Fehler
                    End If

                    With Progress
                        .Maximum = _LinesDataTable.Rows.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    If mySDFType = clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX Then
                        ID_Fundtyp = eFundTyp.Wiederfund
                    End If

                    BeringerCode = ""
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
                    GUID_Beobachter = _App.NetObjects.MemoryData.GetGUID( _
                                                    clsMemoryData.eMemoryDataType.Beobachter, _
                                                    "Großtrappen-Import")
                    If GUID_Empty(GUID_Beobachter) Then
                        Beobachter = New clsBeobachter(_App, "Großtrappen-Import", "", _
                                                       "Großtrappen-Import") With
                                {.ID_Anrede = 0,
                                    .ID_Adressierung = eAdressierung.Beobachter,
                                    .ID_Personentyp = ePersonentyp.Privat}

                        If Beobachter.Store(False, False) Then
                            _App.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                            GUID_Beobachter = Beobachter.GUID_Beobachter
                        End If
                    End If


                ' All remaining kinds, such as EURING and the classic SDF text files, are read
                ' line by line into _Lines. A read failure here returns -4, not -1.
                Case Else
                    If Not DoReadLinesFile(Dateipfad, mySDFType) Then
                        Return -4 'Fehler beim Lesen der Datei
                    End If

                    ' A file with no lines at all returns -4. The file is read a second time just
                    ' for this count.
                    If System.IO.File.ReadAllLines(Dateipfad).Length = 0 Then
                        Return -4 'Fehler keine Daten zum Einlesen
                    End If

                    With Progress
                        .Maximum = _Lines.Count
                        .Minimum = 0
                        .Step = 1
                        .Value = 0
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()

                    i = 0

                    ' For line files the Fundtyp and the ringer code are taken from the file name.
                    ' The observer is then found through the ringer-code mapping, so an unmapped
                    ' code yields whatever Get_GUID_Beobachter returns for it.
                    ID_Fundtyp = GetIDFundTyp(System.IO.Path.GetFileName(Dateipfad), mySDFType)
                    BeringerCode = GetCodeBeringer(System.IO.Path.GetFileName(Dateipfad), GetSDFType(Dateipfad))
                    GUID_Beobachter = Mapping.Get_GUID_Beobachter(BeringerCode)
                    ID_Vorgang = GetID_Vorgang(System.IO.Path.GetFileName(Dateipfad))
            End Select

            ' The import record is stored before any row is processed so that each staged row can
            ' carry Import.GUID_Import. Flag_Commit stays False until all bulk writes have
            ' finished, so a run that stops early does not count in the duplicate check.
            Import = New BaseClasses.clsImport(_App)
            With Import
                ' DateFile records when the file itself was last changed, and DateImport records
                ' when it was imported.
                .DateFile = fi.LastWriteTime
                .DateImport = Now
                .FileName = fi.Name
                .Flag_Commit = False
                .GUID_Beobachter = GUID_Beobachter
                .GUID_User = _App.User.GUID_User
                ' The import type recorded for this file. EURING 2000+ is stored as BirdBaseEuring. Every
                ' other text kind not listed falls back to BirdBaseSDF, the same type the
                ' duplicate check counts.
                Select Case mySDFType
                    Case clsEnums.eTypeBirdBaseSDF.XML_Online
                        .ID_Importtyp = eImportTypes.BirdBaseOnline
                    Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                        .ID_Importtyp = eImportTypes.BirdBaseICora
                    Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseBuntfußsturmschwalben
                    Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseZwergseeschwalbe
                    Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseGeese
                    Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseLarus
                    Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseLarusRidibundus
                    Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                        .ID_Importtyp = eImportTypes.BirdBaseLarusKlein
                    Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseOtisTarda
                    Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                        .ID_Importtyp = eImportTypes.BirdBaseAixGalericulata
                    Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                        .ID_Importtyp = eImportTypes.BirdBaseEuring
                    Case Else
                        .ID_Importtyp = eImportTypes.BirdBaseSDF
                End Select
                ' The import is linked to the same Vorgang that was derived from the file name in
                ' the reading branch.
                .ID_Vorgang = ID_Vorgang
                .Store()
            End With

            'Neue Dataset für die Bulkimports
            _Bulk_tblDaten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDaten WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            _Bulk_tblDatenZusatz = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            _Bulk_tblDetails = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            _Bulk_tblRingnummerAlias = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
            _Bulk_tblDatenLog = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenLog WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

            ' Nest references get their own staging table because missing parent references are
            ' added after the row loop.
            _Bulk_tblNestverweise = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblNestverweise WHERE 1=0", _
                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

            ' The Converter must receive the file-wide Fundtyp and observer before the first row
            ' is converted.
            With Converter
                .ID_Fundtyp = ID_Fundtyp
                .GUID_Beobachter = GUID_Beobachter
            End With

            ' Second dispatch on the file kind: each record goes to the row method that matches
            ' how it was read.
            Select Case mySDFType
                Case clsEnums.eTypeBirdBaseSDF.XML_Online
                    ' MoveNext advances the iterator set up in the first dispatch. Each Meldung is
                    ' handed over in place, with no row index.
                    While _XmlNI.MoveNext()
                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                                DoImportXMLItem(_XmlNI, Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    End While
                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                    ' The 1-based row number is passed so the row method can refer to the position
                    ' of the record in the file.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                    ' Same loop as for ICora, with the small-gull file kind passed so the row
                    ' method applies the matching column layout.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                    ' The workbook rows run through the shared DataRow import with their own file
                    ' kind.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                    ' The black-headed gull rows follow the same loop.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                    ' Mandarin duck rows, one recovery each.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next
                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    ' Little-tern rows.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    ' Storm-petrel rows.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    ' Great-bustard rows.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

                Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                    ' Goose rows. The observer names collected from the Beobachter sheet are
                    ' available to the row method by now.
                    Dim index As Integer = 0
                    For Each dr_Row As DataRow In _LinesDataTable.Rows
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportDataRowItem(index, dr_Row, mySDFType, _
                                                   Import.GUID_Import, IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next
                Case Else
                    ' Line-based files are the only kind that passes the ringer code taken from
                    ' the file name into each row.
                    Dim index As Integer = 0
                    For Each line As String In _Lines
                        index = index + 1

                        ' aktuelle Zeile aufsplitten und in Daten umwandeln
                        IsOK = IsOK And _
                               DoImportLine(index, line, mySDFType, Import.GUID_Import, BeringerCode, _
                                            IsWithErrors)

                        Progress.PerformStep()
                        ProgressMaster.PerformStep()
                        If i > 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            i = 0
                        End If
                        i = i + 1
                    Next

            End Select


            'Nach dem Successive Import müssen die fehlenden Vater- und Mutter-Verweise nachimportiert 
            'werden.
            DoImportMissingNestverweise(Import.GUID_Import)

            ' Nothing staged for tblDaten means there is nothing to import. The result is -4 and
            ' the import record stays uncommitted.
            If _Bulk_tblDaten.Rows.Count = 0 Then
                Return -4
            End If

            ' For every staged data row, records under its normalized GUID whether its ringing
            ' centre is the home centre and what its Fundtyp is. A missing Fundtyp counts as 0.
            For Each dr As DataRow In _Bulk_tblDaten.Rows
                Dim strZentrale As String = dr.Item("Zentrale")
                _ListHomeZentrale.Add(FormatGUID_Std(dr.Item("GUID_Daten").ToString), _App.NetObjects.BirdBaseZentralen.ZentraleByCode(strZentrale).IsHomeZentrale)
                _ListFundtypen.Add(FormatGUID_Std(dr.Item("GUID_Daten").ToString), NZ(dr.Item("ID_Fundtyp"), 0))
            Next

            '########################## Bulkimport Daten starten ####################
            With Progress
                ' The bar now measures the bulk writes, summing the staged rows of the three main
                ' tables.
                .Value = 0
                .Maximum = _Bulk_tblDaten.Rows.Count + _Bulk_tblDatenZusatz.Rows.Count _
                        + _Bulk_tblDetails.Rows.Count
                .Refresh()
            End With
            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad)
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' These four range markers start empty for each file. They are read after the bulk
            ' writes to build the range text, so anything that sets them has to run in between.
            _Aktenzeichen_Ende_Home = ""
            _Aktenzeichen_Start_Home = ""
            _Aktenzeichen_Ende_NotHome = ""
            _Aktenzeichen_Start_NotHome = ""

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblDaten)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            ' tblDaten is written first, so the dependent tables that follow refer to data rows
            ' that already exist.
            DoBulkImport_Daten()

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblDatenZusatz)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            ' The supplementary rows are written with the file-wide Fundtyp.
            DoBulkImport_DatenZusatz(ID_Fundtyp)

            'Mandarinente hat keine Tabelle tblDetails und keinen tblDetails- Bulk-Import, ist leer. Also nicht durchführen!
            If _Bulk_tblDetails.Rows.Count > 0 Then
                lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblDetails)"
                lblStatus.Refresh()
                System.Windows.Forms.Application.DoEvents()
                ' Runs only when detail rows were staged.
                DoBulkImport_Detail()
            End If

            With Progress
                .Value = 0
                ' Four steps follow: the log, the nest references, the ring aliases and the
                ' lost-ring update.
                .Maximum = 4
                .Refresh()
            End With

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblDatenLog)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            ' Writes the staged log rows.
            DoBulkImport_DatenLog()
            Progress.PerformStep()

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblNestverweise)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' The nest references include those added by DoImportMissingNestverweise after the row
            ' loop.
            DoBulkImport_Nestverweise()
            Progress.PerformStep()

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Daten werden gespeichert (tblRingnummerAlias)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            ' Writes the staged ring-number aliases.
            DoBulkImport_RingnummerAlias()
            Progress.PerformStep()

            '########################## Bulkimport Daten beendet ####################

            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Verlorene Ringe werden gespeichert (tblRinge)"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            ' Each ring reported lost gets one UPDATE. Only rings not already marked lost are
            ' changed, so the Date_Changed of an earlier loss is kept. The ring is identified by
            ' its number together with the centre and ring series of its series row.
            If _RingeVerloren.Count > 0 Then
                For Each Ringnummer As clsBirdBaseRingnummer In _RingeVerloren
                    os_SQL.Clear()
                    os_SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=" & _
                                  clsEnums.eRingverwendung.Verloren & ", " & _
                                  "Date_Changed=" & _
                                  FormatDate(Now, _App.Database.OLEDBConnection, False) & " ")
                    os_SQL.Append("WHERE ID_Ringverwendung <> " & _
                                  clsEnums.eRingverwendung.Verloren & " AND GUID_Ring IN (")
                    os_SQL.Append("SELECT GUID_Ring FROM tblRinge INNER JOIN tblRingserien ON " & _
                                  "tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie WHERE ")
                    ' On SQL Server all three keys are compared upper-cased on both sides. Quotes
                    ' are doubled so each value stays inside its SQL literal.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer, eDBMS.eSQLServer
                            os_SQL.Append("UPPER(tblRinge.Ringnummer)=UPPER('" & Replace(Ringnummer.Ringnummer, "'", "''") & "') AND " & _
                                   "UPPER(tblRingserien.Zentrale)=UPPER('" & Replace(Ringnummer.Zentrale, "'", "''") & "') AND " & _
                                   "UPPER(tblRingserien.Ringserie)=UPPER('" & _
                                   Replace(Ringnummer.Ringserie, "'", "''") & "'))")
                        Case Else
                            os_SQL.Append("tblRinge.Ringnummer='" & Replace(Ringnummer.Ringnummer, "'", "''") & "' AND " & _
                                   "tblRingserien.Zentrale='" & Replace(Ringnummer.Zentrale, "'", "''") & "' AND " & _
                                   "tblRingserien.Ringserie='" & _
                                   Replace(Ringnummer.Ringserie, "'", "''") & "')")
                    End Select


                    ' Each lost-ring statement runs immediately and on its own, not as part of the
                    ' bulk writes.
                    _App.Database.Execute(os_SQL.ToString)
                Next

            End If
            Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()
            ' The import record is committed only now, after all bulk writes. From this point on,
            ' the duplicate check rejects this file name.
            Import.Flag_Commit = True
            Import.Store()

            With Progress
                .Value = 0
                ' The queued update statements run after the commit, one at a time, with the same
                ' DoEvents throttle. Because i is not reset, the throttle continues counting from
                ' the row loop.
                .Maximum = _Update_SQLs.Count
                .Refresh()
            End With
            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Ringverwendung wird gesetzt"
            lblStatus.Refresh()
            System.Windows.Forms.Application.DoEvents()
            For Each Update_SQL As String In _Update_SQLs
                _App.Database.Execute(Update_SQL)
                Progress.PerformStep()
                If i > 10 Then
                    System.Windows.Forms.Application.DoEvents()
                    i = 0
                End If
                i = i + 1
            Next

            '-----------------------------------
            'Kontrolllisten und Ringbestandslisten erstellen
            BeobachterName = ""

            ' Builds the Aktenzeichen range text, home range first. For example, home A1..A9 and
            ' non-home B1..B3 give "A1 - A9, B1 - B3", and either part is left out when its start
            ' is blank.
            os_SQL.Clear()
            If _Aktenzeichen_Start_Home.Trim <> "" Then
                os_SQL.Append(_Aktenzeichen_Start_Home & " - " & _
                              _Aktenzeichen_Ende_Home)

                ' The list prefix comes from the home case when home rows exist, otherwise from
                ' the non-home case.
                BeobachterName = Functions.GetPraefix(True, ID_Fundtyp)
            End If

            If _Aktenzeichen_Start_NotHome.Trim <> "" Then
                If os_SQL.Length > 0 Then
                    os_SQL.Append(", ")
                End If
                os_SQL.Append(_Aktenzeichen_Start_NotHome & " - " & _
                              _Aktenzeichen_Ende_NotHome)

                If BeobachterName = "" Then
                    BeobachterName = Functions.GetPraefix(False, ID_Fundtyp)
                End If
            End If

            ' The listed kinds get no control list. The list is built for XML_Online, EURING and
            ' the other line-based kinds.
            Select Case mySDFType
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen, clsEnums.eTypeBirdBaseSDF.ICora_CSV,
                    clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX, clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX, clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                Case Else
                    lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Erstelle Kontrollliste"
                    lblStatus.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    ' The control list receives the import GUID, the observer, the prefix, the
                    ' path, the error flag, the range text and the Fundtyp.
                    CreateKontrollliste(Import.GUID_Import, GUID_Beobachter,
                                        BeobachterName,
                                        Dateipfad, System.IO.Path.GetFileName(Dateipfad), IsWithErrors,
                                        os_SQL.ToString, ID_Fundtyp)
            End Select

            ' A ring-stock list is built only for the line-based kinds under Case Else, and only
            ' when their Fundtyp is Beringung.
            Select Case mySDFType
                ' Online XML, ICora and EURING files never get a ring-stock list.
                Case clsEnums.eTypeBirdBaseSDF.XML_Online

                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus

                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX, clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX, clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX,
                    clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                Case Else
                    'Ringbestandsliste
                    Select Case ID_Fundtyp
                        Case eFundTyp.Beringung
                            lblStatus.Text = "Importiere Datei: " & System.IO.Path.GetFileName(Dateipfad) & ": Erstelle Ringbestandsliste"
                            lblStatus.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            ' The ring-stock list is named after the imported file without its
                            ' extension.
                            CreateRingbestand(Import.GUID_Import, GUID_Beobachter, BeobachterName, _
                                              System.IO.Path.GetFileNameWithoutExtension(Import.FileName))
                    End Select
            End Select

            ' Every supplementary row of this import that has Flag_KorrekturDataValid set to 1 is
            ' reset to 0. The rows are selected through tblDaten by this import's GUID.
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenZusatz", "Flag_KorrekturDataValid", "0",
                                                    "Flag_KorrekturDataValid=1 AND GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" &
                                                    FormatGUID(Import.GUID_Import, _App.Database.OLEDBConnection, ",", True) & ")",
                                                    5000, _App.Database.CommandTimeOut,
                                                    _App.Database.OLEDBTransaction, Nothing, True)

            ' Signals that the list of imports must be refreshed.
            _App.AddRefreshItem(clsApplication.eRefreshItems.Importe)

            ' A file committed with some failed rows still returns -4, so the caller cannot tell
            ' it apart from a failed file by the code alone.
            If IsOK Then
                Return 1
            Else
                Return -4 ' Warnung Fehler aufgetreten könne nicht alle Daten importiert werden
            End If

        Catch ex As Exception
            ' Any exception rolls back the open database transaction and returns -4.
            _App.Database.RollbackTransaction()
            Return -4 ' Fehler Datei konnte nicht eingelesen werden
        Finally
            ' Finally also runs on the early returns inside Try, so the progress style and the
            ' stop call below happen on every exit.
            Progress.Style = ProgressBarStyle.Continuous

            ' Called on every exit from this method, whether it succeeded, failed or returned
            ' early.
            Call Functions.GetNearGUID_Ort_Stop()

        End Try
    End Function

#End Region

#End Region

#End Region

End Class
