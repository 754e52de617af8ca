' Scans the folder that belongs to one import status for bird-ringing data files and turns each
' file into a row of the control's file table. Each row gets the file's format, record count, find
' type, observer, import link and error-log details. CreateFilesDataTable must run first, because
' AddFilesToList writes into Me._DataTable by column name and adds rows to it. For each file,
' GetSDFType picks the format, and the format selects a reader: DoReadLinesFile,
' DoReadLinesDataTableFile or an XPath count. Those readers leave their results in the shared
' fields _Lines, _LinesDataTable and the _Xml fields, which are read right after each call.
' SetGridOptions only copies two display settings onto the grid.
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Linq

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' fügt alle gefundenen Importdateien des Verzeichnisses der Dateitabelle hinzu
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function AddFilesToList(ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseStatus) As Boolean

        ' All working variables are declared outside the file loop and reused for every file.
        ' sGUIDSearch and ImportSearch are assigned only in the Importiert branch and read only
        ' there, so for other statuses they keep their initial empty values.
        Dim FolderPath As String = ""
        Dim ErrorFilePath As String = ""
        Dim Beobachter As String = ""
        Dim GUID_Beobachter As String = ""
        ' Holds the format of the current file; it drives the counting reader, the find-type
        ' fallback and the observer placeholder further down.
        Dim TypeSDF As clsEnums.eTypeBirdBaseSDF
        Dim GUID_Import As String = ""
        Dim row As DataRow = Nothing
        Dim FileSearch As NORNERIO.Standard.BaseClasses.clsFileSearch
        Dim ImportSearch As NORNERIO.MultiBaseCS.BaseClasses.clsImport = Nothing
        Dim sGUIDSearch As String = ""
        ' ErrorFile is reused for two things: first the log path for Dateipfad_ErrorFile, later
        ' the cleaned first log line for Fehlermeldung.
        Dim ErrorFile As String = ""

        ' GetFolderPath gives the folder for the given status. When that folder does not exist,
        ' the function returns False at once and leaves the table untouched; every other path ends
        ' in True unless an exception escapes.
        FolderPath = Me.GetFolderPath(ID_ImportFileType) : If System.IO.Directory.Exists(FolderPath) = False Then Return False

        FileSearch = New NORNERIO.Standard.BaseClasses.clsFileSearch(FolderPath, "*.sdf", "*") ' erstmal egal

        With FileSearch
            .IsSearchInSubDirectorys = False
            ' Each Search call is given one extension pattern, and the loop below reads only what
            ' FileSearch.Files holds after all of these calls.
            .Search(Nothing, "*.sdf", Nothing)
            .Search(Nothing, "*.xml", Nothing)
            .Search(Nothing, "*.euring", Nothing)

            '' icora
            .Search(Nothing, "*.sd4", Nothing)
            .Search(Nothing, "*.icora", Nothing)

            '' geese
            .Search(Nothing, "*.geeseb", Nothing)
            .Search(Nothing, "*.geesew", Nothing)

            '' larus
            .Search(Nothing, "*.larusb", Nothing)
            .Search(Nothing, "*.larusw", Nothing)

            '' larusridib
            .Search(Nothing, "*.larusridib", Nothing)
            .Search(Nothing, "*.larusridiw", Nothing)

            '' larus (Möwendaten)
            .Search(Nothing, "*.laruskleinb", Nothing)
            .Search(Nothing, "*.laruskleinw", Nothing)

            '' Mandarinente
            .Search(Nothing, "*.aixgalew", Nothing)

            '' Grosstrape
            .Search(Nothing, "*.otistardw", Nothing)

            '' Zwergseeschwalbe
            .Search(Nothing, "*.albifrons", Nothing)

            '' Buntfußsturmschwalbe
            .Search(Nothing, "*.oceanicus", Nothing)

        End With

        ' Each found file produces one new row; no file is skipped, so files of an unknown format
        ' still appear, with placeholder texts.
        For Each foundFile As System.IO.FileInfo In FileSearch.Files

            Select Case ID_ImportFileType
                ' Only files whose status is Importiert are matched against tblImporte to recover
                ' their import record. The match uses the fixed ID_Importtyp 19 and requires
                ' Flag_Commit <> 0.
                Case clsEnums.eTypeBirdBaseStatus.Importiert

                    Select Case Me._App.Database.DBMS

                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess,
                            NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact

                            ' For Access and SQL Server Compact, UPPER is applied to both sides,
                            ' so the name match ignores case. Single quotes in the name are
                            ' doubled to keep it one SQL string literal: O'Brien.sdf becomes
                            ' 'O''Brien.sdf'. NZ turns a missing result into "".
                            sGUIDSearch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection,
                                                                             "GUID_Import",
                                                                             "tblImporte",
                                                                             "ID_Importtyp=" & 19 & " AND UPPER(FileName)=UPPER('" & foundFile.Name.Replace("'", "''") & "') AND Flag_Commit <> 0",
                                                                             0, Nothing, True),
                                                                             "").ToString


                        ' Same lookup without UPPER, so the comparison follows the database's own
                        ' rules for case.
                        Case Else

                            sGUIDSearch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection,
                                                                             "GUID_Import",
                                                                             "tblImporte",
                                                                             "ID_Importtyp=" & 19 & " AND FileName='" & foundFile.Name.Replace("'", "''") & "' AND Flag_Commit <> 0",
                                                                             0, Nothing, True),
                                                                             "").ToString

                    End Select

                    ' A non-empty GUID loads the import record so its date and stored count can be
                    ' shown. Otherwise ImportSearch is reset to Nothing, so a record found for an
                    ' earlier file is never reused.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUIDSearch) = False Then
                        ImportSearch = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(Me._App, sGUIDSearch)
                    Else
                        ImportSearch = Nothing
                    End If
            End Select

            ' NewRow returns a row with all columns of the table set to DBNull; any column not
            ' assigned below, such as Date_Import for files that are not imported, stays DBNull.
            row = Me._DataTable.NewRow

            With row

                .Item("Dateiname") = foundFile.Name
                .Item("Dateipfad") = foundFile.FullName
                ' Verzeichnis stores the scanned folder passed to the search, not a directory
                ' taken from the file itself.
                .Item("Verzeichnis") = FolderPath

                '' Erstellung und Aenderung
                .Item("Date_Create") = foundFile.CreationTime
                .Item("Date_Changed") = foundFile.LastWriteTime

                '' Art der Datei
                .Item("ID_ImportFileType") = CInt(ID_ImportFileType)
                ' Turns the numeric status into readable text. Geprueft_Fehlerhaft files are split
                ' into importable and non-importable by CheckCheckSum, called with the text
                ' FEHLERHAFT.
                Select Case ID_ImportFileType
                    Case clsEnums.eTypeBirdBaseStatus.Ungeprueft
                        .Item("ImportFileType") = "ungeprüfte Dateien"
                    Case clsEnums.eTypeBirdBaseStatus.Geprueft_OK
                        .Item("ImportFileType") = "geprüfte Dateien, fehlerfrei, importierbar"
                    Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft

                        If CheckCheckSum(foundFile.FullName, "FEHLERHAFT") = True Then
                            .Item("ImportFileType") = "geprüfte Dateien, fehlerhaft, importierbar"
                        Else
                            .Item("ImportFileType") = "geprüfte Dateien, fehlerhaft, nicht importierbar"
                        End If

                    Case clsEnums.eTypeBirdBaseStatus.Importiert
                        .Item("ImportFileType") = "importierte Dateien"
                End Select


                Select Case ID_ImportFileType

                    ' GUID_Import is written even when it is empty. Date_Import and
                    ' AnzahlBeobachtungenDataBase are set only when the import record was loaded;
                    ' without a record they stay DBNull.
                    Case clsEnums.eTypeBirdBaseStatus.Importiert
                        .Item("GUID_Import") = sGUIDSearch
                        If ImportSearch Is Nothing = False Then
                            ' A record without an import date gets an explicit DBNull in
                            ' Date_Import. The stored observation count is written in both
                            ' branches.
                            If ImportSearch.DateImport.HasValue = False Then
                                .Item("Date_Import") = System.DBNull.Value
                                .Item("AnzahlBeobachtungenDataBase") = ImportSearch.CountChildItems_Daten
                            Else
                                .Item("Date_Import") = ImportSearch.DateImport
                                .Item("AnzahlBeobachtungenDataBase") = ImportSearch.CountChildItems_Daten
                            End If
                        End If

                    Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                        ' The log path is the file's own directory plus its base name with .log,
                        ' e.g. C:\Daten\abc.sdf gives C:\Daten\abc.log. The column is filled only
                        ' when that log exists.
                        ErrorFile = System.IO.Path.GetDirectoryName(foundFile.FullName) & "\" & System.IO.Path.GetFileNameWithoutExtension(foundFile.FullName) & ".log"
                        If System.IO.File.Exists(ErrorFile) = True Then .Item("Dateipfad_ErrorFile") = ErrorFile
                End Select


                ' GetSDFType determines the format from the full path. Its value selects the
                ' reader and label here and is reused for the find type and the observer
                ' placeholder.
                TypeSDF = GetSDFType(foundFile.FullName)

                Select Case TypeSDF
                    ' The CSV formats count every line minus one for a header line. A file of 101
                    ' lines reports 100, and an empty file reports -1.
                    Case clsEnums.eTypeBirdBaseSDF.ICora_CSV

                        .Item("Dateiformat") = "ICora.de (CSV)"
                        .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length - 1

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV

                        .Item("Dateiformat") = "Möwendaten Dr. Muster, Beringungen (CSV)"
                        .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length - 1

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV

                        .Item("Dateiformat") = "Möwendaten Dr. Muster, Wiederfunde (CSV)"
                        .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length - 1

                    ' XLSX formats are loaded by DoReadLinesDataTableFile into the shared
                    ' _LinesDataTable. Its row count is read at once, before the next file
                    ' overwrites it, and a failed read reports 0.
                    Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX

                        .Item("Dateiformat") = "Geese.org, Beringungen (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX

                        .Item("Dateiformat") = "Geese.org, Wiederfunde (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX

                        .Item("Dateiformat") = "Schwarzkopfmöwen, Beringungen (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX

                        .Item("Dateiformat") = "Schwarzkopfmöwen, Wiederfunde (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX

                        .Item("Dateiformat") = "Lachmöwen, Beringungen (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX

                        .Item("Dateiformat") = "Lachmöwen, Wiederfunde (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    ' Großtrappen and Mandarinenten have only a Wiederfunde layout in this switch,
                    ' with no Beringungen counterpart.
                    Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX

                        .Item("Dateiformat") = "Großtrappen, Wiederfunde (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX

                        .Item("Dateiformat") = "Mandarinenten, Wiederfunde (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    ' Zwergseeschwalbe and Buntfußsturmschwalbe have one layout each, not split by
                    ' find type here; their find type is settled in the fallback switch further
                    ' down.
                    Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX

                        .Item("Dateiformat") = "Zwergseeschwalbe (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX

                        .Item("Dateiformat") = "Buntfußsturmschwalbe (XLSX)"

                        If Me.DoReadLinesDataTableFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX) = True Then
                            .Item("AnzahlBeobachtungen") = Me._LinesDataTable.Rows.Count
                        Else
                            .Item("AnzahlBeobachtungen") = 0
                        End If


                    ' Fixed-width formats are parsed by DoReadLinesFile into the shared _Lines
                    ' list, and its count is used. When parsing fails, the count falls back to the
                    ' file's raw line count, with no header line subtracted.
                    Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS

                        .Item("Dateiformat") = "BeriHidd, Wiederfunde (DOS), 143 Zeichen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde

                        .Item("Dateiformat") = "BeriHidd, Wiederfunde, 697 Zeichen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen

                        .Item("Dateiformat") = "BeriHidd, Beringungen, 734 Zeichen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    ' Both Greifswalder Oie formats, Beringungen and Wiederfunde, are parsed with
                    ' the BeriHidd_Beringungen layout, so their counts follow that layout's
                    ' parsing.
                    Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen

                        .Item("Dateiformat") = "Greifswalder Oie, Beringungen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde

                        .Item("Dateiformat") = "Greifswalder Oie, Wiederfunde"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    ' EURING 2000+ files follow the same pattern: the parsed line count, or the
                    ' raw line count when parsing fails.
                    Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus

                        .Item("Dateiformat") = "Euring 2000+"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    ' The BeriHidd 4 layouts are passed their own format values, unlike the
                    ' Greifswalder Oie cases above.
                    Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen

                        .Item("Dateiformat") = "BeriHidd 4, Beringungen, 766 Zeichen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If


                    Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde

                        .Item("Dateiformat") = "BeriHidd 4, Wiederfunde, 804 Zeichen"
                        If Me.DoReadLinesFile(foundFile.FullName, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde) = True Then
                            .Item("AnzahlBeobachtungen") = Me._Lines.Count
                        Else
                            .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length
                        End If

                    Case clsEnums.eTypeBirdBaseSDF.XML_Online
                        .Item("Dateiformat") = "Online-Eingabe"

                        ' DTDs are parsed, but XmlResolver is Nothing, so no external DTD or
                        ' entity is fetched. XPathDocument reads the whole document in its
                        ' constructor, which is why the reader can be closed by Using before
                        ' navigation starts.
                        Using OnlineReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(foundFile.FullName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Parse, .XmlResolver = Nothing})
                            _XmlPath = New XPathDocument(OnlineReader)
                        End Using
                        _XMLNavi = _XmlPath.CreateNavigator
                        ' //Meldung matches Meldung elements at any depth, so the count covers the
                        ' whole document. The _Xml fields keep the last loaded document after the
                        ' loop ends.
                        _XmlNI = _XMLNavi.Select("//Meldung")
                        .Item("AnzahlBeobachtungen") = _XmlNI.Count

                    ' Unrecognised formats still get a row, with a placeholder label and the raw
                    ' line count of the file.
                    Case Else

                        .Item("Dateiformat") = "- unbekanntes Dateiformat -"
                        .Item("AnzahlBeobachtungen") = System.IO.File.ReadAllLines(foundFile.FullName).Length

                End Select

                ' GetIDFundTyp is asked first, using the file name and format. Only when it
                ' returns neither Beringung nor Wiederfund does the format decide. The labels
                ' Beringungen and Wiederfunde are always written with ID 540 and 542; combined or
                ' unknown types get 0.
                Select Case Me.GetIDFundTyp(foundFile.Name, TypeSDF)

                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Beringung
                        .Item("Fundtyp") = "Beringungen"
                        .Item("ID_Fundtyp") = 540
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Wiederfund
                        .Item("Fundtyp") = "Wiederfunde"
                        .Item("ID_Fundtyp") = 542

                    Case Else

                        Select Case TypeSDF

                            ' ICora gets the combined label Beringungen und Wiederfunde with ID 0,
                            ' as does Zwergseeschwalbe further down.
                            Case Is = clsEnums.eTypeBirdBaseSDF.ICora_CSV


                                .Item("Fundtyp") = "Beringungen und Wiederfunde"
                                .Item("ID_Fundtyp") = 0

                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV

                                .Item("Fundtyp") = "Beringungen"
                                .Item("ID_Fundtyp") = 540

                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542


                            Case Is = clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX

                                .Item("Fundtyp") = "Beringungen"
                                .Item("ID_Fundtyp") = 540

                            Case Is = clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542


                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX

                                .Item("Fundtyp") = "Beringungen"
                                .Item("ID_Fundtyp") = 540

                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542

                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX

                                .Item("Fundtyp") = "Beringungen"
                                .Item("ID_Fundtyp") = 540

                            Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542

                            Case Is = clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542

                            Case Is = clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542

                            Case Is = clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX

                                .Item("Fundtyp") = "Beringungen und Wiederfunde"
                                .Item("ID_Fundtyp") = 0

                            Case Is = clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX

                                .Item("Fundtyp") = "Wiederfunde"
                                .Item("ID_Fundtyp") = 542

                            Case Else

                                .Item("Fundtyp") = "- unbekannter Fundtyp -"
                                .Item("ID_Fundtyp") = 0

                        End Select

                End Select

                ' The observer code comes from the trimmed file name and a second GetSDFType call.
                ' Mapping turns the code into a GUID and the GUID back into a display name; that
                ' name is replaced below when the GUID is empty.
                Beobachter = GetCodeBeringer(foundFile.Name.Trim, GetSDFType(foundFile.FullName))
                GUID_Beobachter = Me.Mapping.Get_GUID_Beobachter(Beobachter)
                Beobachter = Me.Mapping.Get_BeobachterName(GUID_Beobachter)

                ' With no mapped observer, a fixed placeholder naming the data source is shown.
                ' GUID_Beobachter is still written as returned, so anything reading that column
                ' must cope with an empty GUID.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Beobachter) = True Then

                    Select Case TypeSDF

                        Case Is = clsEnums.eTypeBirdBaseSDF.ICora_CSV
                            Beobachter = "ICORA-Import"
                        Case Is = clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                            Beobachter = "GEESE-Import"
                        Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                            Beobachter = "Schwarzkopfmöwen-Import"
                        Case Is = clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                            Beobachter = "Mandarinenten-Import"
                        Case Is = clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                            Beobachter = "Grosstrappen-Import"
                        Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                            Beobachter = "Lachmöwen-Import"

                        Case Is = clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                            Beobachter = "Möwendaten Dr.Muster-Import"

                        Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                            Beobachter = "Zwergseeschwalben-Import"

                        Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                            Beobachter = "Buntfußsturmschwalben-Import"

                        Case Else
                            Beobachter = "- unbekannter Beobachter -"

                    End Select

                End If

                .Item("GUID_Beobachter") = GUID_Beobachter
                .Item("Beobachter") = Beobachter


                Select Case ID_ImportFileType

                    ' Error details are filled only for files whose status is Geprueft_Fehlerhaft.
                    ' The log is expected in FolderPath, and a backslash is added when FolderPath
                    ' lacks one: C:\Daten plus abc.sdf gives C:\Daten\abc.log.
                    Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft

                        ErrorFilePath = FolderPath
                        If ErrorFilePath.EndsWith("\") = False Then ErrorFilePath = ErrorFilePath & "\"
                        ErrorFilePath = ErrorFilePath & System.IO.Path.GetFileNameWithoutExtension(foundFile.FullName) & ".log"

                        If System.IO.File.Exists(ErrorFilePath) = True Then

                            Dim ErrorLines As String() = System.IO.File.ReadAllLines(ErrorFilePath)
                            ' AnzahlFehler is the number of lines in the log. Fehlermeldung is the
                            ' first line with the text "Zeile: 0: " removed: a three-line log
                            ' starting "Zeile: 0: Kopf fehlt" gives "Kopf fehlt" and 3. An empty
                            ' log gives an empty message and 0.
                            Select Case ErrorLines.Count

                                Case Is = 0
                                    .Item("Fehlermeldung") = ""
                                    .Item("AnzahlFehler") = 0

                                Case Else
                                    ErrorFile = ErrorLines(0)
                                    ErrorFile = ErrorFile.Replace("Zeile: 0: ", "")
                                    .Item("Fehlermeldung") = ErrorFile
                                    .Item("AnzahlFehler") = ErrorLines.Count

                            End Select

                        Else
                            ' A missing log is shown as placeholder text with zero errors, so the
                            ' row still appears in the table.
                            .Item("Fehlermeldung") = "- Log-Datei nicht vorhanden -"
                            .Item("AnzahlFehler") = 0
                        End If

                End Select

            End With

            ' The row is added only after all its columns are set. An exception from any reader or
            ' lookup above leaves the function before this line: rows of earlier files remain, but
            ' no row is added for the failing file.
            Me._DataTable.Rows.Add(row)

        Next


        Return True

    End Function


#Region " Daten-Import "


#End Region

#Region " DataTable - Dateien "

    ''' <summary>
    ''' Rebuilds the file table from scratch: any previous table is disposed and replaced, so rows
    ''' from an earlier scan are gone and anything bound to the old instance must be bound again.
    ''' The column names are the keys AddFilesToList writes to; a name changed in only one place
    ''' makes the DataRow indexer throw.
    ''' </summary>
    Private Function CreateFilesDataTable() As Boolean

        If Me._DataTable Is Nothing = False Then
            Me._DataTable.Dispose()
            Me._DataTable = Nothing
        End If

        Me._DataTable = New DataTable

        With Me._DataTable

            ''Datei
            .Columns.Add("Dateiname", Type.GetType("System.String"))
            .Columns.Add("Dateipfad", Type.GetType("System.String"))
            .Columns.Add("Verzeichnis", Type.GetType("System.String"))


            '' Dateiart
            .Columns.Add("ID_ImportFileType", Type.GetType("System.Int32"))
            .Columns.Add("ImportFileType", Type.GetType("System.String"))
            .Columns.Add("Dateipfad_ErrorFile", Type.GetType("System.String"))

            '' importiert
            .Columns.Add("GUID_Import", Type.GetType("System.String"))
            ''geprueft
            .Columns.Add("Date_Create", Type.GetType("System.DateTime"))
            .Columns.Add("Date_Changed", Type.GetType("System.DateTime"))
            ' Date_Import stays DBNull for files that are not imported or whose import record has
            ' no date.
            .Columns.Add("Date_Import", Type.GetType("System.DateTime"))

            ''Fundtyp
            .Columns.Add("Fundtyp", Type.GetType("System.String"))
            .Columns.Add("ID_Fundtyp", Type.GetType("System.Int32"))

            ''Beobachter
            .Columns.Add("GUID_Beobachter", Type.GetType("System.String"))
            .Columns.Add("Beobachter", Type.GetType("System.String"))


            ''Anzahl
            .Columns.Add("AnzahlBeobachtungen", Type.GetType("System.Int32"))
            ' AnzahlBeobachtungen is counted from the file, while AnzahlBeobachtungenDataBase
            ' comes from the stored import record, so the two can be compared for imported files.
            .Columns.Add("AnzahlBeobachtungenDataBase", Type.GetType("System.Int32"))

            ''Format
            .Columns.Add("Dateiformat", Type.GetType("System.String"))

            ''Fehler
            .Columns.Add("AnzahlFehler", Type.GetType("System.Int32"))
            ' The two error columns are filled only for files whose status is Geprueft_Fehlerhaft
            ' and stay DBNull for all other statuses.
            .Columns.Add("Fehlermeldung", Type.GetType("System.String"))

        End With

        ' No step here can report failure, so the function returns True whenever it finishes.
        Return True

    End Function

#End Region


#Region " GridGrouping-Optionen "

    ''' <summary>
    ''' Copies the application's settings for alternating row colours and grid lines onto
    ''' GridGroupingControl. The options are read each time the method runs, so calling it again
    ''' applies settings that have changed since.
    ''' </summary>
    Private Sub SetGridOptions()

        With Me.GridGroupingControl

            .IsUseAlternatingRowColor = Me._App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Me._App.Optionen.AppSettings.IsShowGridLines

        End With

    End Sub

#End Region


End Class
