' Holds a set of named DataTables in a dictionary keyed by the trimmed, lower-cased table name. It
' fills that set from an XML string, a checksummed XML file, an online storage or a database
' connection. Every loader hands each incoming table to AddDataTable, which copies it and makes
' its table and column names XML-conform, so a stored table's name can differ from its key.
' Callers read tables back through GetTable, filtered copies, aggregate helpers or a DataSet with
' fixed parent-child relations. WriteXML writes the tables out together with a checksum file, and
' LoadXML checks that file before reading.
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Klasse zur Abbildung eines DataSet-Objektes für die Datenbank.
''' </summary>
Public Class clsDataBaseDataset

    ''' <summary>
    ''' Dictionary, welches das Datenset abbildet.
    ''' </summary>
    Private _DataTables As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable)

    ''' <summary>
    ''' Speicher-Instanz.
    ''' </summary>
    Private _Storage As clsStorage = Nothing

    ''' <summary>
    ''' Raw name, set through DataSetName or taken from a loaded source; it is sanitized only when
    ''' read back through DataSetName, and Clear leaves it unchanged.
    ''' </summary>
    Private _DatasetName As String = "Dataset"
    ''' <summary>
    ''' Set by LoadXML to the file path and by LoadConnection to the caller-given name; Clear and
    ''' LoadXMLString reset it to empty.
    ''' </summary>
    Private _LoadedFileName As String = ""
    ''' <summary>
    ''' Set only after LoadStorage has walked its tables, which includes a run the user cancelled;
    ''' Clear resets it.
    ''' </summary>
    Private _LoadedID_Storage As String = ""

    ''' <summary>
    ''' Creates the storage client on first use and gives it the application's proxy, so every
    ''' storage call in LoadStorage reuses one instance with that proxy.
    ''' </summary>
    Private ReadOnly Property Storage As clsStorage
        Get

            If (_Storage Is Nothing) Then
                _Storage = New clsStorage

                ' Reads the proxy through the Application given to the constructor, so that
                ' instance must be set before storage is first used.
                _Storage.Proxy = _Application.Proxy.Proxy

            End If

            Return _Storage

        End Get
    End Property

    ''' <summary>
    ''' Gibt die Instanz der clsApplication-Klasse zurück.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication = Nothing

    Public ReadOnly Property CountTables As Integer
        Get

            Return _DataTables.Count

        End Get
    End Property

    Public ReadOnly Property LoadedFileName As String
        Get
            Return _LoadedFileName
        End Get
    End Property

    Public ReadOnly Property LoadedID_Storage As String
        Get
            Return _LoadedID_Storage
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the sanitized form of the stored name, while the setter keeps the raw
    ''' text; for example, a name set as "My  Data/Set" reads back as "My_Data_Set". WriteXML uses
    ''' this getter for the root element.
    ''' </summary>
    Public Property DataSetName As String
        Get

            Return Me.GetValidXMLName(_DatasetName)

        End Get
        Set(value As String)

            _DatasetName = value

        End Set
    End Property

    ''' <summary>
    ''' Konstruktor zur Erzeugung einer neun Instanz
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' Fills the backing field of the read-only Application property, which Storage,
        ' LoadStorage and LoadConnection rely on.
        _Application = Application

    End Sub

    ''' <summary>
    ''' Leert das Dataset
    ''' </summary>
    Public Sub Clear()

        ' Resets only the tables and the load markers; the dataset name keeps its last value until
        ' a loader overwrites it.
        _DataTables.Clear()
        _LoadedFileName = ""
        _LoadedID_Storage = ""

    End Sub

    ''' <summary>
    ''' Links tblDaten to tblDatenZusatz and tblDetails by GUID_Daten, and tblGeometrie to
    ''' tblGeometrieDetails and tblGeometrieOrtstypen by GUID_Ort. Each relation is added only when
    ''' both tables and the key column in each are present, so a partial set simply yields fewer
    ''' relations.
    ''' </summary>
    Public Function GetDataSetWithRelations() As DataSet
        Dim oData As DataSet = New DataSet()
        Dim PrimaryKeyColumn As DataColumn
        Dim ForeignKeyColumn As DataColumn

        For Each sKey In _DataTables.Keys

            ' Adds the instances held by this object rather than copies, so edits made through the
            ' returned set change the stored tables directly.
            oData.Tables.Add(_DataTables.Item(sKey))

        Next

        oData.Relations.Clear()

        ' Looks tables up by their TableName, which AddDataTable set to the XML-conform form, not
        ' by the lower-cased dictionary key.
        If (oData.Tables.Contains("tblDaten") = True And oData.Tables.Contains("tblDatenZusatz") = True) Then
            If (oData.Tables("tblDaten").Columns.Contains("GUID_Daten") = True And oData.Tables("tblDatenZusatz").Columns.Contains("GUID_Daten") = True) Then
                PrimaryKeyColumn = oData.Tables("tblDaten").Columns("GUID_Daten")
                ForeignKeyColumn = oData.Tables("tblDatenZusatz").Columns("GUID_Daten")
                ' The last argument False creates the relation without unique or foreign-key
                ' constraints. Orphan child rows or duplicate parent keys therefore do not make
                ' the call fail.
                oData.Relations.Add("Relation_tblDaten_tblDatenZusatz", PrimaryKeyColumn, ForeignKeyColumn, False)
            End If
        End If

        If (oData.Tables.Contains("tblDaten") = True And oData.Tables.Contains("tblDetails") = True) Then
            If (oData.Tables("tblDaten").Columns.Contains("GUID_Daten") = True And oData.Tables("tblDetails").Columns.Contains("GUID_Daten") = True) Then
                PrimaryKeyColumn = oData.Tables("tblDaten").Columns("GUID_Daten")
                ForeignKeyColumn = oData.Tables("tblDetails").Columns("GUID_Daten")
                oData.Relations.Add("Relation_tblDaten_tblDetails", PrimaryKeyColumn, ForeignKeyColumn, False)
            End If
        End If

        ' Relates the geometry tables through GUID_Ort under the same presence rules as the data
        ' tables above.
        If (oData.Tables.Contains("tblGeometrie") = True And oData.Tables.Contains("tblGeometrieDetails") = True) Then
            If (oData.Tables("tblGeometrie").Columns.Contains("GUID_Ort") = True And oData.Tables("tblGeometrieDetails").Columns.Contains("GUID_Ort") = True) Then
                PrimaryKeyColumn = oData.Tables("tblGeometrie").Columns("GUID_Ort")
                ForeignKeyColumn = oData.Tables("tblGeometrieDetails").Columns("GUID_Ort")
                oData.Relations.Add("Relation_tblGeometrie_tblGeometrieDetails", PrimaryKeyColumn, ForeignKeyColumn, False)
            End If
        End If

        If (oData.Tables.Contains("tblGeometrie") = True And oData.Tables.Contains("tblGeometrieOrtstypen") = True) Then
            If (oData.Tables("tblGeometrie").Columns.Contains("GUID_Ort") = True And oData.Tables("tblGeometrieOrtstypen").Columns.Contains("GUID_Ort") = True) Then
                PrimaryKeyColumn = oData.Tables("tblGeometrie").Columns("GUID_Ort")
                ForeignKeyColumn = oData.Tables("tblGeometrieOrtstypen").Columns("GUID_Ort")
                oData.Relations.Add("Relation_tblGeometrie_tblGeometrieOrtstypen", PrimaryKeyColumn, ForeignKeyColumn, False)
            End If
        End If

        Return oData

    End Function

    ''' <summary>
    ''' Erzeugt einen Dataset.
    ''' </summary>
    ''' <remarks>Anmerkung: Der "Filter" wird hierbei nicht berücksichtigt.</remarks>
    Public Function GetDataSet(ByVal TableName As String, ByVal WhereClause As String, Optional ByVal ColumnName As String = "", Optional ByVal ColumnNames As List(Of String) = Nothing) As DataSet
        Dim oView As DataView
        Dim oData As DataSet = New DataSet()

        ' Matches the name after trimming and lower-casing, so " TblDaten " finds the table stored
        ' under "tbldaten". An unknown name returns an empty DataSet rather than Nothing.
        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return oData

        ' Extends a caller-supplied list in place with ColumnName, so a list passed again already
        ' contains it.
        If (ColumnNames Is Nothing) Then ColumnNames = New List(Of String)
        If (ColumnName.Trim <> "") Then
            If (ColumnNames.Contains(ColumnName.Trim) = False) Then ColumnNames.Add(ColumnName.Trim)
        End If

        oView = New DataView(_DataTables.Item(TableName.Trim.ToLower))
        ' WhereClause uses DataView filter-expression syntax; an empty string applies no filter
        ' and keeps every row.
        oView.RowFilter = WhereClause

        If (ColumnNames.Count > 0) Then
            ' With False, ToTable keeps duplicate rows and returns only the listed columns, in the
            ' list's order. A listed name that is not a column makes ToTable throw.
            oData.Tables.Add(oView.ToTable(False, ColumnNames.ToArray))
        Else
            ' Without a column list, the result is an independent copy of the filtered rows with
            ' all columns.
            oData.Tables.Add(oView.ToTable)
        End If

        oView?.Dispose()

        Return oData

    End Function


    ''' <summary>
    ''' Erzeugt eine Datatable.
    ''' </summary>
    ''' <remarks>Anmerkung: Der "Filter" wird hierbei nicht berücksichtigt.</remarks>
    Public Function GetDataTable(ByVal TableName As String, ByVal WhereClause As String, Optional ByVal ColumnName As String = "", Optional ByVal ColumnNames As List(Of String) = Nothing) As DataTable
        Dim oDataView As DataView = Nothing

        Try

            ' An unknown table name returns Nothing here, where GetDataSet returns an empty set.
            If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return Nothing

            If (ColumnNames Is Nothing) Then ColumnNames = New List(Of String)
            If (ColumnName.Trim <> "") Then
                If (ColumnNames.Contains(ColumnName.Trim) = False) Then ColumnNames.Add(ColumnName.Trim)
            End If

            oDataView = New DataView(Me._DataTables.Item(TableName.Trim.ToLower))
            oDataView.RowFilter = WhereClause

            If (ColumnNames.Count > 0) Then
                Return oDataView.ToTable(False, ColumnNames.ToArray)
            Else
                Return oDataView.ToTable
            End If

        Catch ex As Exception

            ' Any failure, such as a malformed WhereClause or an unknown column name, is rethrown
            ' with the original as the inner exception.
            Throw New Exception("Die Datatable konnte nicht erfolgreich erstellt werden.", ex)

        Finally

            ' Runs after ToTable has built the returned table, which does not depend on the view.
            oDataView?.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Gibt den Maximumwert einer Spalte zurück.
    ''' </summary>
    Public Function DMax(ByVal TableName As String, ByVal FieldName As String) As Integer
        Dim oValue As Object
        Dim sFieldName As String = FieldName

        ' A missing table or column yields 0, as does a column that holds no non-null values.
        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return 0
        If (_DataTables.Item(TableName.Trim.ToLower).Columns.Contains(sFieldName) = False) Then Return 0

        ' Skips DBNull cells before Max compares the remaining values as objects; for 3, DBNull
        ' and 7 the result is 7. When no value remains, Max returns Nothing for this object
        ' sequence.
        oValue = _DataTables.Item(TableName.Trim.ToLower).AsEnumerable.Where(Function(row) Not IsDBNull(row(sFieldName))).Max(Function(row) row(sFieldName))

        If (oValue Is Nothing) Then Return 0
        If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = False) Then Return 0

        ' The object is converted to Integer on return, and only values that
        ' clsGlobalFunctions.IsNumber accepts get this far.
        Return oValue

    End Function

    ''' <summary>
    ''' Gibt den Minimumwert einer Spalte zurück.
    ''' </summary>
    Public Function DMin(ByVal TableName As String, ByVal FieldName As String) As Integer
        Dim oValue As Object
        Dim sFieldName As String = FieldName

        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return 0
        If (_DataTables.Item(TableName.Trim.ToLower).Columns.Contains(sFieldName) = False) Then Return 0

        ' Mirrors DMax: for 3, DBNull and 7 the result is 3, and an empty or all-null column gives
        ' Nothing and therefore 0.
        oValue = _DataTables.Item(TableName.Trim.ToLower).AsEnumerable.Where(Function(row) Not IsDBNull(row(sFieldName))).Min(Function(row) row(sFieldName))

        If (oValue Is Nothing) Then Return 0
        If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = False) Then Return 0

        Return oValue

    End Function

    ''' <summary>
    ''' Gibt die Anzahl der Datensätze bei einem bestimmten Kriterium zurück.
    ''' </summary>
    Public Function DCount(ByVal TableName As String, ByVal WhereClause As String) As Integer

        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return 0

        ' DataTable.Select returns the rows matching the filter expression. An empty WhereClause
        ' matches all rows, and an invalid expression throws from Select.
        Return _DataTables.Item(TableName.Trim.ToLower).Select(WhereClause).Length

    End Function

    ''' <summary>
    ''' Gibt einen gültigen XML-Knotennamen zurück.
    ''' </summary>
    Private Function GetValidXMLName(ByVal Name As String) As String
        ' Applied to the dataset name, table names and every column name. Invalid file-name
        ' characters and spaces become underscores, runs of underscores shrink to one, and one
        ' underscore is cut at each end. For example, " a / b " becomes "_a___b_" and ends as
        ' "a_b"; an empty name stays empty.
        Dim sName As String = Name

        sName = System.Text.RegularExpressions.Regex.Replace(sName, $"[{System.Text.RegularExpressions.Regex.Escape(New String(System.IO.Path.GetInvalidFileNameChars()))}]", "_")
        sName = sName.Replace(" ", "_")
        sName = sName.Trim()

        Do While (sName.Contains("__") = True)

            ' Replace works on non-overlapping pairs, so each pass only shortens a run: "___"
            ' becomes "__" and then "_". That is why the loop repeats until no pair is left.
            sName = sName.Replace("__", "_").Trim()

        Loop

        ' After collapsing, at most one underscore is left at each end, so one cut per side is
        ' enough; a name of just "_" ends up empty.
        If (sName.EndsWith("_")) Then sName = sName.Substring(0, sName.Length - 1).Trim
        If (sName.StartsWith("_")) Then sName = sName.Substring(1).Trim

        Return sName

    End Function

    ''' <summary>
    ''' Fügt einen DataRow hinzu.
    ''' </summary>
    Public Function AddDataRow(ByVal TableName As String, ByVal oRow As DataRow) As Boolean
        ' Copies a row into the stored table of that name. When that table is not stored yet, it
        ' is first created from the row's own table.
        Dim oTempRow As DataRow = Nothing

        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then
            ' OnlySchema True takes the source table's schema but none of its rows, so only the
            ' row added below ends up in the new table. A False result empties the whole set.
            If (AddDataTable(TableName, oRow.Table, Nothing, False, True) = False) Then
                Me.Clear()
                Return False
            End If
        End If

        oTempRow = _DataTables.Item(TableName.Trim.ToLower).NewRow

        ' Every column of the source row must exist under its XML-adjusted name in the stored table.
        For Each oColumn As DataColumn In oRow.Table.Columns

            ' Writes each value by its adjusted name, so a source column "Ort Name" fills the
            ' stored column "Ort_Name". A stored column that the source lacks keeps its default
            ' value.
            oTempRow.Item(Me.GetValidXMLName(oColumn.ColumnName)) = oRow.Item(oColumn.ColumnName)

        Next

        ' Rows.Add applies any constraints the stored table carries, such as a primary key copied
        ' from the source, and throws on a violation.
        _DataTables.Item(TableName.Trim.ToLower).Rows.Add(oTempRow)

        Return True

    End Function

    ''' <summary>
    ''' Fügt eine Datatable hinzu.
    ''' </summary>
    ''' <param name="oExculdeColumns">Liste von zu löschenden Spalten</param>
    ''' <param name="AppendToDataTable">True, wenn eine gleichnamige oTabelle_tmp aber andere Spalten an oTabelle_tmp gehängt werden soll.</param>
    ''' <remarks>Die Spaltennamen einer DataTable werden automatisch XML-konform gemacht.</remarks>
    Public Function AddDataTable(ByVal TableName As String, ByVal oTable As DataTable, Optional ByVal oExculdeColumns As List(Of String) = Nothing, Optional ByVal AppendToDataTable As Boolean = False, Optional ByVal OnlySchema As Boolean = False) As Boolean
        ' Stores a copy of oTable under the trimmed, lower-cased name. An existing table of that
        ' name is replaced, or merged into when AppendToDataTable is True. Before storing, the
        ' copy gets XML-conform table and column names, loses its excluded columns and, with
        ' OnlySchema, all its rows.
        Dim oIEnumerator As IEnumerator
        Dim oColumn As DataColumn
        Dim oTempTable As DataTable

        ' Appending requires every non-excluded incoming column to exist already under its
        ' adjusted name; a single missing column returns False before anything changes. Here
        ' exclusions are matched against the raw incoming column names.
        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = True And AppendToDataTable = True) Then

            oIEnumerator = oTable.Columns.GetEnumerator

            While (oIEnumerator.MoveNext)
                oColumn = oIEnumerator.Current

                If (oExculdeColumns IsNot Nothing) AndAlso (oExculdeColumns.Contains(oColumn.ColumnName) = True) Then Continue While

                If (_DataTables.Item(TableName.Trim.ToLower).Columns.Contains(Me.GetValidXMLName(oColumn.ColumnName)) = False) Then Return False

            End While

        End If

        ' Without append, the old table is dropped, so the copy below is added fresh instead of
        ' merged.
        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = True And AppendToDataTable = False) Then _DataTables.Remove(TableName.Trim.ToLower)

        ' Copy takes both schema and rows, so later edits to oTable do not reach the stored table.
        oTempTable = oTable.Copy
        oTempTable.TableName = Me.GetValidXMLName(TableName)

        For i = 0 To oTempTable.Columns.Count - 1

            ' Two source columns that adjust to the same name, such as "A B" and "A_B", make the
            ' second rename throw as a duplicate column name.
            oTempTable.Columns(i).ColumnName = Me.GetValidXMLName(oTempTable.Columns(i).ColumnName)

        Next

        If (oExculdeColumns IsNot Nothing) Then

            For Each sColumnName As String In oExculdeColumns

                ' Removal compares the adjusted exclusion names with the already adjusted column names.
                If (oTempTable.Columns.Contains(Me.GetValidXMLName(sColumnName)) = True) Then oTempTable.Columns.Remove(Me.GetValidXMLName(sColumnName))

            Next

        End If

        If (OnlySchema = True) Then
            ' Clearing after the copy keeps the schema and any constraints but leaves zero rows.
            oTempTable.Rows.Clear()
        End If

        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then
            _DataTables.Add(TableName.Trim.ToLower, oTempTable)
        Else
            ' Merge adds the copied rows to the stored table and matches rows by primary key where
            ' one exists. Columns the stored table lacks were already ruled out by the check
            ' above.
            _DataTables.Item(TableName.Trim.ToLower).Merge(oTempTable)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Entfernt eine DataTable.
    ''' </summary>
    Public Function RemoveDataTable(ByVal TableName As String, ByVal oTable As DataTable) As Boolean
        Try

            ' A missing table counts as success, so removing the same name twice returns True both
            ' times.
            If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return True

            _DataTables.Remove(TableName.Trim.ToLower)

            Return True

        Catch ex As Exception

            Throw New Exception("Eine temporäre Datentabelle konnte nicht erfolgreich gelöscht werden.", ex)

        Finally


        End Try

    End Function

    ''' <summary>
    ''' Gibt die Datatable nach Namen zurück.
    ''' </summary>
    Public Function GetTable(ByVal TableName As String) As DataTable

        If (_DataTables.ContainsKey(TableName.Trim.ToLower) = False) Then Return Nothing

        ' Returns the stored instance itself, so a caller's changes stay in the set.
        Return _DataTables.Item(TableName.Trim.ToLower)

    End Function

    ''' <summary>
    ''' Gibt die Datatable nach Index zurück.
    ''' </summary>
    Public Function GetTable(ByVal Index As Integer) As DataTable

        ' Valid indexes run from 0 to CountTables minus 1; anything outside returns Nothing.
        ' Positions follow the dictionary's key enumeration order, which GetXMLString and WriteXML
        ' also use.
        If (Index < 0) Then Return Nothing
        If (Index >= _DataTables.Count) Then Return Nothing

        Return Me._DataTables.Item(Me._DataTables.Keys.ElementAtOrDefault(Index))

    End Function

    ''' <summary>
    ''' Prüft, ob eine Datatable enthalten ist.
    ''' </summary>
    Public Function ContainsTable(ByVal TableName As String) As Boolean

        If (Me._DataTables.ContainsKey(TableName.Trim.ToLower) = True) Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Gibt den XML-String der Datenbank zurück.
    ''' </summary>
    Public Function GetXMLString() As String
        ' DataSetName is not applied to this temporary set, so the root element carries the
        ' DataSet default name. That name is what LoadXMLString later takes as the dataset name.
        Dim oData As DataSet = New DataSet()
        Dim XMLString As String = ""

        For Index = 0 To _DataTables.Count - 1

            oData.Tables.Add(_DataTables.Item(_DataTables.Keys.ElementAtOrDefault(Index)))

        Next

        ' GetXml writes the data without schema. The stored tables are taken out of the set
        ' again, so the next call can add them to another set.
        XMLString = oData.GetXml
        oData.Tables.Clear()

        oData?.Dispose()
        oData = Nothing

        Return XMLString
    End Function

    ''' <summary>
    ''' Lädt die Datenbank anhand des XML-Strings
    ''' </summary>
    Public Function LoadXMLString(ByVal XMLString As String) As Boolean
        ' Unlike the other loaders, it does not call Clear first, so tables stored under the same
        ' names are replaced and all others remain.
        Dim oData As DataSet = New DataSet()

        ' Without an inline schema, ReadXml infers the columns from the elements it finds.
        oData.ReadXml(New System.IO.StringReader(XMLString.Trim))
        ' Takes the name of the root element as the dataset name.
        _DatasetName = oData.DataSetName
        _LoadedFileName = ""

        For Each oTable As DataTable In oData.Tables

            ' A False result empties the whole set, including tables added earlier in this loop.
            If (Me.AddDataTable(oTable.TableName, oTable) = False) Then
                Me.Clear()
                oData?.Dispose()
                Return False
            End If

        Next

        oData?.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' Schreibt die XML-Datei.
    ''' </summary>
    Public Function WriteXML(ByVal FileName As String, Optional ByVal WriteSchema As Boolean = False) As Boolean
        ' Writes all stored tables into one XML file, then a .checksum file beside it, which
        ' LoadXML requires.
        Dim oData As DataSet = New DataSet
        Dim oFileFunctions As NORNERIO.Standard.BaseClasses.clsFileFunctions = New NORNERIO.Standard.BaseClasses.clsFileFunctions

        Try

            For Index = 0 To _DataTables.Count - 1

                oData.Tables.Add(_DataTables.Item(_DataTables.Keys.ElementAtOrDefault(Index)))

            Next

            oData.DataSetName = Me.DataSetName

            Dim sXMLFileName As String = FileName
            ' For data\db.xml this gives data\db.xsd; the checksum file below is named the same
            ' way, as data\db.checksum.
            Dim sSchemaFileName As String = Path.Combine(Path.GetDirectoryName(FileName), Path.GetFileNameWithoutExtension(FileName) + ".xsd")
            Dim sChecksum As String = ""

            If (WriteSchema = True) Then

                ' Each existing file is deleted and then checked again; if it is still there, the
                ' method returns False instead of writing.
                If (IO.File.Exists(sXMLFileName) = True) Then IO.File.Delete(sXMLFileName)
                If (IO.File.Exists(sXMLFileName) = True) Then Return False
                If (IO.File.Exists(sSchemaFileName) = True) Then IO.File.Delete(sSchemaFileName)
                If (IO.File.Exists(sSchemaFileName) = True) Then Return False

                ' With WriteSchema, the schema goes inline into the XML and is also written to the
                ' separate .xsd file.
                oData.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
                oData.WriteXmlSchema(sSchemaFileName)

            Else

                If (IO.File.Exists(sXMLFileName) = True) Then IO.File.Delete(sXMLFileName)
                If (IO.File.Exists(sXMLFileName) = True) Then Return False

                oData.WriteXml(sXMLFileName, XmlWriteMode.IgnoreSchema)

            End If

            ' The stored tables leave the set, so a later call can add them to another set.
            oData.Tables.Clear()
            oData?.Dispose()
            oData = Nothing

            ' The checksum is taken from the file just written, so it covers exactly the bytes
            ' LoadXML will compare later.
            If (IO.File.Exists(sXMLFileName) = False) Then Return False

            sChecksum = oFileFunctions.GetChecksum(sXMLFileName)

            ' Deletes any older checksum file before writing, so the file always belongs to this
            ' write.
            If (IO.File.Exists(Path.Combine(Path.GetDirectoryName(sXMLFileName), Path.GetFileNameWithoutExtension(sXMLFileName) + ".checksum")) = True) Then IO.File.Delete(Path.Combine(Path.GetDirectoryName(sXMLFileName), Path.GetFileNameWithoutExtension(sXMLFileName) + ".checksum"))

            IO.File.WriteAllText(Path.Combine(Path.GetDirectoryName(sXMLFileName), Path.GetFileNameWithoutExtension(sXMLFileName) + ".checksum"), sChecksum)

            Return True

        Catch ex As Exception

            Throw New Exception("Die XML-Datei konnte nicht erfolgreich erstellt werden.", ex)

        Finally


        End Try

    End Function

    ''' <summary>
    ''' Lädt die Datenbank anhand einer XML-Datei.
    ''' </summary>
    Public Function LoadXML(ByVal FileName As String) As Boolean
        ' Clear runs first, so a missing XML file, a missing checksum file or a checksum mismatch
        ' returns False and leaves the set empty.
        Dim oData As DataSet = New DataSet
        Dim oFileFunctions As NORNERIO.Standard.BaseClasses.clsFileFunctions = New NORNERIO.Standard.BaseClasses.clsFileFunctions

        Me.Clear()

        If (IO.File.Exists(FileName) = False) Then Return False
        If (IO.File.Exists(Path.Combine(Path.GetDirectoryName(FileName), Path.GetFileNameWithoutExtension(FileName) + ".checksum")) = False) Then Return False

        Dim sChechsumNew As String = oFileFunctions.GetChecksum(FileName)
        Dim sChechsumOld As String = IO.File.ReadAllText(Path.Combine(Path.GetDirectoryName(FileName), Path.GetFileNameWithoutExtension(FileName) + ".checksum"))

        ' Both values are trimmed, so a trailing newline in the checksum file does not cause a
        ' mismatch.
        If (sChechsumNew.Trim <> sChechsumOld.Trim) Then

            oData?.Dispose()
            Return False

        End If

        ' Auto mode uses an inline schema when the file has one, as WriteXML writes with
        ' WriteSchema; otherwise it infers the columns.
        oData.ReadXml(FileName, XmlReadMode.Auto)
        _DatasetName = oData.DataSetName
        ' _LoadedID_Storage stays empty here, since Clear reset it above.
        _LoadedFileName = FileName

        For Each oTable As DataTable In oData.Tables

            If (Me.AddDataTable(oTable.TableName, oTable) = False) Then
                Me.Clear()
                oData?.Dispose()
                Return False
            End If

        Next

        oData?.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Lädt die Datenbank anhand des Online-Speichers.
    ''' </summary>
    Public Function LoadStorage(ByVal ID_Storage As String, ByVal StoragePassword As String, Optional ByVal oWorkTables As List(Of NORNERIO.MultiBaseCS.Tables.clsTable) = Nothing, Optional ByVal ShowProgress As Boolean = True) As Boolean
        ' Checks that the storage exists and, if it has a password, that StoragePassword matches;
        ' a failed check returns False with the set empty. A confirmed cancel also returns False
        ' and keeps the tables already stored.
        Dim oData As DataSet = Nothing
        Dim oTables As MultiBaseCS.Tables.clsTables
        Dim oProgress As Standard.Components.Forms.frmProgress = Nothing
        Dim oNewTable As DataTable = Nothing
        Dim sLastGUIDForGUIDFieldName As String = ""
        Dim nCount As Integer = 0
        Dim bDontCancel As Boolean = True

        Try

            Me.Clear()

            If (Me.Storage.ExistStorage(ID_Storage) = False) Then Return False

            If (Me.Storage.HasPassword(ID_Storage) = True) Then

                If (Me.Storage.CheckPassword(ID_Storage, StoragePassword) = False) Then Return False

            End If

            ' Without a caller list, every table of clsTables is loaded unless it is a reference
            ' table or is named in one of the skip cases below.
            If (oWorkTables Is Nothing) Then

                oWorkTables = New List(Of NORNERIO.MultiBaseCS.Tables.clsTable)
                oTables = New NORNERIO.MultiBaseCS.Tables.clsTables

                For i = 0 To oTables.Count - 1

                    If (oTables.Table(i).IsReferenzDBTable = True) Then Continue For

                    Select Case oTables.Table(i).Table

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblFilterDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblFilterOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppen
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenDokumenteDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenDokumenteFormulareDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenDokumenteTextbausteineDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGruppenProjekte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerKategorien
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerProjekte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblOptionen
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblRegister
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblStichwoerter
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblStichwoerterDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblStichwoerterOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblStichwoerterProjekte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTablesVisibility
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTags
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTempDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTempOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTempProjekte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblUserClientDruckerConfig
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblWeb
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblWebDateien
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblWebFilter
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblWebSpeicher
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblZuordnungen
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblZuordnungenDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblZuordnungenOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblZuordnungenProjekte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrieExport
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrieImport
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrieImportDateien
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrieImportOrte
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerAddOnDaten
                            Continue For

                        Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLayerAddOnProjekte
                            Continue For

                    End Select

                    ' Reached only by tables that matched no skip case.
                    oWorkTables.Add(oTables.Table(i))

                Next

            End If

            ' The master bar counts tables; the inner bar counts the current table's rows and is
            ' reset for each table.
            If (ShowProgress = True) Then

                oProgress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                With oProgress
                    .MinValueMaster = 0
                    .MinValue = 0
                    .MaxValueMaster = oWorkTables.Count
                    .MaxValue = 100
                    .ValueMaster = 0
                    .Value = 0
                    .IncrementMaster = 1
                    .Increment = 1
                    .Title = Me.Application.Version.AppTitle
                    .InfoText = "Lade Daten vom Online-Speicher... Bitte warten..."
                    .FooterText = ""
                    .IsShowFooterText = True
                    .AllowCancel = True
                    .Show(Me.Application.System.MainWindow)
                End With

            End If

            For Each oWorkTable As NORNERIO.MultiBaseCS.Tables.clsTable In oWorkTables

                sLastGUIDForGUIDFieldName = ""
                oNewTable = Nothing

                ' The count only drives the progress bar; the paging loop below ends on an empty
                ' page, not on this number.
                nCount = Me.Storage.GetCountData(ID_Storage, StoragePassword, oWorkTable.TableName, "")

                If (oProgress IsNot Nothing) Then

                    If (nCount > 0) Then

                        With oProgress
                            .Value = 0
                            .MaxValue = nCount
                            ' The invariant format groups thousands with commas, which are then
                            ' turned into dots, so 12345 shows as "12.345".
                            .FooterText = "Lade Tabelle: " + oWorkTable.TableName + " (" + nCount.ToString("N0", System.Globalization.CultureInfo.InvariantCulture).Replace(",", ".") + " Datensätze)"
                        End With

                    End If

                End If

                While (True)

                    If (oProgress IsNot Nothing) Then
                        If (oProgress.IsCancelClicked = True) Then

                            ' Yes leaves the table loop at once, so the table being read is not
                            ' stored; No resets the flag and loading goes on.
                            If (MessageBox.Show("Möchten Sie den Download wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

                                bDontCancel = False
                                Exit For

                            End If

                            oProgress.IsCancelClicked = False

                        End If
                    End If

                    If (oWorkTable.GUIDFieldName.Trim <> "") Then

                        ' With a GUID field, the table is read in pages of 200 rows, each starting
                        ' after the last GUID seen; the first page starts from an empty value.
                        oData = Me.Storage.GetData(ID_Storage, StoragePassword, oWorkTable.TableName, "", oWorkTable.GUIDFieldName, 200, sLastGUIDForGUIDFieldName)

                    Else

                        ' Without a GUID field, a single call fetches the whole table.
                        oData = Me.Storage.GetData(ID_Storage, StoragePassword, oWorkTable.TableName, "", "", 0, "")

                    End If

                    ' A missing result, or one without tables, moves on to the next table, and
                    ' rows gathered for this table from earlier pages are not stored.
                    If (oData Is Nothing) Then Continue For
                    If (oData.Tables.Count = 0) Then Continue For

                    If (oNewTable Is Nothing) Then

                        ' The first page fixes the column names, types and expressions. Later rows
                        ' are added by position through ItemArray, so every page must keep the
                        ' same column order.
                        oNewTable = New DataTable
                        For Each oColumn As DataColumn In oData.Tables(0).Columns

                            oNewTable.Columns.Add(oColumn.ColumnName, oColumn.DataType, oColumn.Expression)

                        Next

                    End If

                    ' The schema is built before this check, so a table without rows is still
                    ' stored with its columns.
                    If (oData.Tables(0).Rows.Count = 0) Then Exit While

                    For Each oRow As DataRow In oData.Tables(0).Rows

                        oNewTable.Rows.Add(oRow.ItemArray)

                        If (oWorkTable.GUIDFieldName.Trim <> "") Then

                            ' The last row of the page sets the start point for the next request,
                            ' formatted by FormatGUID for SQL Server.
                            sLastGUIDForGUIDFieldName = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.Item(oWorkTable.GUIDFieldName).ToString, Standard.BaseClasses.Enums.eDBMS.eSQLServer, ",", True)

                        End If

                    Next

                    If (oProgress IsNot Nothing) Then oProgress.Value = oProgress.Value + oData.Tables(0).Rows.Count

                    ' Without a GUID field there is no next page, so one pass ends the loop.
                    If (oWorkTable.GUIDFieldName.Trim = "") Then Exit While

                End While

                ' Goes through AddDataTable, which replaces a same-named table and adjusts the
                ' names.
                If (Me.AddDataTable(oWorkTable.TableName, oNewTable) = False) Then
                    Me.Clear()
                    Return False
                End If

                If (oProgress IsNot Nothing) Then oProgress.PerformStepMaster()

            Next

            ' Reached after a full run and after a confirmed cancel alike; the returned flag tells
            ' the two apart.
            _DatasetName = "MultiBaseCS_Datenbank"
            _LoadedID_Storage = ID_Storage

            Return bDontCancel

        Catch ex As Exception

            Throw New Exception("LoadStorage war nicht erfolgreich.", ex)

        Finally

            ' Only the last fetched page is disposed here; the progress form is closed on every
            ' exit, including the early Returns and exceptions.
            oData?.Dispose()
            oData = Nothing

            oProgress?.CloseProgress()
            oProgress = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Lädt die Datenbank anhand einer Connection einer MultiBase-Datenbank.
    ''' </summary>
    Public Function LoadConnection(ByVal oCnn As Object, Optional ByVal LoadedFileName As String = "") As Boolean
        ' Reads each non-reference table of clsTables with SELECT * through the application's
        ' access layer and stores the first result table. A query that yields no result or no
        ' table skips that table.
        Dim oData As DataSet = Nothing
        Dim oTables As MultiBaseCS.Tables.clsTables

        Try

            Me.Clear()

            If (oCnn Is Nothing) Then Return False

            ' Opens the connection before the first query, so every table below is read over it.
            Application.NetObjects.Access.OpenConnection(oCnn)

            oTables = New NORNERIO.MultiBaseCS.Tables.clsTables

            For i = 0 To oTables.Count - 1

                If (oTables.Table(i).IsReferenzDBTable = True) Then Continue For

                oData = Application.NetObjects.Access.GetDataSet(oCnn, "SELECT * FROM " + oTables.Table(i).TableName, 0, False, Nothing, False, 0)

                If (oData Is Nothing) Then Continue For
                If (oData.Tables.Count = 0) Then Continue For

                If (Me.AddDataTable(oTables.Table(i).TableName, oData.Tables(0)) = False) Then
                    Me.Clear()
                    Return False
                End If

            Next

            _DatasetName = "MultiBaseCS_Datenbank"
            ' Only a connection is passed in, so the loaded file name comes from the caller and is
            ' empty by default.
            _LoadedFileName = LoadedFileName

            Return True

        Catch ex As Exception

            Throw New Exception("LoadConnection war nicht erfolgreich.", ex)

        Finally

            ' The set from the last query is the only one disposed here.
            oData?.Dispose()

        End Try

    End Function

End Class
