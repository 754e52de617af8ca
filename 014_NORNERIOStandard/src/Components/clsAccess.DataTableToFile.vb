Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses

Namespace Components
Partial Public Class clsAccess

#Region "Public Methods"


    ''' <summary>
    ''' Schreibt den Inhalt einer DataTable in eine Access-Tabelle
    ''' </summary>
    Public Sub DataTableToAccessFile(ByVal oDataTable As DataTable,
                                     ByVal sFileName As String,
                                     ByVal sTableName As String,
                                     ByVal ExcludeColumns As List(Of String),
                                     ByVal MemoColumns As List(Of String),
                                     ByVal AppendToTable As Boolean)
        ' Used both for the temp file name and for writing the database resource to disk.
        Dim oFiles As New clsFileFunctions
        Dim sStartFolder As String = ""
        Dim sStartFileName As String = ""
        Dim oConnection As Object
        Dim sSQL1 As New Text.StringBuilder
        Dim sSQL2 As New Text.StringBuilder
        Dim bTableExist As Boolean = False
        Dim sColumnName As String = ""
        Dim sTempPath As String = ""

        ' Missing lists become empty lists so the loops and Contains checks below need no null
        ' handling; lists the caller passes in are changed in place when entries get renamed
        ' further down.
        If ExcludeColumns Is Nothing Then
            ExcludeColumns = New List(Of String)
        End If
        If MemoColumns Is Nothing Then
            MemoColumns = New List(Of String)
        End If

        ' Overwrite mode: any existing file is deleted and a new one is created from the resource;
        ' append mode keeps the existing file.
        If AppendToTable = False Then
            'Pfad- und Quelldaten für späteres Kopieren ermitteln
            If clsGlobalFunctions.IsOnNetworkDrive(sFileName) Then
                ' sStartFolder holds the real target file path; sFileName now points to a local
                ' temp .mdb, built from the returned name and sTempPath with a trailing backslash
                ' ensured.
                sStartFolder = sFileName
                sFileName = oFiles.GetTempFileName(".mdb", sTempPath, False)
                If Not sTempPath.EndsWith("\") Then
                    sTempPath += "\"
                End If
                sFileName = sTempPath + sFileName
            End If

            'Wenn Datei existiert, dann löschen
            If System.IO.File.Exists(sFileName) Then
                ' The file is deleted first because ArrayToFile must write a new file at this
                ' path.
                System.IO.File.Delete(sFileName)
            End If

            'Datei existiert weiterhin: Löschen war nicht erfolgreich
            'Meldung und Rücksprung
            If System.IO.File.Exists(sFileName) Then
                ' The file still exists after Delete, so the old file could not be removed.
                Throw New Exception("Die Ausgabedatei konnte nicht erzeugt werden.")
            End If

            'Neue Access-Datei erzeugen
            oFiles = New clsFileFunctions
            ' Writes the bytes of My.Resources.Database as the new empty database, split into
            ' folder, file name and extension.
            If Not oFiles.ArrayToFile(My.Resources.Database,
                                               System.IO.Path.GetDirectoryName(sFileName),
                                               System.IO.Path.GetFileName(sFileName),
                                               ".mdb") Then
                Throw New Exception("Die Ausgabedatei konnte nicht erzeugt werden.")
            End If
            ' Checks on disk as well, in case ArrayToFile reports success but no file was written.
            If Not System.IO.File.Exists(sFileName) Then
                Throw New Exception("Die Ausgabedatei konnte nicht erzeugt werden.")
            End If
        Else
            'Pfad- und Quelldaten für späteres Kopieren ermitteln
            If clsGlobalFunctions.IsOnNetworkDrive(sFileName) Then
                ' Append mode on a network drive: the existing target is copied to a local temp
                ' file and rows are appended to that copy; File.Copy throws if the target does not
                ' exist yet.
                sStartFolder = sFileName
                sFileName = oFiles.GetTempFileName(".mdb", sTempPath, False)
                If Not sTempPath.EndsWith("\") Then
                    sTempPath += "\"
                End If
                sFileName = sTempPath + sFileName
                System.IO.File.Copy(sStartFolder, sFileName)
            End If
        End If

        'Verbindung zur Datenbank erzeugen
        oConnection = ConnectDataBase_File(sFileName, "", False, False)
        ' Opened before the Try, so the Finally below closes only a connection that was opened.
        OpenConnection(oConnection)
        Try

        'Tabelle existiert?
        bTableExist = ExistTable(oConnection, sTableName, Nothing, False)
        ' In overwrite mode an existing table is dropped so it is rebuilt with the current column
        ' layout.
        If bTableExist AndAlso Not AppendToTable Then
            Execute(oConnection, "DROP TABLE " + sTableName, 0, Nothing, False)
            bTableExist = False
        End If

        ' Renames the DataTable's own columns, which the caller will see: '-' becomes '_', '.',
        ' '(' and ')' are removed, '>' becomes "groesser", '<' becomes "kleiner". For example
        ' "Preis (EUR)" becomes "Preis EUR" and "Wert>0" becomes "Wertgroesser0".
        For Each iCol As DataColumn In oDataTable.Columns
            sColumnName = iCol.ColumnName
            If sColumnName.Contains("-") Then sColumnName = sColumnName.Replace("-", "_")
            If sColumnName.Contains(".") Then sColumnName = sColumnName.Replace(".", "")
            If sColumnName.Contains("(") Then sColumnName = sColumnName.Replace("(", "")
            If sColumnName.Contains(")") Then sColumnName = sColumnName.Replace(")", "")

            If sColumnName.Contains(">") Then sColumnName = sColumnName.Replace(">", "groesser")
            If sColumnName.Contains("<") Then sColumnName = sColumnName.Replace("<", "kleiner")

            ' Renames only when the trimmed result differs. If two columns normalize to the same
            ' name, the DataTable rejects the second rename with an exception.
            If sColumnName.Trim <> iCol.ColumnName.Trim Then
                iCol.ColumnName = sColumnName.Trim
            End If
        Next

        'Auspuren der auf Null zu setzenden Spalten
        If Not ExcludeColumns Is Nothing Then
            ' Runs backwards because a changed entry is removed and its new form is appended at
            ' the end; the appended item lies past the current index and is not visited again.
            For i As Integer = ExcludeColumns.Count - 1 To 0 Step -1
                sColumnName = ExcludeColumns(i)
                If sColumnName.Contains("-") Then sColumnName = sColumnName.Replace("-", "_")
                If sColumnName.Contains(".") Then sColumnName = sColumnName.Replace(".", "")
                If sColumnName.Contains("(") Then sColumnName = sColumnName.Replace("(", "")
                If sColumnName.Contains(")") Then sColumnName = sColumnName.Replace(")", "")

                If sColumnName.Contains(">") Then sColumnName = sColumnName.Replace(">", "groesser")
                If sColumnName.Contains("<") Then sColumnName = sColumnName.Replace("<", "kleiner")

                ' Entries that differ only by surrounding spaces are kept as they are. For example
                ' "a-b" is replaced by "a_b" at the end of the list.
                If sColumnName.Trim <> ExcludeColumns(i).Trim Then
                    ExcludeColumns.RemoveAt(i)
                    ExcludeColumns.Add(sColumnName.Trim)
                End If
            Next
        End If

        'Auspuren der als Memofeld anzulegenden Spalte
        If MemoColumns Is Nothing = False Then
            ' Same normalization as for ExcludeColumns, so MemoColumns names match the renamed
            ' DataTable columns.
            For i As Integer = MemoColumns.Count - 1 To 0 Step -1
                sColumnName = MemoColumns(i)
                If sColumnName.Contains("-") Then sColumnName = sColumnName.Replace("-", "_")
                If sColumnName.Contains(".") Then sColumnName = sColumnName.Replace(".", "")
                If sColumnName.Contains("(") Then sColumnName = sColumnName.Replace("(", "")
                If sColumnName.Contains(")") Then sColumnName = sColumnName.Replace(")", "")

                If sColumnName.Contains(">") Then sColumnName = sColumnName.Replace(">", "groesser")
                If sColumnName.Contains("<") Then sColumnName = sColumnName.Replace("<", "kleiner")

                If sColumnName.Trim <> MemoColumns(i).Trim Then
                    MemoColumns.RemoveAt(i)
                    MemoColumns.Add(sColumnName.Trim)
                End If
            Next
        End If

        'Tabelle gibt es nicht: Erzeugen
        If bTableExist = False Then
            'SQL erzeugen
            sSQL1.Clear()
            ' The column definitions follow the DataTable column order, separated by ", ".
            For Each iCol As DataColumn In oDataTable.Columns
                If sSQL1.Length > 0 Then
                    sSQL1.Append(", ")
                End If
                ' Square brackets keep names with spaces, such as "Preis EUR", valid in Access
                ' SQL.
                sSQL1.Append("[" + iCol.ColumnName + "] ")

                ' Matches on the lowercased CLR type name: Int32 gives "int32" and becomes INT,
                ' Decimal becomes DOUBLE, DateTime becomes DATE. Int16, Single, Boolean and Byte
                ' fall into the Else branch and become TEXT(255), or MEMO when listed in
                ' MemoColumns.
                Select Case iCol.DataType.Name.Trim.ToLower
                    Case "int", "int32", "int64", "uint", "uint32", "uint64"
                        sSQL1.Append("INT")
                    Case "double", "float", "decimal"
                        sSQL1.Append("DOUBLE")
                    Case "guid"
                        sSQL1.Append("GUID")
                    Case "date", "datetime"
                        sSQL1.Append("DATE")
                    Case Else
                        If BaseClasses.clsGlobalFunctions.Contains(MemoColumns, iCol.ColumnName, True) Then
                            sSQL1.Append("MEMO")
                        Else
                            sSQL1.Append("TEXT(255)")
                        End If
                End Select
            Next
            'SQL abschicken
            Execute(oConnection, "CREATE TABLE " + sTableName + " (" + sSQL1.ToString + ")", 0, Nothing, False)
        Else
            'Tabelle existiert: Ist die verlangte Spalte dabei?

            'Feldliste zusammensuchen
            For Each iCol As DataColumn In oDataTable.Columns
                ' Append mode only adds the columns that are missing; existing columns keep their
                ' current types even if the DataTable types differ.
                If ExistField(oConnection, sTableName, iCol.ColumnName, Nothing) = False Then
                    sSQL1.Clear()
                    Select Case iCol.DataType.Name.Trim.ToLower
                        Case "int", "int32", "int64", "uint", "uint32", "uint64"
                            sSQL1.Append("INT")
                        Case "double", "float", "decimal"
                            sSQL1.Append("DOUBLE")
                        Case "guid"
                            sSQL1.Append("GUID")
                        Case "date", "datetime"
                            sSQL1.Append("DATE")
                        Case Else
                            If BaseClasses.clsGlobalFunctions.Contains(MemoColumns, iCol.ColumnName, True) Then
                                sSQL1.Append("MEMO")
                            Else
                                sSQL1.Append("TEXT(255)")
                            End If
                    End Select

                    ' Uses the same type mapping as CREATE TABLE, one ALTER TABLE statement per
                    ' missing column.
                    Execute(oConnection, "ALTER TABLE " + sTableName + " ADD COLUMN [" + iCol.ColumnName + "] " + sSQL1.ToString, 0, Nothing, False)
                End If
            Next
        End If

        'Die Tabelle MUSS jetzt existieren. Ist das nicht der Fall: Abbrechen.
        If ExistTable(oConnection, sTableName, Nothing, False) = False Then
            ' Checks again after CREATE or ALTER, because Execute's result is not evaluated above.
            Throw New Exception("Die Ausgabetabelle konnte nicht erzeugt werden.")
        End If

        'Spaltenliste der neuen oder angepassten Tabelle erzeugen
        sSQL1.Clear()
        ' The bracketed column list is built once and reused for every INSERT; its order matches
        ' the value list built per row.
        For Each iCol As DataColumn In oDataTable.Columns
            If sSQL1.Length > 0 Then
                sSQL1.Append(", ")
            End If
            sSQL1.Append("[" + iCol.ColumnName + "]")
        Next

        'Zeilen anfügen
        For Each iRow As DataRow In oDataTable.Rows
            'Datenliste über alle Spalten einmal aufbauen
            sSQL2.Clear()
            ' Walks the columns in the same order as sSQL1, so each value lines up with its column
            ' name.
            For Each iCol As DataColumn In oDataTable.Columns
                If sSQL2.Length > 0 Then
                    sSQL2.Append(", ")
                End If
                ' DBNull values and excluded columns are written as NULL; excluded columns still
                ' exist in the table but stay empty.
                If iRow(iCol.ColumnName) Is DBNull.Value OrElse BaseClasses.clsGlobalFunctions.Contains(ExcludeColumns, iCol.ColumnName, True) Then
                    sSQL2.Append("NULL")
                Else
                    Select Case iCol.DataType.Name.Trim.ToLower
                        Case "int", "int32", "int64", "uint", "uint32", "uint64"
                            ' CType to Integer throws an OverflowException for Int64 or UInt
                            ' values outside the Int32 range.
                            sSQL2.Append(CType(iRow(iCol.ColumnName), Integer))
                        Case "double", "float", "decimal"
                            ' A comma decimal separator from the current culture becomes a dot for
                            ' SQL; for example 3,5 is written as 3.5.
                            sSQL2.Append(iRow(iCol.ColumnName).ToString.Replace(",", "."))
                        Case "date", "datetime"
                            ' Values that IsDate does not accept are stored as NULL and do not
                            ' fail the insert.
                            If Not IsDate(iRow(iCol.ColumnName)) Then
                                sSQL2.Append("NULL")
                            Else
                                sSQL2.Append(clsGlobalFunctions.FormatDate(CType(iRow(iCol.ColumnName), Date), oConnection, True))
                            End If
                        Case "guid"
                            ' Only strings that IsGUID accepts are formatted for Access; all
                            ' others become NULL.
                            If clsGlobalFunctions.IsGUID(iRow(iCol.ColumnName).ToString) Then
                                sSQL2.Append(clsGlobalFunctions.FormatGUID(iRow(iCol.ColumnName).ToString, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, ",", True))
                            Else
                                sSQL2.Append("NULL")
                            End If
                        Case Else
                            ' MEMO columns keep the full text length.
                            If BaseClasses.clsGlobalFunctions.Contains(MemoColumns, iCol.ColumnName, True) Then
                                sSQL2.Append(clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(iRow(iCol.ColumnName), ""), True, True, "", Enums.eDBMS.eUnbekannt, False, False, False))
                            Else
                                ' Text in TEXT(255) columns is cut to 255 characters; a
                                ' 300-character value keeps its first 255 characters.
                                If clsGlobalFunctions.NZ(iRow(iCol.ColumnName), "").ToString.Length > 255 Then
                                    sSQL2.Append(clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(iRow(iCol.ColumnName), "").ToString.Substring(0, 255).ToString, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False))
                                Else
                                    sSQL2.Append(clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(iRow(iCol.ColumnName), ""), True, True, "", Enums.eDBMS.eUnbekannt, False, False, False))
                                End If
                            End If
                    End Select
                End If
            Next

            'Datensatz anfügen
            Execute(oConnection, "INSERT INTO " + sTableName + " (" + sSQL1.ToString + ") VALUES (" + sSQL2.ToString + ")", 0, Nothing, False)
        Next
        Finally
        ' Closes the connection in every case, so the file is released before the move below; if
        ' an exception was raised, the move is skipped and the temp file stays where it is.
        CloseConnection(oConnection, True)
        End Try

        'Wenn der Dateiname ein Pfad auf ein Netzlaufwerk ist, dann kopieren
        If sStartFolder.Trim <> "" Then
            'Alle Dateien entfernen
            If System.IO.File.Exists(sStartFolder) Then
                ' The network target is deleted first because File.Move does not overwrite an
                ' existing file.
                System.IO.File.Delete(sStartFolder)
            End If

            'Meldung und Rücksprung
            If System.IO.File.Exists(sStartFolder) Then
                ' The target could not be deleted, for example because it is still in use.
                Throw New Exception("Die Ausgabedatei konnte nicht erzeugt werden.")
            End If

            'Datei explizit kopieren
            System.IO.File.Move(sFileName, sStartFolder)
        End If
    End Sub

    ''' <summary>Daten einer DataTable in eine Textdatei schreiben</summary>
    Public Sub DataTableToCSVFile(oDataTable As DataTable, sFilePath As String, Optional Trennzeichen As String = ",", Optional Textbegrenzung As String = """")
        ' Append is False, so an existing file is overwritten.
        Dim oStreamWriter As New System.IO.StreamWriter(sFilePath, False)

        '------------------------------------------------------------------------
        'Alle Spaltenüberschriften wie die Namen der Eigenschaften ausgeben
        'Trennzeichen zwischen den Spaltenüberschriften ausgeben
        '------------------------------------------------------------------------
        For i As Integer = 0 To oDataTable.Columns.Count - 1
            ' Header names are wrapped in the text qualifier without doubling any qualifier inside
            ' them.
            oStreamWriter.Write(Textbegrenzung)
            oStreamWriter.Write(oDataTable.Columns(i).ColumnName)
            oStreamWriter.Write(Textbegrenzung)
            ' Writes a separator after every header except the last.
            If i < oDataTable.Columns.Count - 1 Then 'Nicht bei der letzten Spalte
                oStreamWriter.Write(Trennzeichen)
            End If
        Next
        ' Ends the header line with the writer's NewLine.
        oStreamWriter.Write(oStreamWriter.NewLine)

        '------------------------------------------------------------------------
        'Alle Zeilen überschreiben
        '------------------------------------------------------------------------
        For Each oRow As DataRow In oDataTable.Rows
            For i As Integer = 0 To oDataTable.Columns.Count - 1
                'Wenn der Wert DBNull ist, wird in die Datei nichts geschrieben! Erst mal abprüfen.
                If Not System.Convert.IsDBNull(oRow.Item(i)) Then
                    Dim sValue As String = oRow.Item(i).ToString
                    ' Numeric columns, as decided by IsColumnNumeric, are written without
                    ' qualifier and with a dot as decimal separator.
                    If IsColumnNumeric(oDataTable.Columns(i)) Then
                        oStreamWriter.Write(sValue.Replace(",", "."))
                    Else
                        ' Qualifiers inside the value are doubled: He said "hi" becomes "He said
                        ' ""hi""". With an empty qualifier, values are written unchanged.
                        If Textbegrenzung <> "" Then sValue = sValue.Replace(Textbegrenzung, Textbegrenzung + Textbegrenzung)
                        oStreamWriter.Write(Textbegrenzung)
                        oStreamWriter.Write(sValue)
                        oStreamWriter.Write(Textbegrenzung)
                    End If
                End If

                'Trennzeichen schreiben
                If i < oDataTable.Columns.Count - 1 Then 'Nicht bei der letzten Spalte
                    ' Written even after an empty DBNull field, so every row has the same number
                    ' of fields.
                    oStreamWriter.Write(Trennzeichen)
                End If
            Next

            'neue Zeile
            oStreamWriter.Write(oStreamWriter.NewLine)
        Next

        'Datei schließen
        oStreamWriter.Close()
    End Sub


#Region "DataTable - Funktionen"
    ''' <summary>Schreibt den Inhalt eines dataSets in eine Excel-Datei</summary>
    Public Sub DataSetToExcelFile(ByVal oDataSet As DataSet, ByVal sFileName As String)
        ' The extension is lowercased, so ".XLSX" is handled like ".xlsx".
        Dim sExtension As String = IO.Path.GetExtension(sFileName).Trim.ToLower

        Select Case sExtension
            Case ".xlsx"
                Dim oXLSX As New Controls.clsXLSX
                ' Every table goes into the same file, each passed with its own TableName.
                For Each iTable As DataTable In oDataSet.Tables
                    oXLSX.DataTableToExcel(iTable, sFileName, iTable.TableName, Nothing)
                Next
            Case ".ods"
                Dim oODS As New Controls.clsODS
                For Each iTable As DataTable In oDataSet.Tables
                    oODS.DataTableToODS(iTable, sFileName, iTable.TableName, Nothing)
                Next
            Case Else
                ' Unsupported extensions return without writing and without raising an error.
                Return
        End Select
    End Sub

    ''' <summary>Den Inhalt einer DataTable in eine Excel-Datei schreiben</summary>
    Public Sub DataTableToExcelFile(ByVal oDataTable As DataTable,
                                    ByVal sFileName As String,
                                    ByVal sTableName As String,
                                    Optional ByVal ExcludeColumns As List(Of String) = Nothing)
        Dim sExtension As String = IO.Path.GetExtension(sFileName).Trim.ToLower

        Select Case sExtension
            Case ".xlsx"
                Dim oXLSX As New Controls.clsXLSX
                ' Excluded columns are registered with the writer before DataTableToExcel is
                ' called.
                If Not ExcludeColumns Is Nothing Then
                    For Each sColumnName As String In ExcludeColumns
                        oXLSX.ExcludeColumns_Add(sColumnName)
                    Next
                End If
                oXLSX.DataTableToExcel(oDataTable, sFileName, sTableName, Nothing)
            ' Same flow for .ods, with ExcludeColumns handed to the ODS writer before it writes.
            Case ".ods"
                Dim oODS As New Controls.clsODS
                If Not ExcludeColumns Is Nothing Then
                    For Each sColumnName As String In ExcludeColumns
                        oODS.ExcludeColumns_Add(sColumnName)
                    Next
                End If
                oODS.DataTableToODS(oDataTable, sFileName, sTableName, Nothing)
            Case Else
                ' Unsupported extensions return without writing anything.
                Return
        End Select
    End Sub

#End Region


#End Region


    'Datenbank-Management-Funktionen
    Public Function DBMSText(oDBMS As Enums.eDBMS) As String
        ' Long German display text; eDBF, eMySQL and ePostGreSQL have no case here and return "".
        Select Case oDBMS
            Case Enums.eDBMS.eAccess
                Return "Microsoft Access-Datenbank"
            Case Enums.eDBMS.eDBase
                Return "DBase-Datenbank"
            Case Enums.eDBMS.eOracle
                Return "Oracle-Datenbank"
            Case Enums.eDBMS.eSQLite
                Return "SQLite-Datenbank"
            Case Enums.eDBMS.eSQLServer
                Return "SQL Server-Datenbank"
            Case Enums.eDBMS.eSQLServerCompact
                Return "SQL Server Compact-Datenbank"
            Case Enums.eDBMS.eUnbekannt
                Return "Unbekanntes DBMS"
            Case Else
                Return ""
        End Select
    End Function

    Public Function DBMS(Connection As Object) As Enums.eDBMS
        ' Delegates to clsGlobalFunctions.DBMS.
        Return clsGlobalFunctions.DBMS(Connection)
    End Function

    ''' <summary>Anzeigename des Datenbank-Management-System ermitteln</summary>
    Public Function GetDBMSName(nDBMS As Enums.eDBMS) As String
        ' Covers more enum values than DBMSText; any value not listed returns "".
        Select Case nDBMS
            Case Enums.eDBMS.eAccess
                Return "Microsoft Access"
            Case Enums.eDBMS.eDBase
                Return "DBase"
            Case Enums.eDBMS.eDBF
                Return "DBF"
            Case Enums.eDBMS.eMySQL
                Return "MySQL"
            Case Enums.eDBMS.eOracle
                Return "Oracle"
            Case Enums.eDBMS.ePostGreSQL
                Return "PostgreSQL"
            Case Enums.eDBMS.eSQLite
                Return "SQLite"
            Case Enums.eDBMS.eSQLServer
                Return "SQL Server"
            Case Enums.eDBMS.eSQLServerCompact
                Return "SQL Server Compact"
            Case Enums.eDBMS.eUnbekannt
                Return "unbekannt"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Short forms for narrow displays; for example eSQLServerCompact gives "SQL Server CE" and
    ''' eUnbekannt gives "DBMS unbekannt".
    ''' </summary>
    Public Function DBMSShortText(nDBMS As Enums.eDBMS) As String
        Select Case nDBMS
            Case Enums.eDBMS.eAccess
                Return "MS Access"
            Case Enums.eDBMS.eDBase
                Return "DBase"
            Case Enums.eDBMS.eDBF
                Return "DBF"
            Case Enums.eDBMS.eMySQL
                Return "MySQL"
            Case Enums.eDBMS.eOracle
                Return "Oracle"
            Case Enums.eDBMS.ePostGreSQL
                Return "PostgreSQL"
            Case Enums.eDBMS.eSQLite
                Return "SQLite"
            Case Enums.eDBMS.eSQLServer
                Return "SQL Server"
            Case Enums.eDBMS.eSQLServerCompact
                Return "SQL Server CE"
            Case Enums.eDBMS.eUnbekannt
                Return "DBMS unbekannt"
            Case Else
                Return ""
        End Select
    End Function

    Public Function ParseUDLContent_Get_DataSource(UDLContent As String) As String
        Dim oUDL As New clsUDLData

        ' Parses UDL text that is already in memory; DataSource is read after parsing.
        oUDL.FromUDLContent(UDLContent)

        Return oUDL.DataSource
    End Function

    ''' <summary>Datenbank aus der UDL-Datei ermitteln</summary>
    Public Function ParseUDL_Get_DataSource(UDLFile As String) As String
        Dim oUDL As clsUDLData

        ' A missing file returns "" without parsing.
        If Not IO.File.Exists(UDLFile) Then Return ""

        oUDL = New clsUDLData
        oUDL.FromUDLFile(UDLFile)

        Return oUDL.DataSource
    End Function

    Public Function ParseUDLContent_Get_InitialCatalog(UDLContent As String) As String
        Dim oUDL As New clsUDLData

        oUDL.FromUDLContent(UDLContent)

        ' Same parsing as ParseUDLContent_Get_DataSource, but returns InitialCatalog.
        Return oUDL.InitialCatalog
    End Function

End Class
End Namespace
