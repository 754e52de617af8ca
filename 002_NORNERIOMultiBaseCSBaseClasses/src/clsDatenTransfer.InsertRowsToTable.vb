' Turns the rows of a DataTable into SQL INSERT statements for the class's target table and runs
' them through Application.NetObjects.Access.Execute on Connection, in a shape chosen by the DBMS.
' The column list has a fixed head (ID_Daten, GUID_Daten, X, Y, sFeature, EPSG), then the captions
' of the selected attribute fields in enum order, an optional GEOM column and Date_Changed. Each
' row then yields a value tuple built in exactly that order. WGS84 coordinates are projected to
' the class's EPSG before being written as numbers, as a WKT point and, for Oracle or PostgreSQL,
' as a geometry. The class-level _InsertedIDs list is read and extended, so rows whose ID_Daten
' was seen earlier in this table or in an earlier call are skipped; SQL Server gets one multi-row
' INSERT, Oracle gets INSERT ALL batches and PostgreSQL one INSERT per row.
Imports System.Text
Imports System.ComponentModel.Design
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles.My.Resources
Imports DotSpatial.Data
Imports Npgsql
Imports Oracle.ManagedDataAccess.Client
Imports NetTopologySuite.Geometries
Imports System.Net.Mail
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Controls
Imports System.Xml.Xsl
Imports NORNERIO.Standard.BaseClasses.clsConst
Imports NORNERIO.Standard.Components.DatenTransfer
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class clsDatenTransfer

