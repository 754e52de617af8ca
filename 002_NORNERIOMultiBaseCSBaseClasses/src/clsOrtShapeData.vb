' Holds one named attribute value of a place (a row of tblGeometrieShapeData) and keeps it in step
' with the database. A constructor fills the object either by record key or by place key plus
' field name, both through ReadFromDatabase. The property setters record edits in a shared change
' flag that ReadFromDatabase and Store clear. Store then writes the row, reusing an existing key
' for the same place and field name or creating a new one. Delete removes the row and resets the
' object. Every database step needs an open connection on Application and returns early without
' one.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions

Public Class clsOrtShapeData

#Region "Variablendeklaration"

    ''' <summary>
    ''' Supplies the connection, DBMS kind, command timeout, transaction, data-access helpers and
    ''' error log used by every database step here.
    ''' </summary>
    Property Application As clsApplication
    ''' <summary>
    ''' Key of the stored row; empty means no row is known yet, which makes ReadFromDatabase and
    ''' Store look the row up by place and field name.
    ''' </summary>
    Private _GUID_GeometrieShapeData As String = ""
    Private _GUID_Ort As String = ""
    Private _FieldName As String = ""
    Private _FieldType As eShapeFieldType = eShapeFieldType.Nichts
    Private _Value As String = ""
    ''' <summary>
    ''' Set by the property setters only when a value really differs, and cleared after a read or a
    ''' successful Store; Store writes nothing while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False

    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.BaseClasses"
    Private Const cErrorModul As String = "clsOrtShapeData"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Setting the key reloads the row at once; if no row matches, the other fields keep whatever
    ''' values they held before.
    ''' </summary>
    Property GUID_GeometrieShapeData() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_GeometrieShapeData)
        End Get
        Set(ByVal Value As String)
            _GUID_GeometrieShapeData = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim)
            Call ReadFromDatabase()
        End Set
    End Property

    Property GUID_Ort() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            ' GUID_Equal is used rather than a text compare, so assigning the same GUID in another
            ' spelling or case does not mark the object as changed.
            If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, Value) Then
                _HasChanges = True
                _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim)
            End If
        End Set
    End Property

    Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(Value As String)
            If _FieldName <> Value.Trim Then
                _HasChanges = True
                _FieldName = Value.Trim
            End If
        End Set
    End Property

    Property FieldType() As eShapeFieldType
        Get
            Return _FieldType
        End Get
        Set(ByVal Value As eShapeFieldType)
            If _FieldType <> Value Then
                _HasChanges = True
                _FieldType = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw text converted by FieldType: an Integer, a Double, Nothing for non-numeric
    ''' text in a numeric field, or the plain string for every other type.
    ''' </summary>
    Property FieldValue() As Object
        Get
            Try
                Select Case _FieldType
                    Case eShapeFieldType.IntegerField
                        If IsNumber(_Value) Then
                            Return CInt(_Value)
                        Else
                            Return Nothing
                        End If
                    Case eShapeFieldType.DoubleField
                        If IsNumber(_Value) Then
                            ' The stored text may use a dot as decimal separator; it is swapped
                            ' for a comma before CDbl_DE, so "3.5" is converted as "3,5".
                            Return CDbl_DE(_Value.Replace(".", ","))
                        Else
                            Return Nothing
                        End If
                    Case Else
                        Return _Value
                End Select
            Catch ex As Exception
                ' Conversion errors are logged and swallowed, so callers see Nothing rather than
                ' an exception.
                Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FieldValue",,,, False)
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                Select Case _FieldType
                    ' For numeric types, input that IsNumber rejects is ignored without a change
                    ' or an error, and an existing number is compared by value, so a differently
                    ' written equal number leaves the flag unset.
                    Case eShapeFieldType.DoubleField
                        If IsNumber(value.ToString.Trim) Then
                            If IsNumber(_Value) Then
                                If CDbl_DE(_Value.Replace(".", ",")) <> CDbl_DE(value.ToString.Trim.Replace(".", ",")) Then
                                    _HasChanges = True
                                    _Value = value.ToString.Trim
                                End If
                            Else
                                _HasChanges = True
                                _Value = value.ToString.Trim
                            End If
                        End If
                    Case eShapeFieldType.IntegerField
                        If IsNumber(value.ToString.Trim) Then
                            If IsNumber(_Value) Then
                                If CInt(_Value) <> CInt(value.ToString.Trim) Then
                                    _HasChanges = True
                                    _Value = value.ToString.Trim
                                End If
                            Else
                                _HasChanges = True
                                _Value = value.ToString.Trim
                            End If
                        End If
                    ' Text fields compare the trimmed input with the stored value; a Nothing value
                    ' throws on ToString and ends in the error log below.
                    Case Else
                        If _Value <> value.ToString.Trim Then
                            _HasChanges = True
                            _Value = value.ToString.Trim
                        End If
                End Select
            Catch ex As Exception
                Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FieldValue",,,, False)
            End Try
        End Set
    End Property

#End Region

#Region "New"

    ''' <summary>
    ''' Loads by record key; Clear runs first so that, if no row is found, the object holds empty
    ''' values rather than defaults left over from construction.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, ByVal GUID_GeometrieShapeData As String)
        Try
            Me.Application = Application
            _GUID_GeometrieShapeData = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_GeometrieShapeData)
            Call Clear()
            Call ReadFromDatabase()
        Catch ex As Exception
            Me.Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "New (GUID_GeometrieShapeData)",,,, False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads by place and field name; the key is emptied before ReadFromDatabase so that it takes
    ''' the lookup branch and fills in the key of a matching row.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal FieldName As String)
        Try
            Me.Application = Application
            _GUID_GeometrieShapeData = ""
            Call Clear()
            _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            _FieldName = FieldName
            Call ReadFromDatabase()
        Catch ex As Exception
            Me.Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "New (GUID_Ort, FieldName)",,,, False)
        End Try
    End Sub

#End Region

#Region "Read, ..."

    ''' <summary>
    ''' Resolves the key from GUID_Ort and _FieldName when it is empty, then copies the first
    ''' matching row into the fields and clears the change flag; any missing row or result leaves
    ''' the fields untouched.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim ds As New DataSet
        If Application.Database.OLEDBConnection Is Nothing Then Return
        If _GUID_GeometrieShapeData.Trim = "" Then
            Dim strTemp As String
            ' Oracle and SQL Server compare the field name trimmed and case-insensitively through
            ' UPPER; other DBMS compare only the trimmed name, so case there depends on the
            ' database.
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    strTemp = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(UPPER(FieldName)))=UPPER(" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eSQLServer
                    strTemp = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(UPPER(FieldName)))=UPPER(" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    strTemp = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(FieldName))=" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
            End Select
            If strTemp.Trim <> "" Then
                _GUID_GeometrieShapeData = FormatGUID_Std(strTemp.Trim)
            End If
        End If
        If _GUID_GeometrieShapeData.Trim = "" Then Return
        ' The row is selected by key alone, so one found through the lookup above and one given
        ' directly are read the same way.
        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieShapeData WHERE GUID_GeometrieShapeData=" & FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ","), Application.Database.CommandTimeOut,, Application.Database.OLEDBTransaction)
        If ds Is Nothing Then Return
        If ds.Tables(0).Rows.Count = 0 Then Return
        With ds.Tables(0).Rows(0)
            _GUID_GeometrieShapeData = FormatGUID_Std(NZ(.Item("GUID_GeometrieShapeData"), "").ToString)
            _GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort"), "").ToString)
            _FieldName = NZ(.Item("FieldName"), "").ToString
            _Value = NZ(.Item("Wert"), "").ToString
            ' A null FieldType column falls back to Nichts.
            _FieldType = NZ(.Item("FieldType"), eShapeFieldType.Nichts)
            _HasChanges = False
        End With
    End Sub

#End Region

#Region "Store, Clear, ..."

    ''' <summary>
    ''' Returns False without a connection, without a place key, or when the write affects no row,
    ''' and True when nothing changed or the row was written.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim strSql As New Text.StringBuilder

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If _HasChanges = False Then Return True
        If _GUID_Ort.Trim = "" Then Return False

        Dim strGSD_Guid As String
        ' The same place-and-field lookup as in ReadFromDatabase; a match replaces the current
        ' key, so a second object for the same place and field name updates that row instead of
        ' adding another.
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                strGSD_Guid = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(UPPER(FieldName)))=UPPER(" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
            Case eDBMS.eSQLServer
                strGSD_Guid = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(UPPER(FieldName)))=UPPER(" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
            Case Else
                strGSD_Guid = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_GeometrieShapeData", "tblGeometrieShapeData", "GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",") & " AND LTRIM(RTRIM(FieldName))=" & FormatValue(_FieldName.Trim, True, , , Application.Database.DBMS),
                                                 Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
        End Select
        If strGSD_Guid.Trim <> "" Then
            _GUID_GeometrieShapeData = FormatGUID_Std(strGSD_Guid.Trim)
        End If
        ' Without an existing row a new GUID becomes the key, and the DCount below then finds no
        ' row and chooses INSERT.
        If _GUID_GeometrieShapeData = "" Then
            _GUID_GeometrieShapeData = FormatGUID_Std(Guid.NewGuid.ToString)
        End If

        Dim strTemp As String = _Value.Trim
        ' On Oracle, pending CLOB updates are processed first; a value longer than 4000 characters
        ' is queued in full for the Wert column and the statement itself carries only the first
        ' 4000, e.g. a 5000-character value is written as 4000 and later replaced by the queued
        ' 5000.
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                Call Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                If strTemp.Length > 4000 Then
                    Call Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblGeometrieShapeData", "Wert", strTemp, "GUID_GeometrieShapeData=" & FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ","))
                    strTemp = strTemp.Substring(0, 4000)
                End If
        End Select

        ' Insert versus update is decided by whether a row with this key exists now, not by how
        ' the object was built.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieShapeData", "GUID_GeometrieShapeData=" & FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ","), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            ' Neuen Datensatz einfügen
            strSql.Append("INSERT INTO tblGeometrieShapeData (")
            strSql.Append("GUID_GeometrieShapeData,GUID_Ort,FieldName,FieldType,Wert")
            strSql.Append(") VALUES (")
            strSql.Append(FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ",") & "," &
                          FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",") & "," &
                          FormatValue(_FieldName, True) & "," &
                          FormatValue(CInt(_FieldType), ,, "0") & "," &
                          FormatValue(strTemp, True))
            strSql.Append(")")
            Application.NetObjects.Query.InitQuery(strSql.ToString)
        Else
            ' Bestehende Datensatz updaten
            strSql.Append("UPDATE tblGeometrieShapeData SET ")
            strSql.Append("GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",") & "," &
                          "FieldName=" & FormatValue(_FieldName, True) & "," &
                          "FieldType=" & FormatValue(CInt(_FieldType), ,, "0") & "," &
                          "Wert=" & FormatValue(strTemp, True))
            strSql.Append(" WHERE GUID_GeometrieShapeData=" & FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ","))
            Application.NetObjects.Query.InitQuery(strSql.ToString)
        End If

        ' Only when the statement affects at least one row is the queued Oracle CLOB written, the
        ' change flag cleared and, if asked, the change date of the place in tblGeometrie updated.
        If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    Call Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            End Select
            _HasChanges = False
            If UpdateChangeDate = True Then
                Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort)
            End If
            Return True
        End If
        ' Fehler beim Insert / Update
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                Call Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Resets the content fields but not the record key; callers set or empty that key themselves.
    ''' </summary>
    Private Sub Clear()
        _HasChanges = False
        _FieldName = ""
        _FieldType = eShapeFieldType.Nichts
        _Value = ""
        _GUID_Ort = ""
    End Sub

#End Region

#Region "Delete, ..."

    ''' <summary>
    ''' Does nothing without a connection or a key. The change date is updated before Clear because
    ''' Clear empties _GUID_Ort, which the update needs.
    ''' </summary>
    Sub Delete()
        If Application.Database.OLEDBConnection Is Nothing Then Return
        If _GUID_GeometrieShapeData.Trim = "" Then Return
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieShapeData WHERE GUID_GeometrieShapeData=" & FormatGUID(_GUID_GeometrieShapeData, Application.Database.OLEDBConnection, ","), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort)
        ' With the key and change flag both cleared, a later Store returns True without writing,
        ' since no setter has marked a change.
        _GUID_GeometrieShapeData = ""
        Call Clear()
    End Sub

#End Region

End Class
