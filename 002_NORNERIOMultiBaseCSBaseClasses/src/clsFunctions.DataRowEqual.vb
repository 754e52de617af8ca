' Compares two data rows field by field after turning each value into a comparable text, and
' collects every difference as a change item. It also builds a shared table of database tables and
' keeps a ten-slot list of recent databases in the registry. GetExcludeFieldsEqual yields
' lowercase column names that a caller can pass to IsDataRowEqual. IsDataRowEqual first normalizes
' the target row, then the source row under the same column names, then compares the geometry
' column on its own. AddDataBaseToLastDataBases calls GetLastDataBases before it rewrites the
' slots, so the new entry takes slot 1 and older entries move down.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries

Partial Public Class clsFunctions

    '############################
    ''' <summary>
    ''' Liste der Standardfelder, die bei Datensätzen verglichen werden, aber ein unterschiedlichen Datenquellen haben
    ''' </summary>
    Public Function GetExcludeFieldsEqual(ByVal oTable As clsTables.eTables) As List(Of String)
        ' Names are stored in lowercase because IsDataRowEqual lowercases each column name before
        ' calling Contains. Every table starts with the same service and import fields.
        Dim ExcludeFieldsEqual As New List(Of String)

        ExcludeFieldsEqual.Add("Flag_Service".ToLower)
        ExcludeFieldsEqual.Add("Date_Service_Upload".ToLower)
        ExcludeFieldsEqual.Add("Date_Service_Download".ToLower)
        ExcludeFieldsEqual.Add("GUID_Import".ToLower)
        ExcludeFieldsEqual.Add("Flag_LastImport".ToLower)
        ExcludeFieldsEqual.Add("Flag_DownloadQuery".ToLower)

        ' Adds the table's own key column, so rows from different sources can match even when
        ' their IDs differ. Both FFH rating tables exclude "id_bewertung", and tables not listed
        ' here get no ID entry.
        Select Case oTable
            Case clsTables.eTables.tblDaten
                ExcludeFieldsEqual.Add("ID_Daten".ToLower)

            Case clsTables.eTables.tblBeobachter
                ExcludeFieldsEqual.Add("ID_Beobachter".ToLower)

            Case clsTables.eTables.tblAtlas
                ExcludeFieldsEqual.Add("ID_Atlas".ToLower)
            Case clsTables.eTables.tblSammlung
                ExcludeFieldsEqual.Add("ID_Sammlung".ToLower)
            Case clsTables.eTables.tblRegionen
                ExcludeFieldsEqual.Add("ID_Region".ToLower)
            Case clsTables.eTables.tblHerkunft
                ExcludeFieldsEqual.Add("ID_Herkunft".ToLower)
            Case clsTables.eTables.tblAufnahme
                ExcludeFieldsEqual.Add("ID_Aufnahme".ToLower)

            Case clsTables.eTables.tblMonitoringDaten
                ExcludeFieldsEqual.Add("ID_MonitoringDaten".ToLower)

            Case clsTables.eTables.tblFFHBewertung
                ExcludeFieldsEqual.Add("ID_Bewertung".ToLower)
            Case clsTables.eTables.tblFFHLRTBewertung
                ExcludeFieldsEqual.Add("ID_Bewertung".ToLower)

            Case clsTables.eTables.tblGeometrie
                ExcludeFieldsEqual.Add("ID_Ort".ToLower)
            Case clsTables.eTables.tblLiteratur
                ExcludeFieldsEqual.Add("ID_Literatur".ToLower)
            Case clsTables.eTables.tblLiteraturMapping
                ExcludeFieldsEqual.Add("ID_Mapping".ToLower)
        End Select

        ' Adds extra flags for tblDaten and tblDatenZusatz only. For tblDaten,
        ' "flag_downloadquery" is added a second time, which leaves the result of Contains
        ' unchanged.
        Select Case oTable
            Case clsTables.eTables.tblDaten
                ExcludeFieldsEqual.Add("Flag_Export".ToLower)
                ExcludeFieldsEqual.Add("Flag_Filter".ToLower)
                ExcludeFieldsEqual.Add("Flag_DownloadQuery".ToLower)
                ExcludeFieldsEqual.Add("Anzahl".ToLower)
            Case clsTables.eTables.tblDatenZusatz
                ExcludeFieldsEqual.Add("Flag_DataValid".ToLower)
                ExcludeFieldsEqual.Add("Flag_KorrekturDataValid".ToLower)
                ExcludeFieldsEqual.Add("Flag_DruckstatusValid".ToLower)
        End Select


        Return ExcludeFieldsEqual
    End Function

    ''' <summary>
    ''' Returns True only when ChangedItems ends up empty. Each item holds the table, the field
    ''' name, KeyFieldValue, the target text and the source text, in that order.
    ''' </summary>
    Public Function IsDataRowEqual(ByVal Table As clsTables.eTables, _
                                     ByVal KeyFieldValue As String, _
                                     ByVal oDataRow_Source As DataRow, _
                                     ByVal oDataRow_Target As DataRow, _
                                     Optional ByVal ExcludeFields As List(Of String) = Nothing, _
                                     Optional ByRef ChangedItems As List(Of clsDataRowChangeItem) = Nothing) As Boolean
        Dim Daten_Target As New Dictionary(Of String, String)
        Dim Bytes As Byte()
        Dim Daten As String
        Dim DblData As Double
        Dim WKB_Source As Geometry = Nothing
        Dim WKB_Target As Geometry = Nothing
        Dim WKBData_Source As String = ""
        Dim WKBData_Target As String = ""

        ' A missing row returns False before ChangedItems is replaced, so the caller's list is
        ' left as it was passed (Nothing by default).
        If oDataRow_Source Is Nothing Then Return False
        If oDataRow_Target Is Nothing Then Return False

        ChangedItems = New List(Of clsDataRowChangeItem)

        ' The caller's list is trimmed and lowercased in place, so the caller sees the changed
        ' entries afterwards.
        If Not ExcludeFields Is Nothing Then
            For z As Integer = 0 To ExcludeFields.Count - 1
                ExcludeFields(z) = ExcludeFields(z).Trim.ToLower
            Next
        End If

        ' The first pass fills Daten_Target keyed by the trimmed column name. Only target columns
        ' are visited, so a column that exists only in the source is never reported.
        For y As Integer = 0 To oDataRow_Target.Table.Columns.Count - 1
            If Not ExcludeFields Is Nothing Then
                If ExcludeFields.Contains(oDataRow_Target.Table.Columns(y).ColumnName.Trim.ToLower) Then
                    Continue For
                End If
            End If

            Daten = ""
            Select Case oDataRow_Target.Table.Columns(y).ColumnName.Trim.ToLower
                ' Numeric coordinates are rounded to four places. For example, "8.123456" has its
                ' dot replaced by a comma, is passed to CDbl_DE, rounds to 8.1235 and is turned
                ' back into text. Values that differ only after the fourth decimal therefore
                ' compare equal, and non-numeric text is kept as it is.
                Case "xWGS84".ToLower, _
                     "yWGS84".ToLower, _
                     "xMinBBox".ToLower, _
                     "xMaxBBox".ToLower, _
                     "yMinBBox".ToLower, _
                     "yMaxBBox".ToLower
                    Daten = clsGlobalFunctions.NZ(oDataRow_Target(y), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Daten) Then
                        DblData = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Daten.Replace(".", ","))
                        DblData = Math.Round(DblData, 4)
                        Daten = DblData.ToString
                    End If

                ' Geometry is compared after both loops. The empty placeholder keeps the key for
                ' the second pass, and Continue For skips the True/False replacement. A null value
                ' leaves WKB_Target as Nothing.
                Case "WKB".ToLower
                    If oDataRow_Target(y) IsNot DBNull.Value Then
                        WKB_Target = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oDataRow_Target(y))
                    End If
                    Daten_Target.Add(oDataRow_Target.Table.Columns(y).ColumnName.Trim, "")
                    Continue For

                Case "Monat".ToLower
                    ' A null month becomes "0", so null and zero compare equal.
                    Daten = clsGlobalFunctions.NZ(oDataRow_Target(y), 0)

                Case Else
                    ' Any column whose name starts with "guid_" goes through FormatGUID_Std
                    ' whatever its data type, because this test runs before the type is checked.
                    If oDataRow_Target.Table.Columns(y).ColumnName.Trim.ToLower.StartsWith("GUID_".ToLower) Then
                        Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(oDataRow_Target(y), "").ToString.Trim)

                    Else
                        ' The branch depends on the column's DataType name. A null Boolean becomes
                        ' False and later "0". A null number becomes "0", so null and zero are
                        ' treated as the same value.
                        Select Case oDataRow_Target.Table.Columns(y).DataType.Name.Trim.ToLower
                            Case "Boolean".ToLower
                                Daten = CBool(clsGlobalFunctions.NZ(oDataRow_Target(y), 0))

                            Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Int16".ToLower, "Decimal".ToLower
                                Daten = clsGlobalFunctions.NZ(oDataRow_Target(y), 0)

                            ' Byte values become ";"-separated text. A null value, an empty result
                            ' or the bare type name "System.Byte[]" all turn into "NULL", so these
                            ' cases match each other.
                            Case "Byte[]".ToLower, "Byte".ToLower
                                If oDataRow_Target(y) IsNot DBNull.Value Then
                                    Bytes = oDataRow_Target(y)
                                    Daten = clsGlobalFunctions.ByteArrayToItemsTextString(Bytes, ";")
                                    If Daten.Trim = "System.Byte[]" Or Daten.Trim = "" Then
                                        Daten = "NULL"
                                    End If
                                Else
                                    Daten = "NULL"
                                End If

                            Case Else
                                ' For all other types, null becomes "" and the text is trimmed
                                ' with NUL characters removed.
                                Daten = clsGlobalFunctions.NZ(oDataRow_Target(y), "").ToString.Trim
                                Daten = Daten.Replace(vbNullChar, "")
                        End Select
                    End If
            End Select
            ' The replacement works on substrings of every value, not only Boolean ones. The
            ' second pass does the same, so both sides are changed alike.
            Daten = Daten.Replace("False", "0")
            Daten = Daten.Replace("True", "1")
            Daten_Target.Add(oDataRow_Target.Table.Columns(y).ColumnName.Trim, Daten)
        Next

        ' The keys come from the target, so excluded columns are already absent here.
        For Each ActualKey In Daten_Target.Keys
            Daten = ""
            ' When the source lacks the column, a change is recorded only if the target value is
            ' non-blank, with an empty source text. A blank target value against a missing source
            ' column counts as equal.
            If Not oDataRow_Source.Table.Columns.Contains(ActualKey) Then
                If Daten_Target(ActualKey).Trim <> "" Then
                    ChangedItems.Add(New clsDataRowChangeItem(Table, ActualKey, KeyFieldValue, Daten_Target(ActualKey).Trim, ""))
                End If
                Continue For
            End If

            Select Case ActualKey.Trim.ToLower
                Case "xWGS84".ToLower, _
                     "yWGS84".ToLower, _
                     "xMinBBox".ToLower, _
                     "xMaxBBox".ToLower, _
                     "yMinBBox".ToLower, _
                     "yMaxBBox".ToLower
                    Daten = clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Daten) Then
                        DblData = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Daten.Replace(".", ","))
                        DblData = Math.Round(DblData, 4)
                        Daten = DblData.ToString
                    End If

                ' The source geometry is parsed here and kept out of the text comparison below.
                Case "WKB".ToLower
                    If oDataRow_Source(ActualKey) IsNot DBNull.Value Then
                        WKB_Source = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oDataRow_Source(ActualKey))
                    End If
                    Continue For

                Case "Monat".ToLower
                    Daten = clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), 0)

                Case Else
                    If ActualKey.Trim.ToLower.StartsWith("GUID_".ToLower) Then
                        Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), "").ToString.Trim)

                    Else
                        ' The type is taken from the target column, so the source value is
                        ' normalized the same way the target value was.
                        Select Case oDataRow_Target.Table.Columns(ActualKey).DataType.Name.Trim.ToLower
                            Case "Boolean".ToLower
                                Daten = CBool(clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), 0))

                            Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Int16".ToLower, "Decimal".ToLower
                                Daten = clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), 0)

                            Case "Byte[]".ToLower, "Byte".ToLower
                                If oDataRow_Source(ActualKey) IsNot DBNull.Value Then
                                    Bytes = oDataRow_Source(ActualKey)
                                    Daten = clsGlobalFunctions.ByteArrayToItemsTextString(Bytes, ";")
                                    If Daten.Trim = "System.Byte[]" Or Daten.Trim = "" Then
                                        Daten = "NULL"
                                    End If
                                Else
                                    Daten = "NULL"
                                End If

                            Case Else
                                Daten = clsGlobalFunctions.NZ(oDataRow_Source(ActualKey), "").ToString.Trim
                                Daten = Daten.Replace(vbNullChar, "")
                        End Select
                    End If
            End Select

            Daten = Daten.Replace("False", "0")
            Daten = Daten.Replace("True", "1")
            ' The comparison is trimmed and ignores case, so "Abc" and "abc " are equal.
            If Daten_Target(ActualKey).Trim.ToLower <> Daten.Trim.ToLower Then
                ChangedItems.Add(New clsDataRowChangeItem(Table, ActualKey, KeyFieldValue, Daten_Target(ActualKey).Trim, Daten.Trim))
            End If
        Next

        ' Geometries are compared by their ToString text. A missing geometry gives "", so a
        ' geometry present on one side only is a change, while both missing are equal.
        If Not WKB_Source Is Nothing Then WKBData_Source = WKB_Source.ToString
        If Not WKB_Target Is Nothing Then WKBData_Target = WKB_Target.ToString

        If WKBData_Source.Trim <> WKBData_Target.Trim Then
            ' A second comparison happens only when both geometries exist and have the same number
            ' of coordinates. X and Y of each coordinate are rounded to four places and both are
            ' rendered again; Z is not touched. For example, X values 10.12341 and 10.12344 both
            ' become 10.1234.
            If Not WKB_Source Is Nothing AndAlso Not WKB_Target Is Nothing Then
                If WKB_Source.Coordinates.Count = WKB_Target.Coordinates.Count Then
                    For z As Integer = 0 To WKB_Source.Coordinates.Count - 1
                        WKB_Source.Coordinates(z).X = Math.Round(WKB_Source.Coordinates(z).X, 4)
                        WKB_Source.Coordinates(z).Y = Math.Round(WKB_Source.Coordinates(z).Y, 4)
                    Next
                    For z As Integer = 0 To WKB_Target.Coordinates.Count - 1
                        WKB_Target.Coordinates(z).X = Math.Round(WKB_Target.Coordinates(z).X, 4)
                        WKB_Target.Coordinates(z).Y = Math.Round(WKB_Target.Coordinates(z).Y, 4)
                    Next
                    WKBData_Source = WKB_Source.ToString
                    WKBData_Target = WKB_Target.ToString
                End If
            End If
        End If

        If WKBData_Source.Trim <> WKBData_Target.Trim Then
            ' This entry passes the target text before the source text, like the other
            ' entries in this method.
            ChangedItems.Add(New clsDataRowChangeItem(Table, "WKB", KeyFieldValue, WKBData_Target.Trim, WKBData_Source.Trim))
        End If

        ' Any recorded difference, including one from the geometry, makes the result False.
        If ChangedItems.Count > 0 Then Return False

        Return True
    End Function


    ''' <summary>
    ''' The previous table in _DataTable_Tables is disposed and replaced, and the returned object is
    ''' that shared field. A table returned by an earlier call is therefore disposed by the next
    ''' call.
    ''' </summary>
    Public Function GetDataTableTables(ByVal Application As clsApplication) As DataTable
        Dim oDataRow As DataRow
        Dim oCollection As Collection

        If _DataTable_Tables IsNot Nothing Then _DataTable_Tables.Dispose()
        _DataTable_Tables = Nothing
        _DataTable_Tables = New DataTable
        _DataTable_Tables.Columns.Add(New DataColumn("Tabellen", System.Type.GetType("System.String")))
        _DataTable_Tables.Columns.Add(New DataColumn("Inhalt", System.Type.GetType("System.String")))

        ' The table names are read through the application's OLEDB connection and its current
        ' transaction. The result is a VB Collection, which starts at index 1, so the loop starts
        ' at 1.
        oCollection = Application.NetObjects.Access.GetAllTables(Application.Database.OLEDBConnection, Application.Database.OLEDBTransaction, True)

        For z As Integer = 1 To oCollection.Count
            oDataRow = _DataTable_Tables.NewRow
            With oDataRow
                .Item("Tabellen") = oCollection.Item(z).ToString.Trim
                ' Each row gets the same fixed display text in the "Inhalt" column.
                .Item("Inhalt") = "Inhalt anzeigen"
            End With

            _DataTable_Tables.Rows.Add(oDataRow)
        Next

        Return _DataTable_Tables
    End Function

    ''' <summary>
    ''' The existing list is read before anything is written, because slot 1 is overwritten with the
    ''' new entry at once.
    ''' </summary>
    Public Function AddDataBaseToLastDataBases(ByVal Application As clsApplication, ByVal DataBaseName As String, ByVal ConnectionString As String) As Boolean
        Dim Counter As Integer = 2
        Dim LastDataBases As Dictionary(Of String, String)

        LastDataBases = GetLastDataBases(Application)

        ' Text without the "Encrypted" prefix is encrypted and stored as "Encrypted|" plus the
        ' result. This is the same form GetLastDataBases returns as keys, and that form is
        ' compared below.
        If Not ConnectionString.StartsWith("Encrypted") Then
            ConnectionString = clsGlobalFunctions.Encrypt(ConnectionString)
            ConnectionString = "Encrypted|" & ConnectionString
        End If

        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastDataBase_1", DataBaseName & "|" & ConnectionString)
        For Each LastDataBase In LastDataBases.Keys
            ' An older entry equal to the new connection string is skipped, so the database moves
            ' to the top instead of appearing twice.
            If LastDataBase.Trim = ConnectionString.Trim Then
                Continue For
            End If

            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastDataBase_" & Counter, LastDataBases(LastDataBase) & "|" & LastDataBase)
            Counter = Counter + 1
            ' Counter starts at 2, so at most nine older entries are kept, in slots 2 to 10.
            If Counter > 10 Then
                Exit For
            End If
        Next

        ' Trailing slots are cleared. For example, with three older entries of which one matches,
        ' slots 2 and 3 are written, Counter is 4, and slots 4 to 10 are blanked. The function
        ' returns True on every path.
        If Counter < 11 Then
            For z As Integer = Counter To 10
                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastDataBase_" & z, "")
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' Deletes slots 1 to 10 under the current user's FormSettings key for the application title
    ''' and cRegistryName. Each delete is wrapped in Try, so a missing value does not stop the loop.
    ''' </summary>
    Public Sub ClearLastDataBases(ByVal Application As clsApplication)
        For z As Integer = 1 To 10
            Try
                Application.NetObjects.Registry.DeleteSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & Application.Version.AppTitle & "\FormSettings\" & cRegistryName, "LastDataBase_" & z)
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Reads the slots in order and returns a dictionary that maps each path to its display name.
    ''' Empty slots are skipped.
    ''' </summary>
    Public Function GetLastDataBases(ByVal Application As clsApplication) As Dictionary(Of String, String)
        Dim Daten As String
        Dim Path As String
        Dim Name As String
        Dim TrennerPos As Integer
        Dim LastDataBases As New Dictionary(Of String, String)

        For z As Integer = 1 To 10
            Daten = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastDataBase_" & z, "")
            If Daten.Trim = "" Then
                Continue For
            End If

            ' The value is split at the first "|". For example, "Projekt|Encrypted|abc" gives the
            ' name "Projekt" and the path "Encrypted|abc". A path without the prefix is encrypted
            ' and written back, so later reads find it in encrypted form.
            If Daten.Contains("|") Then
                TrennerPos = Daten.IndexOf("|")
                Path = Daten.Substring(TrennerPos + 1).Trim
                Name = Daten.Substring(0, TrennerPos).Trim
                If Not Path.StartsWith("Encrypted") Then
                    Path = clsGlobalFunctions.Encrypt(Path)
                    Path = "Encrypted|" & Path
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastDataBase_" & z, Name & "|" & Path)
                End If
            Else
                ' A value without "|" is used whole as the path, and its file-name part becomes
                ' the name. It is not encrypted or written back.
                Path = Daten.Trim
                Name = System.IO.Path.GetFileName(Daten.Trim)
            End If

            ' When a path appears more than once, the name from the lowest slot is kept.
            If Not LastDataBases.ContainsKey(Path.Trim) Then
                LastDataBases.Add(Path.Trim, Name.Trim)
            End If
        Next

        Return LastDataBases
    End Function
End Class
