''' <summary>
''' Stellt ein XML-Dataset bereit, welches ein XML-Dokument verkörpert.
''' </summary>
Public Class clsXMLDataset

    ''' <summary>
    ''' Keys are the trimmed, lower-cased table names, so every lookup ignores case and surrounding
    ''' spaces. The DataTable.TableName itself holds the sanitised form and can differ from its key.
    ''' </summary>
    Private _DataTables As New Dictionary(Of String, DataTable)
    Private _DatasetName As String = "Dataset"
    Private _LoadedFileName As String = ""

    ''' <summary>
    ''' Gibt die Anzahl der Tabellen im Dataset wieder.
    ''' </summary>
    Public ReadOnly Property CountTables As Integer
        Get
            Return _DataTables.Count
        End Get
    End Property

    ''' <summary>
    ''' Gibt zurück, welche Datei geladen ist. Ist leer, wenn keine Datei geladen ist oder aber eine Datei zum speichern angegeben wurde.
    ''' </summary>
    Public ReadOnly Property LoadedFileName As String
        Get
            Return _LoadedFileName
        End Get
    End Property

    ''' <summary>
    ''' Ruft den DatasetNamen ab, bzw. setzt diesen.
    ''' </summary>
    Public Property DatasetName As String
        Get
            Return _DatasetName
        End Get
        Set(value As String)
            _DatasetName = value
        End Set
    End Property

    ''' <summary>
    ''' Leert den Dataset.
    ''' </summary>
    Public Sub Clear()
        _DataTables.Clear()
        _LoadedFileName = ""
        GC.Collect()
    End Sub

#Region "Funktionen zur Arbeit mit Daten"

    ''' <summary>
    ''' Liefert ein Dataset für die entsprechende Tabelle.
    ''' </summary>
    Public Function GetDataSet(TableName As String, WhereClause As String, Optional ColumnName As String = "", Optional ColumnNames As List(Of String) = Nothing) As DataSet
        Dim oView As DataView = Nothing
        Dim oDS As New DataSet

        Try

            ' Unlike GetDataTable, a missing table or an error yields an empty DataSet, never
            ' Nothing.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return oDS
            If IsNothing(ColumnNames) Then ColumnNames = New List(Of String)
            If ColumnName.Trim <> "" Then clsGlobalFunctions.AddItem(ColumnNames, ColumnName.Trim, True)

            oView = New DataView(_DataTables(TableName.Trim.ToLower))
            ' An empty filter keeps all rows. A bad expression or an unknown column throws and is
            ' caught below.
            oView.RowFilter = WhereClause

            If ColumnNames.Count > 0 Then
                oDS.Tables.Add(oView.ToTable(False, ColumnNames.ToArray))
            Else
                oDS.Tables.Add(oView.ToTable)
            End If

            Return oDS

        Catch ex As Exception
            Return oDS
        Finally
            If IsNothing(oView) = False Then
                oView.Dispose()
                oView = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Liefert eine Tabellensicht für die entsprechende Tabelle.
    ''' </summary>
    Public Function GetDataTable(TableName As String, WhereClause As String, Optional ColumnName As String = "", Optional ColumnNames As List(Of String) = Nothing) As DataTable
        Dim oView As DataView = Nothing
        Try

            ' A missing table or an error returns Nothing, so callers must check before use.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return Nothing
            If IsNothing(ColumnNames) Then ColumnNames = New List(Of String)
            If ColumnName.Trim <> "" Then clsGlobalFunctions.AddItem(ColumnNames, ColumnName.Trim, True)

            oView = New DataView(_DataTables(TableName.Trim.ToLower))
            oView.RowFilter = WhereClause

            If ColumnNames.Count > 0 Then
                Return oView.ToTable(False, ColumnNames.ToArray)
            Else
                Return oView.ToTable
            End If

        Catch ex As Exception
            Return Nothing
        Finally
            If IsNothing(oView) = False Then
                oView.Dispose()
                oView = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Gibt den Maximalwert eines Feldes einer Tabelle zurück. Das Feld muss numerisch sein.
    ''' </summary>
    Public Function DMax(TableName As String, FieldName As String) As Integer
        Dim sFieldName As String = FieldName

        Try

            ' 0 is returned for a missing table or column, an empty table and any error, so a real
            ' 0 cannot be told apart from these.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return 0
            If _DataTables(TableName.Trim.ToLower).Columns.Contains(sFieldName) = False Then Return 0

            ' Because the selector returns Object, Max uses the default comparer and yields
            ' Nothing on an empty table instead of throwing.
            Dim oMax As Object = _DataTables(TableName.Trim.ToLower).AsEnumerable.Where(Function(row) Not IsDBNull(row(sFieldName))).Max(Function(row) row(sFieldName))
            If IsNothing(oMax) Then Return 0

            If (clsGlobalFunctions.IsNumber(oMax)) = False Then Return 0
            ' The Object is converted to Integer on return. Fractions are rounded to even, so 2.5
            ' becomes 2, and values outside the Integer range throw, which returns 0.
            Return oMax

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Gibt den Minimalwert eines Feldes einer Tabelle zurück. Das Feld muss numerisch sein.
    ''' </summary>
    Public Function DMin(TableName As String, FieldName As String) As Integer
        Dim sFieldName As String = FieldName

        Try

            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return 0
            If _DataTables(TableName.Trim.ToLower).Columns.Contains(sFieldName) = False Then Return 0

            Dim oMin As Object = _DataTables(TableName.Trim.ToLower).AsEnumerable.Where(Function(row) Not IsDBNull(row(sFieldName))).Min(Function(row) row(sFieldName))
            If IsNothing(oMin) Then Return 0

            If (clsGlobalFunctions.IsNumber(oMin)) = False Then Return 0
            ' Same conversion and fallbacks as DMax.
            Return oMin

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Prüft, wie viele Datensätze einer bestimmten Bedingungen in der Tabelle vorhanden sind.
    ''' </summary>
    Public Function DCount(TableName As String, WhereClause As String) As Integer

        Try

            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return 0
            ' An empty WhereClause selects all rows; an invalid expression ends in 0.
            Return _DataTables(TableName.Trim.ToLower).Select(WhereClause).Length

        Catch ex As Exception
            Return 0
        End Try

    End Function

