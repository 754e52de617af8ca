''' <summary>
''' Reads and writes OpenDocument spreadsheets through the Zaretto ODSReaderWriter, which maps each
''' sheet to a DataTable inside a DataSet. Every read method loads the whole file again and works on
''' that fresh DataSet. The exclusion list and the caption dictionary shape writing: DataTableToODS
''' drops excluded columns and writes captions as the first row. The by-name ODSToDataTable reads
''' that first row back as column names. Both lists stay on the instance until cleared, so one
''' configured instance writes several tables the same way.
''' </summary>
Public Class clsODS

    ''' <summary>
    ''' Column names are stored trimmed and lower-cased, so matching against table columns ignores
    ''' case and outer spaces.
    ''' </summary>
    Private _ExcludeColumns As List(Of String) = New List(Of String)
    Private _ColumnCaptions As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Sub New()

    End Sub

    Public Sub ExcludeColumns_Clear()
        _ExcludeColumns.Clear()
    End Sub

    Public Sub ColumnCaptions_Clear()
        _ColumnCaptions.Clear()
    End Sub

    Public Sub ExcludeColumns_Add(ColumnName As String)
        _ExcludeColumns.Add(ColumnName.Trim.ToLower)
    End Sub

    ''' <summary>
    ''' Dictionary.Add throws if a caption for the same normalised name already exists, so remove it
    ''' first to change it.
    ''' </summary>
    Public Sub ColumnCaptions_Add(ColumnName As String, ColumnCaption As String)
        _ColumnCaptions.Add(ColumnName.Trim.ToLower, ColumnCaption)
    End Sub

    ''' <summary>
    ''' List.Remove drops only the first matching entry, so a name added twice stays excluded after
    ''' one removal.
    ''' </summary>
    Public Sub ExcludeColumns_Remove(ColumnName As String)
        _ExcludeColumns.Remove(ColumnName.Trim.ToLower)
    End Sub

    Public Sub ColumnCaptions_Remove(ColumnName As String)
        _ColumnCaptions.Remove(ColumnName.Trim.ToLower)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file does not exist or has no sheet with that name. The names are
    ''' the reader's own column names, without the header-row promotion done by the by-name
    ''' ODSToDataTable.
    ''' </summary>
    Public Function GetTableColumnNames(FileName As String, TableName As String) As List(Of String)
        Dim OdsRW As Zaretto.ODS.ODSReaderWriter = New Zaretto.ODS.ODSReaderWriter()
        Dim DS As DataSet
        Dim DC As DataColumn
        Dim DS_Columns As List(Of String)

        DS_Columns = New List(Of String)

        If IO.File.Exists(FileName) = False Then Return Nothing

        DS = OdsRW.ReadOdsFile(FileName)

        If DS.Tables.Contains(TableName) = False Then Return Nothing

        For Each DC In DS.Tables(TableName).Columns
            DS_Columns.Add(DC.ColumnName)
        Next

        If DS Is Nothing = False Then DS.Dispose()
        DS = Nothing

        Return DS_Columns
    End Function

    Public Function GetTableNames(FileName As String) As List(Of String)
        Dim OdsRW As Zaretto.ODS.ODSReaderWriter = New Zaretto.ODS.ODSReaderWriter()
        Dim DS As DataSet
        Dim DT As DataTable
        Dim DS_Tables As List(Of String)

        DS_Tables = New List(Of String)

        If IO.File.Exists(FileName) = False Then Return Nothing

        'Datenset einlesen 
        DS = OdsRW.ReadOdsFile(FileName)

        For Each DT In DS.Tables
            DS_Tables.Add(DT.TableName)
        Next

        If DS Is Nothing = False Then DS.Dispose()
        DS = Nothing

        Return DS_Tables
    End Function

    Public Function ODSToDataTable(FileName As String, TableIndex As Integer) As DataTable
        Dim OdsRW As Zaretto.ODS.ODSReaderWriter = New Zaretto.ODS.ODSReaderWriter()
        Dim DS As DataSet
        Dim DS_Columns As List(Of String)
        Dim DT As DataTable
        DS_Columns = New List(Of String)
        If IO.File.Exists(FileName) = False Then Return Nothing
        'Datenset einlesen 
        DS = OdsRW.ReadOdsFile(FileName)
        ' An index past the last sheet returns Nothing. Unlike the by-name overload, this one
        ' keeps the first row as data and keeps blank rows.
        If DS.Tables.Count < (TableIndex + 1) Then Return Nothing
        'Datatable anlegen
        DT = DS.Tables(TableIndex).Copy
        If DS Is Nothing = False Then DS.Dispose()
        DS = Nothing
        Return DT
    End Function

    Public Function ODSToDataTable(FileName As String, TableName As String) As DataTable
        Dim OdsRW As Zaretto.ODS.ODSReaderWriter = New Zaretto.ODS.ODSReaderWriter()
        Dim DS As DataSet
        Dim DS_Columns As List(Of String)
        Dim DT As DataTable
        DS_Columns = New List(Of String)
        If IO.File.Exists(FileName) = False Then Return Nothing
        'Datenset einlesen 
        DS = OdsRW.ReadOdsFile(FileName)
        If DS.Tables.Contains(TableName) = False Then Return Nothing

        ' Copy detaches the table from the reader's DataSet. A DataTable can belong to only one
        ' DataSet, so ODSToDataSet could not add it otherwise.
        DT = DS.Tables(TableName).Copy

        If DS Is Nothing = False Then DS.Dispose()
        DS = Nothing

        ' The first row is taken as the header: each non-blank cell renames its column, blank
        ' cells keep the reader's name, and the row is then removed. Two equal non-blank header
        ' cells would produce a duplicate column name, which the column collection rejects.
        If DT.Rows.Count > 0 Then
            For i = 0 To DT.Columns.Count - 1
                If DT.Rows(0)(i).ToString.Trim <> "" Then DT.Columns(i).ColumnName = DT.Rows(0)(i).ToString.Trim
            Next
            DT.Rows.RemoveAt(0)
        End If

        ' Drops rows whose cells are all Nothing, DBNull or whitespace. ToList materialises the
        ' query first, so rows are not removed from the collection while it is being enumerated.
        For Each oRow As DataRow In (From r As DataRow In DT Where r.ItemArray.All(Function(c As Object) c Is Nothing OrElse c Is DBNull.Value OrElse String.IsNullOrWhiteSpace(c.ToString))).ToList()
            DT.Rows.Remove(oRow)
        Next

        Return DT
    End Function

    ''' <summary>
    ''' Wraps the table in a new DataSet. Nothing from the table read is passed on unchanged.
    ''' </summary>
    Public Function ODSToDataSet(FileName As String, TableIndex As Integer) As DataSet
        Dim DT As DataTable = Me.ODSToDataTable(FileName, TableIndex)
        If DT Is Nothing Then Return Nothing
        Dim DS As DataSet = New DataSet()
        DS.Tables.Add(DT)
        Return DS
    End Function

    Public Function ODSToDataSet(FileName As String, TableName As String) As DataSet
        Dim DT As DataTable = Me.ODSToDataTable(FileName, TableName)
        If DT Is Nothing Then Return Nothing
        Dim DS As DataSet = New DataSet()
        DS.Tables.Add(DT)
        Return DS
    End Function

    ' DataSet zu ODS speichern
    ' Falls Tablename schon vorhanden ist wird sie überschrieben
    Public Function DataSetToODS(oDataSet As DataSet, FileName As String) As Boolean
        Dim DT As DataTable
        Dim bVal As Boolean = True
        For Each DT In oDataSet.Tables
            ' Each call rereads and rewrites the file, so the sheets accumulate one after another.
            ' And does not short-circuit, so every table is written even after a failure. An empty
            ' DataSet returns True.
            bVal = bVal And Me.DataTableToODS(DT, FileName)
        Next
        Return bVal
    End Function

    ' DataTable zu ODS speichern
    ' Falls Tablename schon vorhanden ist wird sie überschrieben
    Public Function DataTableToODS(ByVal oDataTable As DataTable, ByVal FileName As String, Optional TableName As String = "", Optional BindingSource As BindingSource = Nothing) As Boolean

        Dim OdsRW As Zaretto.ODS.ODSReaderWriter = New Zaretto.ODS.ODSReaderWriter()
        Dim DS As DataSet
        Dim DT As DataTable
        Dim r As DataRow
        Dim dv As DataView
        Dim oColName As String = ""

        DT = New DataTable()
        DT.TableName = TableName

        ' The sheet name is chosen in this order: the TableName argument, then the source table's
        ' name, then "Tabelle1".
        If DT.TableName.Trim = "" Then DT.TableName = oDataTable.TableName
        If DT.TableName.Trim = "" Then DT.TableName = "Tabelle1"

        ' An existing file is loaded so its other sheets are kept; only a sheet with the same name
        ' is dropped and replaced.
        If IO.File.Exists(FileName) Then
            DS = OdsRW.ReadOdsFile(FileName)
            If DS.Tables.Contains(DT.TableName) Then DS.Tables.Remove(DT.TableName)
        Else
            DS = New DataSet()
        End If

        ' DataTable anlegen und mit Daten füllen
        If BindingSource IsNot Nothing Then
            ' With a BindingSource, rows come from its DataView through ToTable, so its current
            ' filter and sort decide what is written instead of oDataTable's own rows.
            dv = TryCast(BindingSource.List, DataView)
            oDataTable = dv.ToTable
        End If

        For Each oColumn As DataColumn In oDataTable.Columns
            If _ExcludeColumns.Contains(oColumn.ColumnName.Trim.ToLower) Then
                ' Dont add
            Else
                ' Every written column is typed String, so all values are stored as text.
                DT.Columns.Add(oColumn.ColumnName, System.Type.GetType("System.String"))
            End If
        Next

        ' Columncaptions in erste Zeile schreiben
        r = DT.NewRow()
        ' The first row holds each column's caption, or its name when no caption was added. The
        ' by-name ODSToDataTable reads this row back as column names.
        For i = 0 To DT.Columns.Count - 1
            oColName = DT.Columns(i).ColumnName
            If _ColumnCaptions.ContainsKey(DT.Columns(i).ColumnName.Trim.ToLower) Then oColName = _ColumnCaptions(DT.Columns(i).ColumnName.Trim.ToLower)
            r(DT.Columns(i).ColumnName) = oColName
        Next
        DT.Rows.Add(r)

        For Each oRow As DataRow In oDataTable.Rows
            r = DT.NewRow()
            For Each oColumn As DataColumn In oDataTable.Columns
                If _ExcludeColumns.Contains(oColumn.ColumnName.Trim.ToLower) Then
                    ' Dont add
                Else
                    ' The value is converted to the string column's type on assignment. Excluded
                    ' columns are skipped by the same check used when the columns were built.
                    r(oColumn.ColumnName) = oRow(oColumn.ColumnName)
                End If
            Next
            DT.Rows.Add(r)
        Next

        'DT zu DS hinzufügen
        DS.Tables.Add(DT)

        ' DS zu ODS speichern
        OdsRW.WriteOdsFile(DS, FileName)

        ' Objekte freigeben
        DT.Dispose()
        DT = Nothing

        DS.Dispose()
        DS = Nothing

        ' Prüfen ob Datei vorhanden

        If IO.File.Exists(FileName) Then
            ' Success only means the file exists after writing, so a file that was there before
            ' the call also gives True.
            Return True
        Else
            Return False
        End If
    End Function

End Class
