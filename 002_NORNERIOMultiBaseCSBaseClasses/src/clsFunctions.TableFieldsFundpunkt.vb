' Adds helpers to clsFunctions that read a table's column metadata from Access, SQL Server,
' PostgreSQL or Oracle into one five-column DataTable, fetch WGS84 coordinates, tolerance IDs and
' WKB geometries for records keyed by a GUID, build a geometry from a geometry data row, and map
' country names to codes or English names. All database reads go through the application's OLE DB
' connection and current transaction, with the GUID formatted by FormatGUID for the WHERE clause.
' Coordinate text has its decimal points turned into commas before CDbl_DE parses it. The
' column-metadata method keeps its result in the shared field _DataTable_Fields, so each call
' disposes the table returned by the previous call.
Imports System.Data.OleDb
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Localization
Imports TaskDialogInterop
Imports System.Security.Cryptography
Imports NORNERIO.MultiBaseCS.Tables
Imports Oracle.ManagedDataAccess.Client
Imports NetTopologySuite
Imports NetTopologySuite.Simplify
Imports NetTopologySuite.Operation
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS

Partial Public Class clsFunctions

    ''' <summary>
    ''' Builds the result in the shared field with the columns Spalte, Position, Nullable, Datentyp
    ''' and Zeichenlaenge, one row per column of TableName. Access and SQL Server read the
    ''' provider's OLE DB schema; PostgreSQL and Oracle query their catalog views.
    ''' </summary>
    Public Function GetDataTableTableFields(ByVal Application As clsApplication, ByVal TableName As String) As DataTable
        ' Disposing here means a table handed out by an earlier call must not be used after this
        ' call.
        If _DataTable_Fields IsNot Nothing Then
            _DataTable_Fields.Dispose()
            _DataTable_Fields = Nothing
        End If

        _DataTable_Fields = New DataTable

        ' No Case Else: for any other DBMS the method returns a new table with no columns and no
        ' rows.
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eAccess
                Dim _DataTable_DBFields As DataTable
                Dim NewRow As DataRow

                _DataTable_Fields.Columns.Add(New DataColumn("Spalte", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Position", Type.GetType("System.Int32")))
                ' Only the Access branch types Nullable as Boolean; the other three store it as
                ' String, so readers of this column must handle both types.
                _DataTable_Fields.Columns.Add(New DataColumn("Nullable", Type.GetType("System.Boolean")))
                _DataTable_Fields.Columns.Add(New DataColumn("Datentyp", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Zeichenlaenge", Type.GetType("System.String")))

                ' GetSchema("Columns") returns the columns of every table on the connection, so
                ' rows are filtered here by a case-insensitive name compare, e.g. "tblDaten"
                ' matches TABLE_NAME "TBLDATEN". Tables of the same name in different schemas all
                ' contribute rows.
                _DataTable_DBFields = Application.Database.OLEDBConnection.GetSchema("Columns")
                If _DataTable_DBFields IsNot Nothing Then
                    For Each DBRow As DataRow In _DataTable_DBFields.Rows
                        If (DBRow("TABLE_NAME").ToString.ToUpper = TableName.ToUpper) = True Then
                            NewRow = _DataTable_Fields.NewRow
                            With NewRow
                                .Item("Spalte") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("COLUMN_NAME"), "")
                                .Item("Position") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("ORDINAL_POSITION"), 0)
                                ' A null IS_NULLABLE becomes 0 and therefore False.
                                .Item("Nullable") = CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("IS_NULLABLE"), 0))
                                ' Only numeric type codes are translated by GetDataTypeName; with
                                ' no Else branch here, Datentyp stays DBNull for anything else.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("DATA_TYPE"), 0)) = True Then
                                    .Item("Datentyp") = Application.NetObjects.Access.GetDataTypeName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("DATA_TYPE"), 0)))
                                End If
                                ' A missing maximum length, as for non-character columns, is
                                ' stored as an empty string.
                                .Item("Zeichenlaenge") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("CHARACTER_MAXIMUM_LENGTH"), "")
                            End With
                            _DataTable_Fields.Rows.Add(NewRow)
                        End If
                    Next
                End If

                ' The schema table is only a source for copying, so it is disposed once its rows
                ' are read.
                If _DataTable_DBFields IsNot Nothing Then _DataTable_DBFields.Dispose()

            ' Same schema source and filter as Access, but IS_NULLABLE is kept as the provider's
            ' own text.
            Case Enums.eDBMS.eSQLServer
                Dim _DataTable_DBFields As DataTable
                Dim NewRow As DataRow

                _DataTable_Fields.Columns.Add(New DataColumn("Spalte", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Position", Type.GetType("System.Int32")))
                _DataTable_Fields.Columns.Add(New DataColumn("Nullable", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Datentyp", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Zeichenlaenge", Type.GetType("System.String")))

                _DataTable_DBFields = Application.Database.OLEDBConnection.GetSchema("Columns")
                If _DataTable_DBFields IsNot Nothing Then
                    For Each DBRow As DataRow In _DataTable_DBFields.Rows
                        If (DBRow("TABLE_NAME").ToString.ToUpper = TableName.ToUpper) = True Then
                            NewRow = _DataTable_Fields.NewRow
                            With NewRow
                                .Item("Spalte") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("COLUMN_NAME"), "")
                                .Item("Position") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((DBRow("ORDINAL_POSITION")), 0)
                                .Item("Nullable") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("IS_NULLABLE"), "")
                                ' Numeric type codes are translated as in Access; anything else is
                                ' kept as the provider's raw DATA_TYPE value.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("DATA_TYPE"), "")) = True Then
                                    .Item("Datentyp") = Application.NetObjects.Access.GetDataTypeName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("DATA_TYPE"), 0)))
                                Else
                                    .Item("Datentyp") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DBRow("DATA_TYPE"), "")
                                End If
                                .Item("Zeichenlaenge") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((DBRow("CHARACTER_MAXIMUM_LENGTH")), "")
                            End With
                            _DataTable_Fields.Rows.Add(NewRow)
                        End If
                    Next
                End If

                If _DataTable_DBFields IsNot Nothing Then _DataTable_DBFields.Dispose()

            ' Reads INFORMATION_SCHEMA.COLUMNS; the query has no schema condition, so same-named
            ' tables in several schemas all yield rows.
            Case Enums.eDBMS.ePostGreSQL
                Dim ds As DataSet
                Dim NewRow As DataRow
                Dim SQL As String

                _DataTable_Fields.Columns.Add(New DataColumn("Spalte", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Position", Type.GetType("System.Int32")))
                _DataTable_Fields.Columns.Add(New DataColumn("Nullable", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Datentyp", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Zeichenlaenge", Type.GetType("System.String")))

                ds = Nothing

                ' Quotes are doubled so the name stays one SQL literal, e.g. O'Neil becomes
                ' 'O''Neil'.
                SQL = "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & TableName.Replace("'", "''") & "'"
                ' Runs on the open connection and inside the current transaction; only the first
                ' table of the returned DataSet is read.
                ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Application.Database.OLEDBTransaction, True, 0)
                If ds IsNot Nothing Then
                    For Each _DataRow As DataRow In ds.Tables(0).Rows
                        ' The catalog WHERE already compares exact text, so this case-insensitive
                        ' check keeps the rows it returned.
                        If (_DataRow("TABLE_NAME").ToString.ToUpper = TableName.ToUpper) = True Then
                            NewRow = _DataTable_Fields.NewRow
                            With NewRow
                                .Item("Spalte") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("COLUMN_NAME"), "")
                                .Item("Position") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((_DataRow("ORDINAL_POSITION")), 0)
                                .Item("Nullable") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("IS_NULLABLE"), "")
                                ' PostgreSQL reports data_type as a type name, which is copied as
                                ' is when it is not a number.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), "")) = True Then
                                    .Item("Datentyp") = Application.NetObjects.Access.GetDataTypeName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), 0)))
                                Else
                                    .Item("Datentyp") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), "")
                                End If
                                .Item("Zeichenlaenge") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((_DataRow("CHARACTER_MAXIMUM_LENGTH")), "")
                            End With
                            _DataTable_Fields.Rows.Add(NewRow)
                        End If
                    Next
                End If

                ' The DataSet is disposed after its rows have been copied into the result.
                If ds IsNot Nothing Then ds.Dispose()
                ds = Nothing

            ' Reads USER_TAB_COLUMNS, which only covers tables owned by the connected user. Oracle
            ' stores unquoted names in upper case, so TableName must match that case for the WHERE
            ' clause to return rows.
            Case Enums.eDBMS.eOracle
                Dim ds As DataSet
                Dim NewRow As DataRow
                Dim SQL As String

                _DataTable_Fields.Columns.Add(New DataColumn("Spalte", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Position", Type.GetType("System.Int32")))
                _DataTable_Fields.Columns.Add(New DataColumn("Nullable", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Datentyp", Type.GetType("System.String")))
                _DataTable_Fields.Columns.Add(New DataColumn("Zeichenlaenge", Type.GetType("System.String")))

                ds = Nothing

                ' ORDER BY COLUMN_ID makes the result rows follow the table's column order.
                SQL = "SELECT * FROM USER_TAB_COLUMNS WHERE TABLE_NAME = '" & TableName.Replace("'", "''") & "' ORDER BY COLUMN_ID"
                ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, 0, False, Application.Database.OLEDBTransaction, True, 0)
                If ds IsNot Nothing Then
                    For Each _DataRow As DataRow In ds.Tables(0).Rows
                        If (_DataRow("TABLE_NAME").ToString.ToUpper = TableName.ToUpper) = True Then
                            NewRow = _DataTable_Fields.NewRow
                            With NewRow
                                .Item("Spalte") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("COLUMN_NAME"), "")
                                ' Oracle's column names differ from the other branches: COLUMN_ID
                                ' feeds Position, NULLABLE feeds Nullable and DATA_LENGTH feeds
                                ' Zeichenlaenge.
                                .Item("Position") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((_DataRow("COLUMN_ID")), 0)
                                .Item("Nullable") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("NULLABLE"), "")
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), 0)) = True Then
                                    .Item("Datentyp") = Application.NetObjects.Access.GetDataTypeName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), 0)))
                                Else
                                    .Item("Datentyp") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRow("DATA_TYPE"), "")
                                End If
                                .Item("Zeichenlaenge") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ((_DataRow("DATA_LENGTH")), "")
                            End With
                            _DataTable_Fields.Rows.Add(NewRow)
                        End If
                    Next
                End If

                If ds IsNot Nothing Then ds.Dispose()
                ds = Nothing

        End Select

        ' Returns the shared field itself, not a copy.
        Return _DataTable_Fields

    End Function

    ''' <summary>
    ''' Reads xWGS84 and yWGS84 of one tblDaten row with two separate DLookups. A null value becomes
    ''' an empty string before CDbl_DE parses it.
    ''' </summary>
    Public Function GetFundpunktFromGUID_Daten(ByVal Application As clsApplication, _
                                               ByVal GUID_Daten As String) As Coordinate

        ' A stored "13.405" becomes "13,405" so that the German-format parser CDbl_DE reads it as
        ' 13.405.
        Dim xWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "xWGS84", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Replace(".", ","))
        Dim yWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "yWGS84", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Replace(".", ","))

        ' A result of exactly 0/0 counts as no location; a point with only one zero axis, e.g. (0,
        ' 52.5), is still returned.
        If xWGS84 = 0.0# AndAlso yWGS84 = 0.0# Then Return Nothing

        Return New Coordinate(xWGS84, yWGS84)
    End Function

    ''' <summary>
    ''' Returns 0 both when the tblGeometrie row is missing and when its ID_Toleranz is null.
    ''' </summary>
    Public Function GetIDToleranzFromGUID_Ort(ByVal Application As clsApplication, ByVal GUID_Ort As String) As Integer

        Dim ID_Toleranz As Integer = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Toleranz", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))

        Return ID_Toleranz
    End Function

    ''' <summary>
    ''' Unlike the tblDaten variant, this one checks each value with IsNumber before parsing and
    ''' returns Nothing as soon as either axis is not numeric. A stored 0/0 pair is returned as a
    ''' coordinate.
    ''' </summary>
    Public Function GetFundpunktFromGUID_Ort(ByVal Application As clsApplication, ByVal GUID_Ort As String) As Coordinate

        Dim s As String = ""
        Dim xWGS84 As Double
        Dim yWGS84 As Double

        ' Null becomes an empty string and decimal points become commas, e.g. "51.0504" becomes
        ' "51,0504", which CDbl_DE then parses.
        s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "xWGS84", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Replace(".", ",")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) = False Then Return Nothing
        xWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(s.Trim)
        s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "yWGS84", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Replace(".", ",")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) = False Then Return Nothing
        yWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(s.Trim)

        Return New Coordinate(xWGS84, yWGS84)
    End Function

    ''' <summary>
    ''' Reads the WKB column of the tblGeometrie row for GUID_Ort through the given database object
    ''' rather than an application object, and decodes it with BinaryToGeometry.
    ''' </summary>
    Public Function GetGeometryFromGUID_Ort(ByVal Database As clsApplication_Database, ByVal GUID_Ort As String) As Geometry
        Dim bWKB As Object

        bWKB = Access.DLookup(Database.OLEDBConnection, "WKB", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Database.OLEDBConnection, ",", True), Database.CommandTimeOut, Database.OLEDBTransaction, True)
        ' Only DBNull is treated as no geometry; any other value is cast to Byte() and decoded.
        If bWKB Is DBNull.Value Then Return Nothing

        Dim g As Geometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(bWKB, Byte()))
        Return g
    End Function

    ''' <summary>
    ''' Builds a geometry from a row that carries xWGS84, yWGS84, Geometrietyp and WKB columns; all
    ''' four must exist in the row.
    ''' </summary>
    Public Function GetGeometryFromGeometryDataRow(ByVal oRow As DataRow) As Geometry
        Dim xWGS84 As Double = 0.0#
        Dim yWGS84 As Double = 0.0#
        Dim Geometrietyp As Integer = 0
        Dim g As Geometry = Nothing

        ' Values that are null or not numeric leave the axis or the type at 0.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("xWGS84"), 0)) = True Then xWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("xWGS84"), 0))
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("yWGS84"), 0)) = True Then yWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("yWGS84"), 0))
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Geometrietyp"), 0)) = True Then Geometrietyp = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Geometrietyp"), 0))

        ' Priority: type 1 with a nonzero axis gives a point from the coordinates; otherwise
        ' non-empty WKB is decoded; otherwise any nonzero axis still gives a point. Example: type
        ' 1 with x = y = 0 and WKB present decodes the WKB; type 2 with no WKB and x = 8.5 gives
        ' the point (8.5, 0).
        If Geometrietyp = 1 And (xWGS84 <> 0.0# Or yWGS84 <> 0.0#) Then
            ' Punktgeometrie mit xWGS84 / yWGS84
            g = GeometryFactory.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))
        Else
            ' ToString on a byte array yields its type name, which is never blank, so any non-null
            ' WKB value passes this test.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("WKB"), "").ToString.Trim <> "" Then
                g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(oRow("WKB"), Byte()))
            Else
                If xWGS84 <> 0.0# Or yWGS84 <> 0.0# Then
                    g = GeometryFactory.Factory.CreatePoint(New Coordinate(xWGS84, yWGS84))
                End If
            End If
        End If
        ' The final check also drops points at exactly 0/0 that came from WKB; empty points and
        ' non-point geometries are returned unchanged.
        If g IsNot Nothing Then
            ' Null Geometrien und Punkte auf 0.0 / 0.0 ausfiltern 
            If TypeOf g Is Point AndAlso Not g.IsEmpty AndAlso g.Coordinate.X = 0.0# AndAlso g.Coordinate.Y = 0.0# Then g = Nothing
        End If

        Return g
    End Function

    ''' <summary>
    ''' Maps a country name, trimmed and compared case-insensitively, to a short code. Germany,
    ''' Poland, Austria and Switzerland are recognised under German and English names, Denmark as
    ''' "Dänemark" or "Danmark", and Czech Republic, Netherlands, France and Belgium only under
    ''' their German names.
    ''' </summary>
    Public Function GetLaenderCode(ByVal Land As String) As String

        ' Land must not be Nothing, since Trim is called on it directly.
        Select Case Land.Trim.ToLower

            Case "Deutschland".ToLower, "Germany".ToLower
                Return "DE"
            Case "Polen".ToLower, "Poland".ToLower
                Return "PL"
            Case "Tschechische Republik".ToLower
                Return "CZ"
            Case "Österreich".ToLower, "Austria".ToLower
                ' Austria and France get the one-letter codes A and F, while the other countries
                ' get two letters.
                Return "A"
            Case "Schweiz".ToLower, "Switzerland".ToLower
                Return "CH"
            Case "Dänemark".ToLower, "Danmark".ToLower
                Return "DK"
            Case "Niederlande".ToLower
                Return "NL"
            Case "Frankreich".ToLower
                Return "F"
            Case "Belgien".ToLower
                Return "BE"

            Case Else

                ' An unrecognised name yields an empty string rather than an exception.
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Accepts exactly the same names as GetLaenderCode and returns the English country name
    ''' instead, so the two case lists must be kept identical when a country is added.
    ''' </summary>
    Public Function GetLaenderEnglishName(ByVal Land As String) As String

        Select Case Land.Trim.ToLower

            Case "Deutschland".ToLower, "Germany".ToLower
                Return "Germany"
            Case "Polen".ToLower, "Poland".ToLower
                Return "Poland"
            Case "Tschechische Republik".ToLower
                Return "Czech Republic"
            Case "Österreich".ToLower, "Austria".ToLower
                Return "Austria"
            Case "Schweiz".ToLower, "Switzerland".ToLower
                Return "Switzerland"
            Case "Dänemark".ToLower, "Danmark".ToLower
                Return "Denmark"
            Case "Niederlande".ToLower
                Return "Netherlands"
            Case "Frankreich".ToLower
                Return "France"
            Case "Belgien".ToLower
                Return "Belgium"

            Case Else

                ' As in GetLaenderCode, unrecognised names give an empty string.
                Return ""

        End Select

    End Function

End Class
