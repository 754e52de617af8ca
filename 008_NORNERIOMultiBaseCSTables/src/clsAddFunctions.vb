' Builds and runs SQL DDL that creates tables, columns and single-column indexes from clsTable and
' clsField definitions, with separate rules per database system (Access, Oracle, MySQL,
' PostgreSQL, SQL Server). It also adds case-insensitive lookup to the clsFields collection.
' CreateTable, CreateField and CreateIndex all follow the same path: work out the schema prefix,
' skip GEOMETRY columns where the system has no spatial support, assemble one statement in a
' StringBuilder, then pass it to clsAccess.Execute. Any result above -1 counts as success. Each
' call creates its own clsAccess, and the connection and optional transaction come from the
' caller.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Namespace NORNERIO.MultiBaseCS.Tables
Partial Public Class clsFields

    Default Public ReadOnly Property Field(ByVal Index As Integer) As clsField
        Get
            ' Out-of-range positions return Nothing instead of throwing, so callers must check the
            ' result for Nothing.
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _Fields(Index)
        End Get
    End Property

    Default Public ReadOnly Property Field(ByVal FieldName As String) As clsField
        Get
            ' Names are compared trimmed and lower-cased, so " ID_Daten" matches "id_daten". If
            ' two fields share a name this way, the first one wins.
            For i As Integer = 0 To _Fields.Count - 1
                If _Fields(i).FieldName.Trim.ToLower = FieldName.Trim.ToLower Then
                    Return _Fields(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Fields.Count
        End Get
    End Property

    ''' <summary>
    ''' Uses the same trimmed, case-insensitive comparison as the name indexer, so Contains(x) is
    ''' True exactly when Field(x) is not Nothing.
    ''' </summary>
    Public ReadOnly Property Contains(ByVal FieldName As String) As Boolean
        Get
            For i As Integer = 0 To Me.Count - 1
                If Me(i).FieldName.Trim.ToLower = FieldName.Trim.ToLower Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

End Class

Public Class clsFunctions

    Public Shared Function IsUnicodeField(ByVal sTableName As String, ByVal sFieldName As String) As Boolean
        ' Looks the table up in a newly built clsTables on every call, so each call rebuilds the
        ' table definitions.
        Dim oTables As clsTables = New clsTables(), _
            oTable As clsTable = oTables.TableByName(sTableName)

        For i As Integer = 0 To oTable.Fields.Count - 1
            If oTable.Fields(i).FieldName.Trim.ToLower = sFieldName.Trim.ToLower Then Return oTable.Fields(i).IsUnicodeField
        Next
        ' A field name that is not in the table gives False, the same result as a non-Unicode
        ' field.
        Return False
    End Function

    ''' <summary>
    ''' Builds "I_" plus the table name without its first three characters, an underscore and the
    ''' field name, then caps the result at 30 characters. For example, "tblLockStatus" (13 chars)
    ''' with "GUID_Item" gives "I_LockStatus_GUID_Item".
    ''' </summary>
    Public Shared Function GetIndexName(ByVal sTableName As String, ByVal sFieldName As String) As String
        Dim sSBIndexName As New System.Text.StringBuilder()

        sSBIndexName.Append("I_")
        ' Table names longer than 15 characters keep only 12 characters after the prefix.
        ' "tblGeometrieDetails" becomes "GeometrieDet", so the name starts with "I_GeometrieDet_"
        ' (15 chars) and field names of up to 15 characters still fit within 30.
        If sTableName.Length > 15 Then
            sSBIndexName.Append(sTableName.Substring(3, 12) & "_")
        Else
            sSBIndexName.Append(sTableName.Substring(3) & "_")
        End If
        sSBIndexName.Append(sFieldName)

        'Wenn der Index Name größer als 30 ist dann würde der Abschnitt gemacht

        If sSBIndexName.Length < 31 Then
            Return sSBIndexName.ToString()
        Else
            Return sSBIndexName.ToString().Substring(0, 30)
        End If

    End Function

    ''' <summary>
    ''' Emits one CREATE TABLE statement with every column and an optional primary key. It returns
    ''' False when Execute reports a value of -1 or below.
    ''' </summary>
    Public Shared Function CreateTable(ByVal oTable As clsTable, ByVal oCnn As Object, Optional ByVal oTrans As Object = Nothing, Optional ByVal CommandTimeOut As Integer = 0, Optional ByVal Schema As String = "") As Boolean
        Dim oAccess As New clsAccess(), _
            oSB As New System.Text.StringBuilder(), _
            oFields As clsFields, _
            oField As clsField, _
            sDefaultString As String

        ' With no schema given, the schema is taken from the connection for "MultiBaseCS", and a
        ' non-empty result gets a trailing dot so it can be put directly before the table name.
        If Schema.Trim = "" Then
            Schema = clsGlobalFunctions.NZ(oAccess.GetSchemaName(oCNN, "MultiBaseCS", oTrans), "")
            If Schema.Trim <> "" Then Schema = Schema & "."
        End If

        ' On SQL Server the schema is always "dbo.", whatever the caller passed or the lookup
        ' found.
        Select Case oAccess.DBMS(oCnn)
            Case BaseClasses.Enums.eDBMS.eSQLServer
                Schema = "dbo."
        End Select

        oSB.Append("CREATE TABLE ")
        oSB.Append(Schema & oTable.TableName & " (")
        oFields = oTable.Fields
        For i As Integer = 0 To oFields.Count - 1
            oField = oFields(i)

            ' GEOMETRY columns are left out of the statement entirely, except on SQL Server and
            ' Oracle. The type is trimmed and upper-cased before the comparison.
            Select Case oField.FieldSQLType.Trim.ToUpper
                Case "GEOMETRY".ToUpper
                    Select Case oAccess.DBMS(oCnn)
                        Case BaseClasses.Enums.eDBMS.eSQLServer, BaseClasses.Enums.eDBMS.eOracle
                        Case Else
                            Continue For
                    End Select
            End Select

            Select Case oAccess.DBMS(oCnn)
                Case BaseClasses.Enums.eDBMS.eAccess
                    ' Access column names go in square brackets. The other systems use the bare
                    ' name.
                    oSB.Append("[" & oField.FieldName & "]" & " " & oAccess.GetSQLDataType(oField.DataType, oAccess.DBMS(oCnn), oField.FieldSQLType, oField.FieldLength, oField.IsUnicodeField, oField.Decimal_Length, oField.Decimal_Precision, oField.Oracle_MemoAsCLOB) & " ")
                Case Else
                    oSB.Append(oField.FieldName & " " & oAccess.GetSQLDataType(oField.DataType, oAccess.DBMS(oCnn), oField.FieldSQLType, oField.FieldLength, oField.IsUnicodeField, oField.Decimal_Length, oField.Decimal_Precision, oField.Oracle_MemoAsCLOB) & " ")
            End Select

            ' On every system except Access the DEFAULT clause comes before nullability. Access
            ' writes NULL/NOT NULL first and the default after it.
            Select Case oAccess.DBMS(oCnn)
                Case BaseClasses.Enums.eDBMS.eOracle
                    If oField.DefaultValue.Trim() <> "" Then
                        sDefaultString = oField.DefaultValue
                        ' GETDATE() is rewritten to the system's own current-time function:
                        ' SYSDATE on Oracle and NOW() on MySQL, Access and PostgreSQL.
                        If sDefaultString.Trim.ToUpper = "GETDATE()" Then sDefaultString = "SYSDATE"
                        oSB.Append(" DEFAULT(" & sDefaultString & ")")
                    Else
                        ' Booleans without an explicit default get 0, so existing and new rows
                        ' start as False.
                        If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT(0)")
                    End If
                    If oField.AllowNull Then
                        oSB.Append("NULL")
                    Else
                        oSB.Append("NOT NULL")
                    End If
                Case BaseClasses.Enums.eDBMS.eMySQL
                    If oField.DefaultValue.Trim() <> "" Then
                        sDefaultString = oField.DefaultValue
                        If sDefaultString.Trim.ToUpper = "GETDATE()" Then sDefaultString = "NOW()"
                        oSB.Append(" DEFAULT(" & sDefaultString & ")")
                    Else
                        If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT(0)")
                    End If
                    If oField.AllowNull Then
                        oSB.Append("NULL")
                    Else
                        oSB.Append("NOT NULL")
                    End If

                Case BaseClasses.Enums.eDBMS.eAccess
                    ' Access boolean columns are always NOT NULL, even when AllowNull is set.
                    If oField.AllowNull AndAlso oField.DataType.FullName.ToLower <> "system.boolean" Then
                        oSB.Append(" NULL")
                    Else
                        oSB.Append(" NOT NULL")
                    End If
                    sDefaultString = oField.DefaultValue
                    If sDefaultString.Trim.ToUpper = "GETDATE()" Then sDefaultString = "NOW()"
                    If oField.DefaultValue.Trim() <> "" Then
                        oSB.Append(" DEFAULT " & sDefaultString)
                    Else
                        If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT 0")
                    End If
                Case Else
                    If oField.DefaultValue.Trim() <> "" Then
                        ' Only PostgreSQL rewrites GETDATE(), and here the comparison is
                        ' upper-cased but not trimmed. Any other default text is copied into
                        ' DEFAULT(...) as it stands.
                        oSB.Append(" DEFAULT(" & If(oAccess.DBMS(oCnn) = BaseClasses.Enums.eDBMS.ePostGreSQL AndAlso oField.DefaultValue.ToUpper = "GETDATE()", "NOW()", oField.DefaultValue) & ")")
                    Else
                        If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT(0)")
                    End If
                    If oField.AllowNull Then
                        oSB.Append("NULL")
                    Else
                        oSB.Append("NOT NULL")
                    End If
            End Select

            ' The separator is added only between fields. If the last field was skipped as
            ' GEOMETRY, the previous field's ", " remains at the end: the primary key below takes
            ' it, and without one it is taken off.
            If i < oFields.Count - 1 Then oSB.Append(", ")
        Next

        If oTable.PrimaryKeyDefinition.Trim() <> "" Then
            ' Adds a separator only if the column list does not already end in one, for example
            ' after a skipped trailing GEOMETRY column.
            If Not oSB.ToString().Trim().EndsWith(",") Then oSB.Append(", ")
            oSB.Append("PRIMARY KEY (" & oTable.PrimaryKeyDefinition.Trim() & ")")
        ElseIf oSB.ToString().Trim().EndsWith(",") Then
            ' Cuts the trailing comma left by a skipped last column. The length is taken after
            ' TrimEnd so that the comma itself is removed.
            oSB.Length = oSB.ToString().TrimEnd().Length - 1
        End If

        oSB.Append(")")

        If oAccess.Execute(oCnn, oSB.ToString, CommandTimeOut, oTrans, True) > -1 Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Adds one column with ALTER TABLE ... ADD, using the same type and default rules as
    ''' CreateTable. Nullability always comes last, and the schema is not forced to "dbo." here.
    ''' </summary>
    Public Shared Function CreateField(ByVal oTable As clsTable, ByVal oField As clsField, ByVal oCnn As Object, Optional ByVal oTrans As Object = Nothing, Optional ByVal CommandTimeOut As Integer = 0, Optional ByVal Schema As String = "") As Boolean
        Dim oAccess As New clsAccess(), oSB As New System.Text.StringBuilder(), sDefaultString As String

        If Schema.Trim = "" Then
            Schema = clsGlobalFunctions.NZ(oAccess.GetSchemaName(oCNN, "MultiBaseCS", oTrans), "")
            If Schema.Trim <> "" Then Schema = Schema & "."
        End If

        ' This GEOMETRY check matches only the exact text "GEOMETRY" without trimming. When it
        ' applies on an unsupported system, the method reports success without running anything.
        Select Case oField.FieldSQLType
            Case "GEOMETRY"
                Select Case oAccess.DBMS(oCnn)
                    Case BaseClasses.Enums.eDBMS.eSQLServer, BaseClasses.Enums.eDBMS.eOracle
                    Case Else
                        Return True
                End Select
        End Select

        oSB.Append("ALTER TABLE ")
        oSB.Append(Schema & oTable.TableName & " ")
        oSB.Append("ADD ")
        oSB.Append(oField.FieldName & " ")
        oSB.Append(oAccess.GetSQLDataType(oField.DataType, oAccess.DBMS(oCnn), oField.FieldSQLType, oField.FieldLength, oField.IsUnicodeField, oField.Decimal_Length, oField.Decimal_Precision, oField.Oracle_MemoAsCLOB) & " ")

        Select Case oAccess.DBMS(oCnn)
            Case BaseClasses.Enums.eDBMS.eAccess
                sDefaultString = oField.DefaultValue
                If sDefaultString.Trim.ToUpper = "GETDATE()" Then sDefaultString = "NOW ()"
                If oField.DefaultValue.Trim() <> "" Then
                    oSB.Append(" DEFAULT " & sDefaultString)
                Else
                    If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT 0")
                End If
            Case Else
                If oField.DefaultValue.Trim <> "" Then
                    oSB.Append(" DEFAULT(" & If(oAccess.DBMS(oCnn) = BaseClasses.Enums.eDBMS.ePostGreSQL AndAlso oField.DefaultValue.ToUpper = "GETDATE()", "NOW()", oField.DefaultValue) & ")")
                Else
                    If oField.DataType.FullName.ToLower = "system.boolean" Then oSB.Append(" DEFAULT(0)")
                End If
        End Select


        If oField.AllowNull Then
            oSB.Append(" NULL")
        Else
            oSB.Append(" NOT NULL")
        End If
        If oAccess.Execute(oCnn, oSB.ToString, CommandTimeOut, oTrans, True) > -1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Creates a single-column index named by oField.IndexName, optionally UNIQUE or spatial.
    ''' Skipped cases return True, so callers see them as success.
    ''' </summary>
    Public Shared Function CreateIndex(ByVal oTable As clsTable, ByVal oField As clsField, ByVal oCnn As Object, Optional ByVal oTrans As Object = Nothing, Optional ByVal CommandTimeOut As Integer = 0, Optional ByVal Schema As String = "") As Boolean
        Dim oAccess As clsAccess = New clsAccess(), oSB As System.Text.StringBuilder = New System.Text.StringBuilder(), bIsSpatialIndex As Boolean = False, bIsNumericIndex As Boolean = False

        If oField.FieldSQLType.Trim().ToLower = "GEOMETRY".ToLower Then bIsSpatialIndex = True
        If bIsSpatialIndex Then
            Select Case oAccess.DBMS(oCnn)
                Case BaseClasses.Enums.eDBMS.eSQLServer, BaseClasses.Enums.eDBMS.eOracle
                Case Else
                    Return True
            End Select
        End If
        If oField.IsColumnNumeric Then bIsNumericIndex = True
        ' Non-numeric, non-spatial fields get no index when they are strings with length 0 or
        ' typed as System.Object.
        If Not bIsSpatialIndex And Not bIsNumericIndex Then
            Select Case oField.DataType.FullName.Trim.ToLower
                Case "System.String".ToLower
                    If oField.FieldLength = 0 Then Return True
                Case "System.Object".ToLower
                    Return True
            End Select
        End If

        If Schema.Trim = "" Then
            Schema = clsGlobalFunctions.NZ(oAccess.GetSchemaName(oCNN, "MultiBaseCS", oTrans), "")
            If Schema.Trim <> "" Then Schema = Schema & "."
        End If

        oSB.Append("CREATE ")
        If oField.IsUniqueIndex Then
            oSB.Append("UNIQUE ")
        End If
        ' Only SQL Server uses the SPATIAL keyword. Oracle marks a spatial index with INDEXTYPE
        ' after the column list instead.
        If bIsSpatialIndex And oAccess.DBMS(oCnn) = BaseClasses.Enums.eDBMS.eSQLServer Then
            oSB.Append("SPATIAL  ")
        End If

        oSB.Append("INDEX ")
        oSB.Append(oField.IndexName & " ")
        oSB.Append("ON ")
        oSB.Append(Schema & oTable.TableName & " ")
        Select Case oAccess.DBMS(oCnn)
            Case BaseClasses.Enums.eDBMS.eOracle
                If bIsSpatialIndex Then
                    oSB.Append("(" & oField.FieldName & ") INDEXTYPE IS MDSYS.SPATIAL_INDEX")
                ElseIf bIsNumericIndex Then
                    oSB.Append("(" & oField.FieldName & ")")
                Else
                    oSB.Append("(" & oField.FieldName & ")")
                End If
            Case Else
                If bIsSpatialIndex Then
                    ' Outside Oracle, a spatial index can only be reached on SQL Server, because
                    ' of the early return above. It gets a fixed bounding box from -10000000 to
                    ' 10000000 on both axes.
                    oSB.Append("(" & oField.FieldName & ") WITH (BOUNDING_BOX=(-10000000,-10000000,10000000,10000000))")
                Else
                    oSB.Append("(" & oField.FieldName & ")")
                End If
        End Select

        If oAccess.Execute(oCnn, oSB.ToString, CommandTimeOut, oTrans, True) > -1 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