#Region "Private Methods"
    ''' <summary>
    ''' Returns True when each statement it ran reported the expected result, and False on the first
    ''' failed Execute, on an unknown DBMS or on any exception. Statements already executed before a
    ''' failure are not undone here. Schema is put directly in front of TableName with nothing
    ''' between them, so any separator such as a trailing dot must already be part of Schema.
    ''' HasGeometryField must match the target table, since it adds the GEOM column name to the
    ''' shared column list.
    ''' </summary>
    Private Function InsertRowsToTable(ByVal oDataTable As DataTable, ByVal oDBMS As eDBMS, ByVal Schema As String, ByVal HasGeometryField As Boolean) As Boolean
        ' Column list ending in the VALUES keyword; built once before the row loop and reused
        ' unchanged for every statement this call sends.
        Dim strFields As New StringBuilder()
        ' Collects value tuples: for SQL Server all rows, for Oracle the INTO clauses of the
        ' current batch, for PostgreSQL only the current row, since that case clears it after each
        ' execute.
        Dim strCommand As New StringBuilder()
        ' Scratch buffer for the combined Artengruppe text, cleared before each use so one row's
        ' group names never carry into the next.
        Dim AttributFieldText As New StringBuilder()
        ' Full statement text handed to Execute; rebuilt every time a statement is sent.
        Dim strInsert As String
        ' WKT point of the current row; stays empty when the row has no usable coordinates, and
        ' that emptiness later decides whether GEOM gets NULL.
        Dim strPoint As String = ""
        ' Nullable so a missing or unprojectable coordinate can be marked by clearing it, which
        ' then routes the row to the four-NULL branch.
        Dim xValue As Nullable(Of Double), yValue As Nullable(Of Double)
        ' Working copies handed to ProjectPoint, which reads and rewrites them; the projected
        ' numbers are copied back into xValue and yValue only on success.
        Dim xProj As Double, yProj As Double
        ' Filled once with all eDataTransferField values and walked twice per call, for the column
        ' list and for each row's values.
        Dim valArray As Array
        ' Number of INTO clauses in the pending Oracle batch; only the Oracle case reads or
        ' changes it.
        Dim Count As Integer = 0

        Try
            ' GetValues returns the enum values in the order of their underlying values; because
            ' the same array drives both the column list and the value loop, each caption stays
            ' aligned with its value.
            valArray = System.Enum.GetValues(GetType(eDataTransferField))

            ' These six columns are always present; rows without coordinates still fill X, Y,
            ' sFeature and EPSG with four NULLs, so the number of values never changes.
            strFields.Append("(ID_Daten, GUID_Daten, X, Y, sFeature, EPSG, ")

            ' Only fields contained in AttributFields become columns, with AttributFieldsCaption
            ' supplying the column name; that caption need not match the DataTable column read
            ' later for the same field.
            For Each enumValue As eDataTransferField In valArray
                If AttributFields.Contains(enumValue) Then strFields.Append(AttributFieldsCaption(enumValue) & ", ")
            Next

            ' GEOM sits between the attributes and Date_Changed, the same place where each row's
            ' geometry value is appended.
            If HasGeometryField Then strFields.Append("GEOM, ")

            ' Because VALUES closes the column part, every Oracle INTO clause carries the full
            ' column list and the keyword with it.
            strFields.Append("Date_Changed) VALUES ")

            ' Each pass appends one value tuple; the DBMS decides whether it is sent at once,
            ' batched, or held until the loop ends.
            For Each oDataRow As DataRow In oDataTable.Rows
                ' A DBNull ID_Daten counts as 0, so once 0 is in _InsertedIDs every further row
                ' with ID 0 or DBNull is skipped.
                If _InsertedIDs.Contains(CInt(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Daten"), 0))) Then Continue For
                ' The ID is recorded before the insert is attempted, so it stays recorded even
                ' when the statement for this row later fails and the method returns False.
                _InsertedIDs.Add(CInt(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Daten"), 0)))

                Select Case oDBMS
                    ' SQL Server tuples share one VALUES list and are separated by commas, the
                    ' first with no leading comma; two rows give VALUES (1, ...) ,(2, ...).
                    Case eDBMS.eSQLServer
                        If strCommand.Length > 0 Then strCommand.Append(",")
                    ' Oracle needs a full INTO clause per row inside INSERT ALL, for example INTO
                    ' s.T (ID_Daten, ..., Date_Changed) VALUES (...).
                    Case eDBMS.eOracle
                        strCommand.Append("INTO " & Schema & TableName & " " & strFields.ToString & " ")
                    ' PostgreSQL gets no prefix here; the INSERT INTO head is added when this
                    ' single row is executed at the end of the pass.
                    Case eDBMS.ePostGreSQL

                End Select

                ' Reset for each row so a point from the previous row cannot end up as the
                ' geometry of a row without coordinates.
                strPoint = ""

                ' Opens the tuple; every value below ends with a comma except Date_Changed, which
                ' is followed by the closing bracket.
                strCommand.Append("(")

                ' ID_Daten is written unquoted, with DBNull written as 0, matching the value used
                ' for the duplicate check.
                strCommand.Append(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Daten"), 0) & ", ")
                ' FormatGUID renders the GUID for the given DBMS; a DBNull GUID is passed in as an
                ' empty string.
                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Daten"), "").ToString, oDBMS, ",") & ", ")

                ' Coordinates come from the WGS84 columns and are treated as EPSG 4326, the source
                ' system passed to ProjectPoint below.
                xValue = Standard.Components.clsGlobalFunctions.DBValueToNullableDouble(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("xWGS84"), 0))
                yValue = Standard.Components.clsGlobalFunctions.DBValueToNullableDouble(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("yWGS84"), 0))

                ' Projection runs only when both values exist and the target EPSG is not 4326; for
                ' EPSG 4326 the values pass through unchanged.
                If xValue.HasValue AndAlso yValue.HasValue AndAlso EPSG <> 4326 Then
                    xProj = xValue.Value
                    yProj = yValue.Value
                    ' If ProjectPoint reports failure, both coordinates are cleared, so the row is
                    ' written with four NULLs and no geometry instead of with unprojected degrees.
                    If Not Application.NetObjects.Projection.ProjectPoint(xProj, yProj, 4326, EPSG) Then
                        xValue = Nothing
                        yValue = Nothing
                    Else
                        xValue = xProj
                        yValue = yProj
                    End If
                End If
                ' A row with only one coordinate is treated exactly like a row with none.
                If Not xValue.HasValue OrElse Not yValue.HasValue Then
                    ' Four NULLs fill X, Y, sFeature and EPSG, keeping the tuple as long as the
                    ' column list, while strPoint stays empty so GEOM also becomes NULL.
                    strCommand.Append("NULL,NULL,NULL,NULL,")
                Else
                    ' Coordinate systems reported as having decimals keep their fractions; all
                    ' others are rounded to whole numbers for X, Y and the point.
                    If Application.NetObjects.CoordSystems.HasDecimals(EPSG) Then
                        ' ToString follows the current culture, so a decimal comma is swapped for
                        ' the SQL decimal point; for example 9,87654321 becomes 9.87654321.
                        strCommand.Append(xValue.ToString.Replace(",", ".") & ", ")
                        strCommand.Append(yValue.ToString.Replace(",", ".") & ", ")
                        ' The WKT point is rounded to four decimals, e.g. 9.87654321 gives 9.8765,
                        ' so X and Y may carry more precision than sFeature and GEOM.
                        strPoint = "POINT(" & Format(xValue, "0.0000").ToString & " " & Format(yValue, "0.0000").ToString & ")"
                        strCommand.Append("'" & strPoint & "', ")
                    Else
                        ' CInt rounds to the nearest integer with ties going to the even number,
                        ' e.g. 3456789.5 becomes 3456790 and 3456788.5 becomes 3456788; values
                        ' outside the Integer range raise an OverflowException, which lands in the
                        ' Catch and returns False.
                        strCommand.Append(CInt(xValue.Value) & ", ")
                        strCommand.Append(CInt(yValue.Value) & ", ")
                        ' The point uses the same rounded integers as X and Y, so all three
                        ' columns agree for such systems.
                        strPoint = "POINT(" & CInt(xValue.Value) & " " & CInt(yValue.Value) & ")"
                        strCommand.Append("'" & strPoint & "', ")
                    End If
                    ' EPSG is written only alongside real coordinates; the NULL branch already
                    ' covers this column for rows without them.
                    strCommand.Append(CStr(EPSG) & ", ")
                End If

                ' Same enum array and same AttributFields filter as the column list, so values
                ' appear in caption order. Each enum value in AttributFields needs a Case that
                ' appends exactly one value plus a trailing comma, otherwise the tuple would be
                ' one value short of the columns.
                For Each enumValue As eDataTransferField In valArray
                    If AttributFields.Contains(enumValue) Then
                        ' Text fields default to an empty string and call FormatValue without a
                        ' second argument; ID and number fields default to 0 and pass False; count
                        ' and height fields default to the text NULL and also pass False.
                        Select Case enumValue
                            Case eDataTransferField.Art_Deutsch
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Art_Deutsch"), "")) & ", ")
                            Case eDataTransferField.Art_Wissenschaftlich
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Art_Wissenschaftlich"), "")) & ", ")
                            Case eDataTransferField.Beobachter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Beobachter"), "")) & ", ")
                            Case eDataTransferField.Bestimmer
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Bestimmer"), "")) & ", ")
                            Case eDataTransferField.Datum
                                ' Dates are turned into nullable dates first and then formatted
                                ' for Connection, while GUIDs and booleans are formatted for
                                ' oDBMS.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatDate(Standard.Components.clsGlobalFunctions.DBValueToNullableDate(oDataRow.Item("Datum")), Connection) & ", ")
                            Case eDataTransferField.Monat
                                ' Month and year are numeric, so a missing value is written as 0
                                ' rather than as text.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Monat"), 0), False) & ", ")
                            Case eDataTransferField.Jahr
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Jahr"), 0), False) & ", ")
                            Case eDataTransferField.GUID_Beobachter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Beobachter"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.GUID_Bestimmer
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Bestimmer"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.ID_Art
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Art"), 0), False) & ", ")
                            Case eDataTransferField.ID_Kategorie
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Kategorie"), 0), False) & ", ")
                            Case eDataTransferField.Kategorie
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Kategorie"), "")) & ", ")
                            Case eDataTransferField.Ortsbezeichnung
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Ortsbezeichnung"), "")) & ", ")
                            Case eDataTransferField.Weitere_Beobachter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Weitere_Beobachter"), "")) & ", ")
                            Case eDataTransferField.MTB
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("MTB"), 0), False) & ", ")
                            Case eDataTransferField.MTBQ
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("MTBQ"), 0), False) & ", ")
                            Case eDataTransferField.Raster
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Raster"), "")) & ", ")
                            Case eDataTransferField.ID_Toleranz
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Toleranz"), 0), False) & ", ")
                            Case eDataTransferField.Toleranz
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Toleranz"), "")) & ", ")
                            Case eDataTransferField.Biotop
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Biotop"), "")) & ", ")
                            Case eDataTransferField.Hoehe
                                ' Unlike the ID fields, a missing height is handed on as NULL
                                ' instead of 0.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Hoehe"), "NULL"), False) & ", ")
                            Case eDataTransferField.Region
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Region"), "")) & ", ")
                            Case eDataTransferField.Quelle
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Quelle"), "")) & ", ")
                            Case eDataTransferField.ID_Verhalten
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Verhalten"), 0), False) & ", ")
                            Case eDataTransferField.Verhalten
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Verhalten"), "")) & ", ")
                            Case eDataTransferField.ID_Reproduktion
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Reproduktion"), 0), False) & ", ")
                            Case eDataTransferField.Reproduktion
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Reproduktion"), "")) & ", ")
                            Case eDataTransferField.ID_Nachweistyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Nachweistyp"), 0), False) & ", ")
                            Case eDataTransferField.Nachweistyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Nachweistyp"), "")) & ", ")
                            Case eDataTransferField.ID_Qualitaet
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Qualitaet"), 0), False) & ", ")
                            Case eDataTransferField.Qualitaet
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Qualitaet"), "")) & ", ")
                            Case eDataTransferField.ID_Besatz
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Besatz"), 0), False) & ", ")
                            Case eDataTransferField.Besatz
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Besatz"), "")) & ", ")
                            Case eDataTransferField.ID_Revierstatus
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Revierstatus"), 0), False) & ", ")
                            Case eDataTransferField.Revierstatus
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Revierstatus"), "")) & ", ")
                            Case eDataTransferField.ID_Quartiertyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Quartiertyp"), 0), False) & ", ")
                            Case eDataTransferField.Quartiertyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Quartiertyp"), "")) & ", ")
                            Case eDataTransferField.Details
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Details"), "")) & ", ")
                            Case eDataTransferField.ID_Einheit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Einheit"), 0), False) & ", ")
                            Case eDataTransferField.Einheit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Einheit"), "")) & ", ")
                            Case eDataTransferField.AnzahlMaennl
                                ' Counts also keep DBNull as NULL, so an unknown count is not
                                ' stored as 0.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("AnzahlMaennl"), "NULL"), False) & ", ")
                            Case eDataTransferField.AnzahlWeibl
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("AnzahlWeibl"), "NULL"), False) & ", ")
                            Case eDataTransferField.AnzahlBluehend
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("AnzahlBluehend"), "NULL"), False) & ", ")
                            Case eDataTransferField.AnzahlNichtBluehend
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("AnzahlNichtBluehend"), "NULL"), False) & ", ")
                            Case eDataTransferField.ID_Herausgabegenauigkeit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Herausgabegenauigkeit"), 0), False) & ", ")
                            Case eDataTransferField.Herausgabegenauigkeit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Herausgabegenauigkeit"), "")) & ", ")
                            Case eDataTransferField.ID_Verwendung
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Verwendung"), 0), False) & ", ")
                            Case eDataTransferField.Verwendung
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Verwendung"), "")) & ", ")
                            Case eDataTransferField.GUID_Sammlung
                                ' Every GUID_ field is formatted with FormatGUID and the DBMS, the
                                ' same way as GUID_Daten in the fixed head.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Sammlung"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Sammlung
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Sammlung"), "")) & ", ")
                            Case eDataTransferField.GUID_Herkunft
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Herkunft"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Herkunft
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Herkunft"), "")) & ", ")
                            Case eDataTransferField.GUID_Atlas
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Atlas"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Atlas
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Atlas"), "")) & ", ")
                            Case eDataTransferField.GUID_Datenbankherkunft
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Datenbankherkunft"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Datenbankherkunft
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Datenbankherkunft"), "")) & ", ")
                            Case eDataTransferField.ID_Alter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Alter"), 0), False) & ", ")
                            Case eDataTransferField.Alter
                                ' The Alter field reads the DataTable column Altersdefinition, so
                                ' the enum name and source column differ here.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Altersdefinition"), "")) & ", ")
                            Case eDataTransferField.Anzahl_Min
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Anzahl_Min"), "NULL"), False) & ", ")
                            Case eDataTransferField.Anzahl_Max
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Anzahl_Max"), "NULL"), False) & ", ")
                            Case eDataTransferField.ID_GenauigkeitDatum
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_GenauigkeitDatum"), 0), False) & ", ")
                            Case eDataTransferField.GenauigkeitDatum
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GenauigkeitDatum"), "")) & ", ")
                            Case eDataTransferField.ID_GenauigkeitAnzahl
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), 0), False) & ", ")
                            Case eDataTransferField.GenauigkeitAnzahl
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GenauigkeitAnzahl"), "")) & ", ")
                            Case eDataTransferField.ID_Nachweissicherheit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Nachweissicherheit"), 0), False) & ", ")
                            Case eDataTransferField.Nachweissicherheit
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Nachweissicherheit"), "")) & ", ")
                            Case eDataTransferField.ID_Art_Negativnachweis
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Art_Negativnachweis"), 0), False) & ", ")
                            Case eDataTransferField.ID_Art_NichtKartiert
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Art_NichtKartiert"), 0), False) & ", ")
                            Case eDataTransferField.Erfassungsname
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Erfassungsname"), "")) & ", ")
                            Case eDataTransferField.Flag_Basisort
                                ' FormatBoolean receives oDBMS, so the literal written for this
                                ' flag depends on the target database.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatBoolean(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Flag_Basisort"), 0), oDBMS) & ", ")
                            Case eDataTransferField.Datum_GeprueftAm
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatDate(Standard.Components.clsGlobalFunctions.DBValueToNullableDate(oDataRow.Item("Datum_GeprueftAm")), Connection) & ", ")
                            Case eDataTransferField.GUID_GeprueftVon
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_GeprueftVon"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.GeprueftVon
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GeprueftVon"), "")) & ", ")
                            Case eDataTransferField.Geprueft_Info
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Geprueft_Info"), "")) & ", ")
                            Case eDataTransferField.ID_Geschlecht
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Geschlecht"), 0), False) & ", ")
                            Case eDataTransferField.Geschlecht
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Geschlecht"), "")) & ", ")
                            Case eDataTransferField.Aktenzeichen
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Aktenzeichen"), "")) & ", ")
                            Case eDataTransferField.Bemerkung
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Bemerkung"), "")) & ", ")
                            Case eDataTransferField.Autor
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Autor"), "")) & ", ")
                            Case eDataTransferField.Natura2000
                                ' Natura2000 reads the source column FFH, another pair where the
                                ' field and column names differ.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("FFH"), "")) & ", ")
                            Case eDataTransferField.BNatSchG
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("BNatSchG"), "")) & ", ")
                            Case eDataTransferField.RL_BW
                                ' Each RL_ field reads a numbered RL column rather than one named
                                ' after the field; renaming either side of any of these pairs
                                ' means changing the mapping here.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20001"), "")) & ", ")
                            Case eDataTransferField.RL_BY
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20002"), "")) & ", ")
                            Case eDataTransferField.RL_BB
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20003"), "")) & ", ")
                            Case eDataTransferField.RL_HB
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20004"), "")) & ", ")
                            Case eDataTransferField.RL_HH
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20005"), "")) & ", ")
                            Case eDataTransferField.RL_HE
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20006"), "")) & ", ")
                            Case eDataTransferField.RL_MV
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20007"), "")) & ", ")
                            Case eDataTransferField.RL_NI
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20008"), "")) & ", ")
                            Case eDataTransferField.RL_NW
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20009"), "")) & ", ")
                            Case eDataTransferField.RL_RP
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20010"), "")) & ", ")
                            Case eDataTransferField.RL_SL
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20011"), "")) & ", ")
                            Case eDataTransferField.RL_SN
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20012"), "")) & ", ")
                            Case eDataTransferField.RL_ST
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20013"), "")) & ", ")
                            Case eDataTransferField.RL_SH
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20014"), "")) & ", ")
                            Case eDataTransferField.RL_TH
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20015"), "")) & ", ")
                            Case eDataTransferField.RL_DL
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20016"), "")) & ", ")
                            Case eDataTransferField.RL_BE
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("RL20017"), "")) & ", ")
                            Case eDataTransferField.SystemCode
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("SystemCode"), "")) & ", ")
                            Case eDataTransferField.Art_Kuerzel
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Art_Kuerzel"), "")) & ", ")
                            Case eDataTransferField.ID_Gruppe
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Gruppe"), 0), False) & ", ")
                            Case eDataTransferField.Artengruppe
                                ' Artengruppe is the only field composed from two source columns
                                ' rather than read from one.
                                AttributFieldText.Clear()
                                AttributFieldText.Append(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gruppe_wiss"), "").trim())
                                ' The common name is appended only when it differs after trimming
                                ' and ignoring case; Gruppe_wiss Aves with Gruppe Vögel gives Aves
                                ' / Vögel, while Aves with aves gives just Aves.
                                If Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gruppe"), "").ToString.Trim.ToLower <> Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gruppe_wiss"), "").ToString.Trim.ToLower Then
                                    AttributFieldText.Append(" / " & Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gruppe"), "").Trim())
                                End If

                                ' The combined text is cut to its first 255 characters before
                                ' formatting, so 300 characters become 255.
                                If AttributFieldText.Length > 255 Then
                                    strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(AttributFieldText.ToString.Substring(0, 255), True) & ", ")
                                Else
                                    strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(AttributFieldText.ToString, True) & ", ")
                                End If
                            Case eDataTransferField.Gewaesser
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gewaesser"), "")) & ", ")
                            Case eDataTransferField.ID_Kastentyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Kastentyp"), 0), False) & ", ")
                            Case eDataTransferField.Kastentyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Kastentyp"), "")) & ", ")
                            Case eDataTransferField.ID_Landschaftstyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Landschaftstyp"), 0), False) & ", ")
                            Case eDataTransferField.Landschaftstyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Landschaftstyp"), "")) & ", ")
                            Case eDataTransferField.ID_Gewaessertyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Gewaessertyp"), 0), False) & ", ")
                            Case eDataTransferField.Flag_Schutzwuerdigkeit
                                ' IIf converts the flag to Boolean, so a nonzero number writes 1
                                ' and 0 or DBNull writes 0, without going through FormatBoolean.
                                strCommand.Append(IIf(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Flag_Schutzwuerdigkeit"), 0), "1", "0") & ", ")
                            Case eDataTransferField.Gewaessertyp
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Gewaessertyp"), "")) & ", ")
                            Case eDataTransferField.Nummer
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Nummer"), "")) & ", ")
                            Case eDataTransferField.Kastennummer
                                ' Kastennummer is numeric and defaults to 0, whereas Nummer above
                                ' is text and defaults to an empty string.
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Kastennummer"), 0), False) & ", ")
                            Case eDataTransferField.Synonyme
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Synonyme"), "")) & ", ")
                            Case eDataTransferField.ID_Naturraum
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Naturraum"), 0), False) & ", ")
                            Case eDataTransferField.Naturraum
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Naturraum"), "")) & ", ")
                            Case eDataTransferField.ID_Einzugsgebiet
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("ID_Einzugsgebiet"), 0), False) & ", ")
                            Case eDataTransferField.Einzugsgebiet
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Einzugsgebiet"), "")) & ", ")
                            Case eDataTransferField.GUID_Paechter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Paechter"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Paechter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Paechter"), "")) & ", ")
                            Case eDataTransferField.GUID_Eigentuemer
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Eigentuemer"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Eigentuemer
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Eigentuemer"), "")) & ", ")
                            Case eDataTransferField.GUID_Bearbeiter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("GUID_Bearbeiter"), "").ToString, oDBMS, ",") & ", ")
                            Case eDataTransferField.Bearbeiter
                                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatValue(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Bearbeiter"), "")) & ", ")
                        End Select
                    End If
                Next

                ' Geometry values are produced only for Oracle and PostgreSQL; an empty strPoint,
                ' from missing or failed coordinates, gives NULL.
                If HasGeometryField Then
                    Select Case oDBMS
                        Case eDBMS.eOracle
                            If strPoint.Trim = "" Then
                                strCommand.Append("NULL" & ", ")
                            Else
                                ' Oracle builds the geometry from the WKT text alone, with no SRID
                                ' argument.
                                strCommand.Append("SDO_UTIL.FROM_WKTGEOMETRY('" & strPoint.Replace(",", ".") & "'), ")
                            End If
                        Case eDBMS.ePostGreSQL
                            If strPoint.Trim = "" Then
                                strCommand.Append("NULL" & ", ")
                            Else
                                ' PostgreSQL receives the target EPSG as SRID; commas are replaced
                                ' so a culture-formatted POINT(9,8765 48,1234) becomes
                                ' POINT(9.8765 48.1234).
                                strCommand.Append("st_geomfromtext('" & strPoint.Replace(",", ".") & "'," & CStr(EPSG) & "), ")
                            End If
                    End Select
                End If

                ' Date_Changed is always the last value and the only one without a trailing comma,
                ' which closes the list that every earlier value left open.
                strCommand.Append(Standard.Components.clsGlobalFunctions.FormatDate(Standard.Components.clsGlobalFunctions.NZ(oDataRow.Item("Date_Changed"), ""), Connection))
                ' The trailing space separates this tuple from the next INTO clause for Oracle and
                ' from the next comma for SQL Server.
                strCommand.Append(") ")

                Select Case oDBMS
                    Case eDBMS.ePostGreSQL
                        ' Each PostgreSQL row becomes a complete INSERT with the shared column
                        ' list and this single tuple.
                        strInsert = "INSERT INTO " & Schema & TableName & " " & strFields.ToString & strCommand.ToString

                        ' Cleared before executing, so the next row starts with an empty buffer
                        ' whatever the outcome.
                        strCommand.Clear()
                        ' Any non-negative result counts as success; a negative one ends the
                        ' method with False, leaving the rows already executed in the table.
                        If Not (Application.NetObjects.Access.Execute(Connection, strInsert, CommandTimeOut) >= 0) Then
                            Return False
                        End If

                    Case eDBMS.eOracle
                        ' The Oracle batch is sent once it holds 101 INTO clauses; for 250 new
                        ' rows this happens after rows 101 and 202, and the last 48 are sent after
                        ' the loop.
                        Count = Count + 1
                        If Count > 100 Then
                            ' INSERT ALL needs a query at its end; SELECT 1 FROM DUAL returns one
                            ' row, so each INTO clause inserts once.
                            strInsert = "INSERT ALL " & strCommand.ToString & "SELECT 1 FROM DUAL"
                            ' At least one affected row is required; on success the buffer and the
                            ' counter restart for the next batch.
                            If Not (Application.NetObjects.Access.Execute(Connection, strInsert, CommandTimeOut) >= 1) Then
                                Return False
                            Else
                                strCommand.Clear()
                                Count = 0
                            End If
                        End If

                End Select

            Next

            ' After the loop SQL Server sends all its tuples, Oracle sends whatever batch is left,
            ' and PostgreSQL has already executed every row.
            Select Case oDBMS
                Case eDBMS.eSQLServer
                    ' A single statement carries every new row of the table, so the whole table
                    ' succeeds or fails in one Execute call.
                    strInsert = "INSERT INTO " & Schema & TableName & " " & strFields.ToString & strCommand.ToString
                    ' Success needs a positive result, unlike the PostgreSQL check, which also
                    ' accepts 0.
                    If Not (Application.NetObjects.Access.Execute(Connection, strInsert, CommandTimeOut) > 0) Then
                        Return False
                    Else
                        Return True
                    End If
                Case eDBMS.eOracle
                    ' An empty buffer means no INTO clauses are pending, either because every
                    ' remaining row was skipped or the last batch was flushed inside the loop;
                    ' that returns True without a call.
                    If strCommand.Length > 0 Then
                        strInsert = "INSERT ALL " & strCommand.ToString & "SELECT 1 FROM DUAL"
                        If Not (Application.NetObjects.Access.Execute(Connection, strInsert, CommandTimeOut) > 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Each PostgreSQL row was executed and checked inside the loop, so reaching this
                ' point means all of them succeeded.
                Case eDBMS.ePostGreSQL
                    Return True
                ' Any other DBMS value still builds the tuples and records the IDs in
                ' _InsertedIDs, but runs nothing and returns False.
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            ' Exceptions, such as an overflow from CInt or an error thrown by Execute, are
            ' reported through LogError with the method name and message, and the method then
            ' returns False.
            RaiseEvent LogError("InsertRowsToTable: Fehler: " & ex.Message)
            Return False
        End Try
    End Function

#End Region

End Class
