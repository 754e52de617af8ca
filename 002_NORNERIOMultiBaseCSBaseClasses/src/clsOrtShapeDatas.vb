' Keeps a list of location (Ort) GUIDs and loads the GUIDs of their rows in tblGeometrieShapeData,
' so callers can walk those rows by index or fetch one by field name. The constructor resets the
' lists, adds one location and reads the database; Count and Item(Index) then work from the loaded
' shape-data GUIDs. Both Item properties share a single cached clsOrtShapeData, which is rebuilt
' whenever the requested row or the database path changes. ImportData writes every attribute
' column of a DotSpatial Feature as one shape-data record for a location, optionally deleting the
' old records first.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Text

Public Class clsOrtShapeDatas

    ''' <summary>
    ''' Location GUIDs, kept in standard format and without duplicates by Add_GUID_Ort;
    ''' Item(FieldName) and the first ImportData overload need exactly one entry here.
    ''' </summary>
    Private _GUIDs_Ort As New List(Of String)
    ''' <summary>
    ''' Shape-data GUIDs found for the locations; filled only by ReadFromDatabase, and it is what
    ''' Count and Item(Index) refer to.
    ''' </summary>
    Private _GUIDs_ShapeData As New List(Of String)
    ''' <summary>
    ''' One cached record shared by both Item properties, so a lookup by name can replace the object
    ''' an earlier lookup by index returned.
    ''' </summary>
    Private _ShapeData As clsOrtShapeData = Nothing

    ' #######################################

    Public Property Application As clsApplication

    '-----------------------------------------------------------------------

    Default Public ReadOnly Property GUID_Ort(ByVal Index As Integer) As String
        Get
            ' An index past the end gives an empty string instead of an error.
            If _GUIDs_Ort.Count > Index Then
                Return FormatGUID_Std(_GUIDs_Ort(Index))
            Else
                Return ""
            End If
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property Count As Integer
        Get
            ' Counts shape-data rows, not locations: one location with five stored fields gives 5.
            Return _GUIDs_ShapeData.Count
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property Item(ByVal Index As Integer) As clsOrtShapeData
        Get
            Dim GUID As String

            If Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If Index < 0 Or Index >= Count Then Return Nothing
            GUID = FormatGUID_Std(_GUIDs_ShapeData(Index))

            If _ShapeData Is Nothing Then
                _ShapeData = New clsOrtShapeData(Application, GUID)
            Else
                ' The cache is reused only for the same row in the same database; a path change
                ' forces a fresh read even for an equal GUID.
                If _ShapeData.GUID_GeometrieShapeData <> GUID Or Application.Database.DataBasePath <> _ShapeData.Application.Database.DataBasePath Then
                    _ShapeData = New clsOrtShapeData(Application, GUID)
                End If
            End If

            Return _ShapeData
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property Item(ByVal FieldName As String) As clsOrtShapeData
        Get

            If Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If FieldName.Trim = "" Then Return Nothing
            ' A field name only identifies a row within one location, so with zero or several
            ' locations there is no answer.
            If _GUIDs_Ort.Count <> 1 Then Return Nothing

            If _ShapeData Is Nothing Then
                _ShapeData = New clsOrtShapeData(Application, FormatGUID_Std(Me.GUID_Ort(0)), FieldName)
            Else
                ' The cached record must match field name, location and database path, otherwise
                ' it is rebuilt for the current location.
                If _ShapeData.FieldName <> FieldName Or FormatGUID_Std(_ShapeData.GUID_Ort) <> FormatGUID_Std(Me.GUID_Ort(0)) Or Application.Database.DataBasePath <> _ShapeData.Application.Database.DataBasePath Then _
                _ShapeData = New clsOrtShapeData(Application, FormatGUID_Std(Me.GUID_Ort(0)), FieldName)
            End If

            Return _ShapeData
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public ReadOnly Property Dataset(ByVal GUID_Ort As String) As DataSet
        Get
            Dim Sql As New StringBuilder
            Dim SqlWhere As String = ""

            If Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If GUID_Ort.Trim = "" Then Return Nothing

            ' The GUID is formatted for the open connection before it goes into the SQL text.
            SqlWhere = "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)

            Sql.Append("SELECT * FROM tblGeometrieShapeData")
            If SqlWhere <> "" Then Sql.Append(" WHERE " & SqlWhere)

            ' Returns every column of the location's shape-data rows, unlike ReadFromDatabase,
            ' which fetches only the GUIDs.
            Return Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, Sql.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        End Get
    End Property

    '-----------------------------------------------------------------------

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String)

        Me.Application = Application
        Me.Clear()
        Me.Add_GUID_Ort(FormatGUID_Std(GUID_Ort))
        ReadFromDatabase()

    End Sub

    '-----------------------------------------------------------------------

    Public Sub ReadFromDatabase()
        ' Ausgabe als Liste
        Dim dataSet As DataSet
        Dim SQL_In As New StringBuilder
        Dim Counter As Integer = 0

        ' Lists and cache are reset before any early exit, so a missing connection, no locations
        ' or a missing table all leave Count at 0.
        _GUIDs_ShapeData.Clear()
        _ShapeData = Nothing

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUIDs_Ort.Count = 0 Then Exit Sub

        If Not Application.NetObjects.Access.ExistTable(Application.Database.OLEDBConnection, "tblGeometrieShapeData", Application.Database.OLEDBTransaction, False) Then Exit Sub

        ' Abfrage maximal 100 Einträge
        SQL_In.Clear()
        ' Location GUIDs are sent in batches in an IN list; the query runs once Counter exceeds
        ' 100 or at the last GUID, so 250 locations give batches of 101, 101 and 48.
        Counter = 0
        For i = 0 To _GUIDs_Ort.Count - 1
            If SQL_In.ToString = "" Then SQL_In.Append(FormatGUID(_GUIDs_Ort(i), Application.Database.OLEDBConnection, ",", True)) Else SQL_In.Append("," & FormatGUID(_GUIDs_Ort(i), Application.Database.OLEDBConnection, ",", True))
            Counter += 1
            If (Counter > 100 OrElse i = _GUIDs_Ort.Count - 1) Then
                dataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_GeometrieShapeData AS GUID_GeometrieShapeData FROM tblGeometrieShapeData WHERE GUID_Ort IN (" & SQL_In.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                ' Datensätze abarbeiten
                For Each row As DataRow In dataSet.Tables(0).Rows
                    ' Null GUIDs become empty strings through NZ before formatting, so every row
                    ' adds one entry.
                    _GUIDs_ShapeData.Add(FormatGUID_Std(NZ(row("GUID_GeometrieShapeData"), "").ToString.Trim))
                Next
                ' The counter and IN list are reset after each batch so the next query holds only
                ' new GUIDs.
                Counter = 0
                SQL_In.Clear()
            End If
        Next

    End Sub

    '-----------------------------------------------------------------------

    Public Sub Add_GUID_Ort(ByVal GUID_Ort As String)
        If GUID_Ort.Trim = "" Then Return
        ' The standard format is compared, so the same GUID written differently is added only
        ' once.
        If Not _GUIDs_Ort.Contains(FormatGUID_Std(GUID_Ort)) Then _GUIDs_Ort.Add(FormatGUID_Std(GUID_Ort))
    End Sub

    '-----------------------------------------------------------------------

    Public Sub Clear()
        ' The cached record is left as is; Item compares GUIDs before reusing it.
        _GUIDs_Ort.Clear()
        _GUIDs_ShapeData.Clear()
    End Sub

    '-----------------------------------------------------------------------

    Public Sub ImportData(ByVal oFeature As Feature, Optional ByVal DeleteOldValues As Boolean = True, Optional ByVal ReplaceExistValues As Boolean = True)

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Runs only for exactly one location with a non-empty GUID, since each column is stored
        ' against GUID_Ort(0).
        If _GUIDs_Ort.Count <> 1 Then Exit Sub
        If GUID_Empty(_GUIDs_Ort(0)) Then Exit Sub

        If DeleteOldValues = True Then
            Dim temp As clsOrtShapeData
            For i As Integer = 0 To Count - 1
                temp = Item(i)
                temp.Delete()
            Next
            ' Cleared at once because the rows just deleted no longer exist.
            _GUIDs_ShapeData.Clear()
        End If

        Dim oGeometrieShapeData As clsOrtShapeData

        For Each oColumn As System.Data.DataColumn In oFeature.DataRow.Table.Columns
            oGeometrieShapeData = New clsOrtShapeData(Application, FormatGUID_Std(Me.GUID_Ort(0)), oColumn.ColumnName)
            ' The field is written only when the lookup gave an empty GUID or ReplaceExistValues
            ' is True, so with False an existing field record keeps its value.
            If FormatGUID_Std(oGeometrieShapeData.GUID_GeometrieShapeData) = "" Or ReplaceExistValues Then
                ' Maps by .NET type name: an Int16 column becomes IntegerField, Boolean and Byte
                ' also become IntegerField, and anything else, e.g. Decimal or DateTime, is stored
                ' as StringField.
                Select Case oColumn.DataType.Name
                    Case "Double"
                        oGeometrieShapeData.FieldType = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                    Case "Integer", "Int16", "Int32", "Int64"
                        oGeometrieShapeData.FieldType = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                    Case "Boolean", "Byte"
                        oGeometrieShapeData.FieldType = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                    Case Else
                        oGeometrieShapeData.FieldType = NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField
                End Select
                ' A null cell is stored as an empty string.
                oGeometrieShapeData.FieldValue = NZ(oFeature.DataRow.Item(oColumn.ColumnName), "")

                oGeometrieShapeData.Store(True)
            End If
        Next
        ' Only after deleting is the list reread; with DeleteOldValues False, newly stored fields
        ' do not appear in Count until ReadFromDatabase is called.
        If DeleteOldValues = True Then ReadFromDatabase()

    End Sub

    '-----------------------------------------------------------------------

    ''' <summary>
    ''' Importiert die Daten aus dem übergebenen Shape-Object in die Tabelle tblOrtShapeData und tblGeometrieShapeData.
    ''' </summary>
    ''' <param name="DeleteOldValues">Bestehende Datensätze werden vorher gelöscht</param>
    ''' <param name="ReplaceExistValues">bestehende Werte ersetzen (wenn True, werden alle Felder überschrieben, auch wenn sie leer sind)</param>
    Public Sub ImportData(ByVal GUID_Ort As String, ByVal oFeature As Feature, Optional ByVal DeleteOldValues As Boolean = True, Optional ByVal ReplaceExistValues As Boolean = True)
        Dim oGeometrieShapeData As clsOrtShapeData
        Dim temp As clsOrtShapeDatas

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If GUID_Ort.Trim = "" Then Exit Sub

        If DeleteOldValues = True Then
            ' Works on the given location rather than this instance's list, so a temporary
            ' collection loads its rows for deletion.
            temp = New clsOrtShapeDatas(Application, FormatGUID_Std(GUID_Ort))
            For i As Integer = 0 To temp.Count - 1
                temp.Item(i).Delete()
            Next
        End If

        For Each oColumn As System.Data.DataColumn In oFeature.DataRow.Table.Columns
            oGeometrieShapeData = New clsOrtShapeData(Application, FormatGUID_Std(GUID_Ort), oColumn.ColumnName)
            If FormatGUID_Std(oGeometrieShapeData.GUID_GeometrieShapeData) = "" Or ReplaceExistValues Then
                ' Unlike the other overload, no FieldType is set and the raw cell value is passed
                ' without NZ, and this instance's lists are not reread afterwards.
                oGeometrieShapeData.FieldValue = oFeature.DataRow.Item(oColumn.ColumnName)
                oGeometrieShapeData.Store(True)
            End If
        Next

    End Sub

End Class
