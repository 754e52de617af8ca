' Two private helpers each return a DataSet holding one column of distinct key values from a named
' table. The source depends on ImportType: the online storage, the in-memory dataset in
' Properties, or the database connection Cnn. Callers pass three alternative filter clauses, and
' only the one that matches the current import type is used. A table missing from the in-memory
' dataset returns Nothing, and so does an import type with no matching Case, because ds is never
' assigned.
Imports System.Data
Imports System.Data.Common
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components


Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Helper"
    ''' <summary>
    ''' Reads GUID keys. The online path delegates to Storage.GetGUIDs with the online clause, and
    ''' the other two paths build the result locally.
    ''' </summary>
    Private Function GetGUIDDataset(ByVal TableName As String, ByVal GUIDFieldName As String, ByVal WhereClauseFile As String, ByVal WhereClauseOnline As String, ByVal WhereClauseXML As String) As DataSet
        Dim ds As DataSet = Nothing

        Select Case ImportType
            Case eImportType.Online
                ds = Storage.GetGUIDs(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, TableName, WhereClauseOnline, GUIDFieldName)

            Case eImportType.Dataset

                If Not Properties.Dataset.ContainsTable(TableName) Then
                    Return Nothing
                End If

                ds = New DataSet

                ' Distinct GUIDs are taken straight from the in-memory table, filtered by the XML
                ' clause.
                Dim dtSort As DataTable = Application.NetObjects.Access.GetDistinctValues(Properties.Dataset.GetTable(TableName), GUIDFieldName, WhereClauseXML)

                ' If no table comes back, an empty table with one Guid column named after the
                ' field is substituted. This means callers still receive a DataSet with a table in
                ' it.
                If dtSort Is Nothing Then
                    dtSort = New DataTable

                    dtSort.Columns.Add(New DataColumn() With {.ColumnName = GUIDFieldName, .DataType = System.Type.GetType("System.Guid")})

                End If

                ds.Tables.Add(dtSort)

            Case eImportType.DataBase

                ' The file clause is appended verbatim after WHERE only when it is non-blank. For
                ' example, field G, table T and clause "X=1" give "SELECT DISTINCT G AS G FROM T
                ' WHERE X=1".
                If WhereClauseFile.Trim <> "" Then
                    ds = Application.NetObjects.Access.GetDataSet(Cnn, "SELECT DISTINCT " & GUIDFieldName & " AS " & GUIDFieldName & " FROM " & TableName & " WHERE " & WhereClauseFile, Application.Database.CommandTimeOut, False, Nothing, False, 0)
                Else
                    ds = Application.NetObjects.Access.GetDataSet(Cnn, "SELECT DISTINCT " & GUIDFieldName & " AS " & GUIDFieldName & " FROM " & TableName, Application.Database.CommandTimeOut, False, Nothing, False, 0)
                End If

        End Select

        Return ds
    End Function

    ''' <summary>
    ''' Reads ID keys using the same three-way switch, but the online path runs a SQL query instead
    ''' of GetGUIDs.
    ''' </summary>
    Private Function GetIDDataset(ByVal TableName As String, ByVal IDFieldName As String, ByVal WhereClauseFile As String, ByVal WhereClauseOnline As String, ByVal WhereClauseXML As String) As DataSet
        Dim ds As DataSet = Nothing

        Select Case ImportType
            Case eImportType.Online
                If WhereClauseOnline.Trim <> "" Then
                    ' Every online query is limited to the current storage's ID_Storage. A
                    ' non-blank clause is ANDed inside parentheses, so an OR within it cannot
                    ' reach rows from other storages.
                    ds = Storage.GetDataSet(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "SELECT DISTINCT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName & " WHERE ID_Storage='" & Properties.MBCSStorage_ID_Storage & "' AND (" & WhereClauseOnline & ")")
                Else
                    ds = Storage.GetDataSet(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, "SELECT DISTINCT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName & " WHERE ID_Storage='" & Properties.MBCSStorage_ID_Storage & "'")
                End If

            Case eImportType.Dataset

                If Not Properties.Dataset.ContainsTable(TableName) Then
                    Return Nothing
                End If
                ds = New DataSet

                ' This path uses GetDataTable with the XML clause and the ID field, and has no
                ' empty-table fallback.
                Dim dt As DataTable = Properties.Dataset.GetDataTable(TableName, WhereClauseXML, IDFieldName, Nothing)
                ds.Tables.Add(dt)

            Case eImportType.DataBase
                If WhereClauseFile.Trim <> "" Then
                    ds = Application.NetObjects.Access.GetDataSet(Cnn, "SELECT DISTINCT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName & " WHERE " & WhereClauseFile, Application.Database.CommandTimeOut, False, Nothing, True, 0)
                Else
                    ds = Application.NetObjects.Access.GetDataSet(Cnn, "SELECT DISTINCT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName, Application.Database.CommandTimeOut, False, Nothing, True, 0)
                End If

        End Select

        Return ds
    End Function
#End Region '#Helper

End Class