#End Region

#Region "Funktionen zur Arbeit mit Tabellen"

    ''' <summary>
    ''' Gibt einen XML-gültigen Namen zurück.
    ''' </summary>
    Private Function GetValidXMLName(Name As String) As String
        Dim s As String = ""
        Try

            s = Name
            ' Only characters invalid in file names, and spaces below, are replaced; XML name
            ' rules are not enforced. Example: "a  b?" becomes "a__b_", then "a_b_" after
            ' collapsing, then "a_b".
            s = Text.RegularExpressions.Regex.Replace(s, $"[{Text.RegularExpressions.Regex.Escape(New String(IO.Path.GetInvalidFileNameChars))}]", "_")
            s = s.Replace(" ", "_")
            s = s.Trim

            While s.Contains("__")
                s = s.Replace("__", "_").Trim
            End While

            ' One underscore per end is enough because runs were already collapsed to a single
            ' one.
            If s.EndsWith("_") Then s = s.Substring(0, s.Length - 1).Trim
            If s.StartsWith("_") Then s = s.Substring(1).Trim
            Return s

        Catch ex As Exception
            Return Name
        End Try
    End Function

    ''' <summary>
    ''' Fügt einer bestehenden Tabelle eine Datenzeile hinzu. Ist die Tabelle nicht vorhanden, wird sie folgend autmomtaisch angelegt.
    ''' </summary>
    Public Function AddDataRow(TableName As String, oRow As DataRow) As Boolean
        Dim oNewRow As DataRow
        Try

            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then
                ' A missing table is created from the row's own table as schema only, with its
                ' names passed through GetValidXMLName.
                Call AddDataTable(TableName, oRow.Table, Nothing, False, True)
            End If

            oNewRow = _DataTables(TableName.Trim.ToLower).NewRow
            For Each oColumn As DataColumn In oRow.Table.Columns
                ' Values are copied into the target columns under the sanitised source column
                ' names, so this only succeeds where those match. Otherwise the assignment throws
                ' and False is returned.
                oNewRow(GetValidXMLName(oColumn.ColumnName)) = oRow(oColumn.ColumnName)
            Next
            _DataTables(TableName.Trim.ToLower).Rows.Add(oNewRow)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fügt dem Dataset eine DataTable hinzu, bzw. erweitert eine bestehende DataTable. 
    ''' </summary>
    ''' <param name="OnlySchema">Gibt an, ob nur die Spalten kopiert werden sollen oder auch die Datensätze.</param>
    Public Function AddDataTable(TableName As String, oTable As DataTable, Optional oExculdeColumns As List(Of String) = Nothing, Optional AppendToDataTable As Boolean = False, Optional OnlySchema As Boolean = False) As Boolean
        Dim sOutfile As String = ""

        Try

            ' Appending requires every non-excluded incoming column to exist in the target under
            ' its sanitised name. One missing column rejects the whole call before anything
            ' changes. Target columns absent from the source are allowed.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = True And AppendToDataTable = True Then

                'Wir fügen einen ergänzende DataTable hinzu und prüfen dafür, ob die Spalten existieren.
                For Each oColumn As DataColumn In oTable.Columns
                    If IsNothing(oExculdeColumns) = False Then
                        If clsGlobalFunctions.Contains(oExculdeColumns, oColumn.ColumnName, True) = True Then Continue For
                    End If
                    If _DataTables(TableName.Trim.ToLower).Columns.Contains(GetValidXMLName(oColumn.ColumnName)) = False Then Return False
                Next
            End If

            ' Replacing drops the old table first, so the Add branch below takes the new copy.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = True And AppendToDataTable = False Then
                'Wir wollen die Tabelle erneuern, haben sie aber schon -> Wir löschen sie daher erst
                Call _DataTables.Remove(TableName.Trim.ToLower)
            End If

            'Wir laden die neue Tabelle ein
            Dim oNewTable As DataTable
            ' The copy leaves the caller's table untouched and outside this dataset.
            oNewTable = oTable.Copy
            oNewTable.TableName = GetValidXMLName(TableName)

            'Spaltennamen umbenennen
            For i As Integer = 0 To oNewTable.Columns.Count - 1
                oNewTable.Columns.Item(i).ColumnName = GetValidXMLName(oNewTable.Columns.Item(i).ColumnName)
            Next

            'Spalten auslassen
            If IsNothing(oExculdeColumns) = False Then
                ' Exclusions are sanitised and matched here against the sanitised names, while the
                ' append check above matched them against the original names.
                For Each s As String In oExculdeColumns
                    If oNewTable.Columns.Contains(GetValidXMLName(s)) = True Then
                        oNewTable.Columns.Remove(GetValidXMLName(s))
                    End If
                Next
            End If

            'Datensätze auslassen
            If OnlySchema = True Then
                oNewTable.Rows.Clear()
            End If

            'Tabelle hinzufügen, oder flach als Zeile einfügen.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then
                _DataTables.Add(TableName.Trim.ToLower, oNewTable)
            Else
                For Each oRow As DataRow In oNewTable.Rows
                    ' ImportRow matches columns by name and keeps the row state of the source row.
                    _DataTables(TableName.Trim.ToLower).ImportRow(oRow)
                Next
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Löscht eine Tabelle aus dem Dataset.
    ''' </summary>
    Public Function RemoveDataTable(TableName As String, oTable As DataTable) As Boolean
        Try

            ' Removing a table that does not exist counts as success.
            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return True
            _DataTables.Remove(TableName.Trim.ToLower)
            Return True

        Catch ex As Exception
            Return False
        Finally
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Liefert eine Tabelle aus dem Dataset, sofern vorhanden.
    ''' </summary>
    Public Function GetTable(TableName As String) As DataTable
        Try

            If _DataTables.ContainsKey(TableName.Trim.ToLower) = False Then Return Nothing
            Return _DataTables(TableName.Trim.ToLower)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Liefert eine Tabelle aus dem Dataset, sofern vorhanden.
    ''' </summary>
    Public Function GetTable(Index As Integer) As DataTable
        Try

            If Index < 0 Then Return Nothing
            If Index >= _DataTables.Count Then Return Nothing
            ' The index follows the enumeration order of the dictionary keys.
            Return _DataTables(_DataTables.Keys(Index))

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Prüft, ob eine Tabelle vorhanden ist.
    ''' </summary>
    Public Function ContainsTable(TableName As String) As Boolean
        Try

            If _DataTables.ContainsKey(TableName.Trim.ToLower) = True Then Return True
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Dateifunktionen"
    ''' <summary>
    ''' Speichert den Dataset als XML.
    ''' </summary>
    Public Function WriteXML(FileName As String, Optional WriteSchema As Boolean = False) As Boolean
        Dim oDS As New DataSet
        Dim oFiles As New clsFileFunctions

        Dim sOutfile As String = ""
        Dim sSchemaFile As String = ""
        Dim sCheckSumFileName As String = ""
        Dim sChecksum As String = ""

        Try


            'Das Dataset generieren
            For i As Integer = 0 To _DataTables.Count - 1
                ' Copies are needed because a DataTable can belong to only one DataSet; the stored
                ' tables stay in the dictionary.
                oDS.Tables.Add(_DataTables(_DataTables.Keys(i)).Copy)
            Next
            oDS.DataSetName = DatasetName

            sOutfile = FileName
            ' Example: "C:\data\stock.xml" gives "C:\data\stock.xsd" here and
            ' "C:\data\stock.checksum" below. Files that differ only in extension share these
            ' names.
            sSchemaFile = IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & ".xsd")
            sCheckSumFileName = ""

            'Wenn das Schema mitgespeichert werden soll, das Dateisystem vorbereiten
            If WriteSchema = True Then
                If IO.File.Exists(sOutfile) = True Then IO.File.Delete(sOutfile)
                If IO.File.Exists(sOutfile) = True Then Return False

                If IO.File.Exists(sSchemaFile) = True Then IO.File.Delete(sSchemaFile)
                If IO.File.Exists(sSchemaFile) = True Then Return False

                'Dataset in Filesystem speichern.
                oDS.WriteXml(sOutfile, XmlWriteMode.WriteSchema)
                ' With WriteSchema the schema goes both inline into the XML and into the separate
                ' .xsd.
                oDS.WriteXmlSchema(sSchemaFile)
            Else
                'Dataset-Schema vorbereiten
                If IO.File.Exists(sOutfile) = True Then IO.File.Delete(sOutfile)
                If IO.File.Exists(sOutfile) = True Then Return False

                'Dataset in Filesystem speichern.
                oDS.WriteXml(sOutfile, XmlWriteMode.IgnoreSchema)
            End If

            oDS.Dispose()
            oDS = Nothing

            'Liegt die Datei vor?
            If IO.File.Exists(sOutfile) = False Then Return False

            'Prüfsumme ermitteln
            sChecksum = oFiles.GetChecksum(sOutfile)

            'Gibt es schon eine Prüfsumme? Dann lösche sie
            If IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(sOutfile), IO.Path.GetFileNameWithoutExtension(sOutfile) & ".checksum")) Then
                ' The checksum is taken after the XML is fully written, and LoadXML rejects the
                ' file unless it matches this value.
                IO.File.Delete(IO.Path.Combine(IO.Path.GetDirectoryName(sOutfile), IO.Path.GetFileNameWithoutExtension(sOutfile) & ".checksum"))
            End If

            'Prüfsumme hinzufügen
            IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(sOutfile), IO.Path.GetFileNameWithoutExtension(sOutfile) & ".checksum"), sChecksum)

            Return True

        Catch ex As Exception
            Return False
        Finally
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Lädt einen XML-Dataset aus dem Filesystem. Dabei wird auch eine Prüfsummenprüfung durchgeführt.
    ''' </summary>
    Public Function LoadXML(FileName As String) As Boolean
        Dim oDS As New DataSet
        Dim oFiles As New clsFileFunctions

        Dim sChecksum As String = ""
        Dim sStoredChecksum As String = ""

        Try
            ' Clearing first means every False return, including a checksum mismatch, leaves an
            ' empty dataset and an empty LoadedFileName.
            Call Clear()

            'Ist die Datei vorhanden
            If IO.File.Exists(FileName) = False Then Return False

            'Prüfsumme noch vorhanden?
            If IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & ".checksum")) = False Then Return False

            'Daten einladen, falls die Prüfsumme gleich ist.
            sChecksum = oFiles.GetChecksum(FileName)
            ' A missing .checksum file has already rejected the load above.
            sStoredChecksum = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & ".checksum"))

            ' Whitespace around either checksum is ignored, and a mismatch rejects the file before
            ' it is parsed.
            If sChecksum.Trim <> sStoredChecksum.Trim Then Return False

            'Datei aus dem Filesystem laden
            oDS.ReadXml(FileName, XmlReadMode.Auto)

            'Namen einsetzen
            _DatasetName = oDS.DataSetName
            _LoadedFileName = FileName

            'Tabellen anfügen. 
            For Each oTable As DataTable In oDS.Tables
                ' Tables are re-keyed by the name stored in the file, which is the sanitised one.
                ' A table added as "My Table" under key "my table" comes back under "my_table".
                ' Files written without schema are read back with inferred columns typed String.
                Call AddDataTable(oTable.TableName, oTable, Nothing, False, False)
            Next

            Return True

        Catch ex As Exception
            Call Clear()
            Return False
        Finally
            ' AddDataTable stored copies, so disposing oDS does not touch the loaded tables.
            oDS.Dispose()
            oDS = Nothing
        End Try
    End Function
#End Region


End Class
