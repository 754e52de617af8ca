' Ensures that the target table for a data transfer exists with a fixed set of core columns, their
' indexes, a geometry column on PostgreSQL or Oracle, and one column per configured attribute
' field, creating whatever is missing. CheckTable assembles each DDL statement in a single
' StringBuilder and runs it through Application.NetObjects.Access.Execute. After most creations it
' checks again that the table or column exists; if not, it raises LogError and returns False.
' Progress is reported through LogAction. The method reads the class's Application, Connection,
' TableName, CommandTimeOut, AttributFields, AttributFieldsCaption and GetFieldData, so these must
' be set before it is called. Every create step is guarded by an existence check, so on a complete
' table a repeated call only runs the checks.
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsDatenTransfer

#Region "Public Event - Log"

#End Region

#Region "Private Functions - CheckTable"

    ''' <summary>
    ''' Returns True once the table and all required columns exist or were created, and False if a
    ''' precondition fails or a creation cannot be confirmed. Schema is put directly in front of the
    ''' trimmed table name with nothing between them, so any separator must already be part of
    ''' Schema. For example, Schema "gis." and TableName " Punkte " give sTablename "gis.Punkte".
    ''' oDBMS selects the SQL dialect for the column types, the primary key clause, the index name
    ''' prefix and the geometry column.
    ''' </summary>
    Private Function CheckTable(ByVal oDBMS As Enums.eDBMS, ByVal Schema As String) As Boolean

        Dim SQL As New System.Text.StringBuilder
        ' Reused for each attribute field in the loop near the end. Its FieldName may be replaced
        ' by a caption before the column is looked up.
        Dim oFieldData As udtFieldData
        ' Prefix used in index names. It stays empty for any DBMS other than Oracle and
        ' PostgreSQL, which gives names like Idx_X. Index names in Oracle and PostgreSQL must be
        ' unique across a schema, and the table name prefix keeps the names of different tables
        ' apart.
        Dim GIS_Key As String = ""
        Dim sTablename As String = ""

        ' These guards return False without raising any log event.
        If Application Is Nothing Then Return False
        If Connection Is Nothing Then Return False
        If Me.TableName.Trim = "" Then Return False

        ' Only the emptiness test trims Schema; the untrimmed value is what gets prepended. Schema
        ' must not be Nothing, because Trim is called on it.
        If Schema.Trim <> "" Then
            sTablename = Schema & Me.TableName.Trim
        Else
            sTablename = Me.TableName.Trim
        End If

        Select Case oDBMS
            Case Enums.eDBMS.eOracle
                ' The key is built from TableName alone, without the schema. TableName "Punkte"
                ' gives "PUNKTE_" on Oracle and "punkte_" on PostgreSQL, so the X index becomes
                ' Idx_PUNKTE_X or Idx_punkte_X.
                GIS_Key = Me.TableName.Trim.ToUpper & "_"
            Case Enums.eDBMS.ePostGreSQL
                GIS_Key = Me.TableName.Trim.ToLower & "_"
        End Select

        ' When the table is missing, it is created in one statement with all seven core columns,
        ' and the indexes follow. The later per-column checks then find every core column and skip
        ' them.
        If Not Application.NetObjects.Access.ExistTable(Me.Connection,
                                                        sTablename,
                                                        Nothing,
                                                        False) Then

            RaiseEvent LogAction("Tabelle [" & sTablename & "] nicht vorhanden. Tabelle wird angelegt.")

            SQL.Clear()
            SQL.Append("CREATE TABLE ")
            SQL.Append(sTablename & " (")
            ' The GetSQLDataType arguments line up with the attribute-field call further down:
            ' data type, DBMS, SQL type text (empty here), text length 255, no Unicode text, then
            ' number length and precision. ID_Daten uses 18 digits with precision 0.
            SQL.Append("ID_Daten " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Integer, oDBMS, "", 255, False, 18, 0) & ", ")
            SQL.Append("GUID_Daten " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_String, oDBMS, "", 255, False, 18, 8) & ", ")
            SQL.Append("X " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Double, oDBMS, "", 255, False, 18, 8) & ", ")
            SQL.Append("Y " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Double, oDBMS, "", 255, False, 18, 8) & ", ")
            SQL.Append("sFeature " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_String, oDBMS, "", 255, False, 18, 8) & ", ")
            SQL.Append("EPSG " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Integer, oDBMS, "", 255, False, 5, 0) & ", ")
            SQL.Append("Date_Changed " & Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Datatime, oDBMS, "", 255, False, 18, 8))
            ' Closes the column list and makes GUID_Daten the primary key. PostgreSQL and Oracle
            ' get a separate table constraint after a comma. The SQL Server text follows the
            ' Date_Changed type directly.
            Select Case oDBMS
                Case Enums.eDBMS.eSQLServer
                    SQL.Append(" PRIMARY KEY (GUID_Daten))")
                Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eOracle
                    SQL.Append(", PRIMARY KEY (GUID_Daten))")
            End Select
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            ' Six indexes are created: Date_Changed, ID_Daten, the pair (Date_Changed, ID_Daten),
            ' X, Y and sFeature. GUID_Daten is covered by the primary key, and EPSG gets no index.
            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Date_Changed ON ")
            SQL.Append(sTablename & " (Date_Changed)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "ID_Daten ON ")
            SQL.Append(sTablename & " (ID_Daten)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Date_Changed_ID_Daten ON ")
            SQL.Append(sTablename & " (Date_Changed,ID_Daten)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "X ON ")
            SQL.Append(sTablename & " (X)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Y ON ")
            SQL.Append(sTablename & " (Y)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "sFeature ON ")
            SQL.Append(sTablename & " (sFeature)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            ' Creation is confirmed by asking the database again rather than relying on Execute.
            ' If the table still does not exist, the method stops before any column work.
            If Not Application.NetObjects.Access.ExistTable(Me.Connection,
                                                            sTablename,
                                                            Nothing,
                                                            False) Then
                RaiseEvent LogError("Tabelle [" & sTablename & "] konnte nicht angelegt werden.")
                Return False
            End If

        End If

        ' From here on, each core column is checked separately, so an existing table that lacks
        ' some of them is extended one column at a time. The order matters only in that each block
        ' returns False as soon as one column cannot be confirmed.
        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "GUID_Daten",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".GUID_Daten] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD GUID_Daten ")
            ' Uses the same type arguments as in the CREATE TABLE path, so an added GUID_Daten
            ' matches a created one.
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_String, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "GUID_Daten",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".GUID_Daten] konnte nicht angelegt werden.")
                Return False
            End If

            ' This key constraint is named PK_ plus the trimmed TableName, without the schema,
            ' whereas the CREATE TABLE path leaves the key unnamed. The result is not checked
            ' afterwards.
            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD CONSTRAINT PK_" & Me.TableName.Trim & " ")
            SQL.Append("PRIMARY KEY (GUID_Daten)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "ID_Daten",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".ID_Daten] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD ID_Daten ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Integer, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "ID_Daten",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".ID_Daten] konnte nicht angelegt werden.")
                Return False
            End If

            ' Uses the same index name as the CREATE TABLE path, so a later ExistIndexByName
            ' lookup or drop addresses one name whichever path created it.
            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "ID_Daten ON ")
            SQL.Append(sTablename & " (ID_Daten)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "X",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".X] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD X ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Double, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "X",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".X] konnte nicht angelegt werden.")
                Return False
            End If

            ' Each added column except EPSG gets the same single-column index the CREATE TABLE
            ' path would have made.
            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "X ON ")
            SQL.Append(sTablename & " (X)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "Y",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".Y] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD Y ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Double, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "Y",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".Y] konnte nicht angelegt werden.")
                Return False
            End If

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Y ON ")
            SQL.Append(sTablename & " (Y)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "sFeature",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".sFeature] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD sFeature ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_String, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "sFeature",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".sFeature] konnte nicht angelegt werden.")
                Return False
            End If

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "sFeature ON ")
            SQL.Append(sTablename & " (sFeature)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        ' EPSG is added without an index, matching the CREATE TABLE path.
        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "EPSG",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".EPSG] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD EPSG ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Integer, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "EPSG",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".EPSG] konnte nicht angelegt werden.")
                Return False
            End If

        End If

        If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                        sTablename,
                                                        "Date_Changed",
                                                        Nothing) Then

            RaiseEvent LogAction("Feld [" & sTablename & ".Date_Changed] nicht vorhanden. Feld wird angelegt.")

            SQL.Clear()
            SQL.Append("ALTER TABLE ")
            SQL.Append(sTablename & " ")
            SQL.Append("ADD Date_Changed ")
            SQL.Append(Application.NetObjects.Access.GetSQLDataType(Enums.eBasisDataTypes.System_Datatime, oDBMS, "", 255, False, 18, 8) & " ")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            ' Date_Changed must exist before the composite index below is created, and a False
            ' return here prevents that CREATE INDEX from running.
            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            "Date_Changed",
                                                            Nothing) Then
                RaiseEvent LogError("Feld [" & sTablename & ".Date_Changed] konnte nicht angelegt werden.")
                Return False
            End If

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Date_Changed ON ")
            SQL.Append(sTablename & " (Date_Changed)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        ' The composite index is looked up by name, not by columns. When it is missing it is
        ' rebuilt, which covers tables that gained ID_Daten or Date_Changed above.
        If Not Application.NetObjects.Access.ExistIndexByName(Me.Connection,
                                                              sTablename,
                                                              "Idx_" & GIS_Key & "Date_Changed_ID_Daten",
                                                              0,
                                                              Nothing) Then

            ' This branch takes the DBMS from the connection itself, not from oDBMS. On PostgreSQL
            ' an index of that name is dropped first, if one exists, so that the CREATE INDEX that
            ' follows does not fail on a name that ExistIndexByName did not report for this table.
            Select Case Application.NetObjects.Access.DBMS(Me.Connection)

                Case Enums.eDBMS.ePostGreSQL

                    SQL.Clear()
                    SQL.Append("DROP INDEX IF EXISTS Idx_" & GIS_Key & "Date_Changed_ID_Daten")
                    Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

            End Select

            SQL.Clear()
            SQL.Append("CREATE INDEX Idx_" & GIS_Key & "Date_Changed_ID_Daten ON ")
            SQL.Append(sTablename & " (Date_Changed,ID_Daten)")
            Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

        End If

        ' The geometry column is added only for PostgreSQL and Oracle. Other DBMS values get no
        ' GEOM column, and the method still goes on to the attribute fields.
        Select Case oDBMS

            Case Enums.eDBMS.ePostGreSQL

                If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                                sTablename,
                                                                "GEOM",
                                                                Nothing) Then

                    ' Failures while registering the PostGIS extension or adding GEOM are caught
                    ' and logged, and the method carries on. It can therefore return True even
                    ' though GEOM was not created.
                    Try

                        RaiseEvent LogAction("Die POSTGIS-Erweiterung wird auf der Zieldatenbank registriert (sofern nicht bereits vorhanden).")

                        SQL.Clear()
                        ' The geometry type used below needs PostGIS. IF NOT EXISTS makes this
                        ' statement a no-op on a database where the extension is already
                        ' installed.
                        SQL.Append("CREATE EXTENSION IF NOT EXISTS postgis")
                        Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

                        RaiseEvent LogAction("Die POSTGIS-Erweiterung wurde auf der Zieldatenbank registriert (sofern nicht bereits vorhanden).")

                    Catch ex As Exception
                        RaiseEvent LogError("Die POSTGIS-Erweiterung konnte nicht auf der Zieldatenbank registriert werden. (" & ex.Message & ")")
                    End Try

                    Try

                        RaiseEvent LogAction("Das GEOM-Feld wird in der Zieltabelle angelegt.")

                        SQL.Clear()
                        SQL.Append("ALTER TABLE ")
                        SQL.Append(sTablename & " ")
                        SQL.Append("ADD GEOM geometry")
                        Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

                        RaiseEvent LogAction("Das GEOM-Feld wurde in der Zieltabelle angelegt.")

                    Catch ex As Exception
                        RaiseEvent LogError("Feld [" & sTablename & ".GEOM] konnte nicht angelegt werden. (" & ex.Message & ")")
                    End Try

                End If

            Case Enums.eDBMS.eOracle

                If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                                sTablename,
                                                                "GEOM",
                                                                Nothing) Then

                    ' Unlike the PostgreSQL path, this statement has no Try and no follow-up
                    ' existence check, so whatever Execute does on failure is not handled here.
                    SQL.Clear()
                    SQL.Append("ALTER TABLE ")
                    SQL.Append(sTablename & " ")
                    SQL.Append("ADD GEOM SDO_GEOMETRY")
                    Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

                End If

        End Select

        ' Each configured attribute field becomes a column, with the type taken from GetFieldData.
        ' If AttributFieldsCaption holds an entry for the field, that caption replaces the column
        ' name. For example, a caption "Strasse" leads to checking and adding a column named
        ' Strasse.
        For Each iField As clsEnums.eDataTransferField In Me.AttributFields

            oFieldData = Me.GetFieldData(iField)
            If Me.AttributFieldsCaption.ContainsKey(iField) Then
                oFieldData.FieldName = Me.AttributFieldsCaption.Item(iField)
            End If

            If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                            sTablename,
                                                            oFieldData.FieldName,
                                                            Nothing) Then

                RaiseEvent LogAction("Feld [" & sTablename & "." & oFieldData.FieldName & "] nicht vorhanden. Feld wird angelegt.")

                SQL.Clear()
                SQL.Append("ALTER TABLE ")
                SQL.Append(sTablename & " ")
                SQL.Append("ADD ")
                SQL.Append(oFieldData.FieldName & " ")
                ' Unlike the core columns, attribute columns get their full type description from
                ' the field data: SQL type text, text length, Unicode flag, and number length and
                ' precision.
                SQL.Append(Application.NetObjects.Access.GetSQLDataType(oFieldData.DataType,
                                                                        oDBMS,
                                                                        oFieldData.SQLFieldType,
                                                                        oFieldData.TextField_Length,
                                                                        oFieldData.TextField_UseUniCodeText,
                                                                        oFieldData.NumberField_Length,
                                                                        oFieldData.NumberField_Precision) & " ")
                Application.NetObjects.Access.Execute(Connection, SQL.ToString, CommandTimeOut, Nothing, True)

                ' The first attribute column that cannot be confirmed ends the method with False.
                ' Columns added earlier in the loop stay in the table.
                If Not Application.NetObjects.Access.ExistField(Me.Connection,
                                                                sTablename,
                                                                oFieldData.FieldName,
                                                                Nothing) Then
                    RaiseEvent LogError("Feld [" & sTablename & "." & oFieldData.FieldName & "] konnte nicht angelegt werden.")
                    Return False
                End If

            End If

        Next iField

        ' Reached only after every required column was found or confirmed. The PostgreSQL GEOM
        ' steps, the added primary key and the indexes are not confirmed before this point.
        Return True

    End Function

#End Region

End Class
