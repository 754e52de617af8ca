' Keeps one row of the tblExporte table in memory, loads it by GUID or numeric ID and writes it
' back with Store. Assigning either key through its property clears the other and calls
' ReadFromDatabase, which turns a GUID into an ID and then reloads the data fields from the row.
' The data setters raise _HasChanges only when the value really differs, and Store skips the
' database while it is False. Store inserts or updates depending on whether the GUID already
' exists, and on Oracle it queues long remarks as CLOB work around the main statement. All
' database access goes through _App, so it must be set before a key is assigned.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsExport

#Region "Declarations"

    ''' <summary>
    ''' Supplies the connection, transaction, timeout, DBMS and current user; each constructor sets
    ''' it before assigning a key, because that assignment already reads the database.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' The two keys work as a pair: each key setter blanks the other, so ReadFromDatabase knows
    ''' whether to look up by GUID or by ID.
    ''' </summary>
    Private _GUID_Export As String = ""
    Private _ID_Export As Integer = 0
    Private _ID_Exporttyp As clsEnums.eExportTypes = 0
    Private _DateExport As Date?

    Private _FileName As String = ""
    Private _GUID_User As String = ""
    Private _Bemerkung As String = ""
    Private _Empfaenger As String = ""
    Private _Flag_Commit As Boolean = False

    ''' <summary>
    ''' Set by the data setters and reset by ClearData, ReadFromDatabase and a successful Store;
    ''' assigning a key never sets it.
    ''' </summary>
    Private _HasChanges As Boolean = False

#End Region

#Region "Properties"

    Public Property ID_Export As Integer
        Get
            Return _ID_Export
        End Get
        Set(ByVal Value As Integer)
            ' An unchanged ID does not reload. Otherwise the GUID is blanked so the row is fetched
            ' by ID, e.g. ID_Export = 7 reads WHERE ID_Export=7 and then takes the GUID from that
            ' row.
            If Is_Equal(Value, _ID_Export) Then Exit Property
            _GUID_Export = ""
            _ID_Export = Value
            ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_Export As String
        Get
            ' The field may hold the value as it was assigned; callers always get the standard
            ' GUID format.
            Return FormatGUID_Std(_GUID_Export)
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_Export) Then Exit Property
            ' Only the GUID stays set, so ReadFromDatabase first looks up the matching ID_Export.
            _GUID_Export = Value
            _ID_Export = 0

            ReadFromDatabase()
        End Set
    End Property


    Public Property GUID_User As String
        Get
            Return FormatGUID_Std(_GUID_User)
        End Get

        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_User) Then Exit Property
            _GUID_User = Value
            _HasChanges = True
        End Set
    End Property

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Truncation happens before the comparison, so a 300-character name whose first 255
            ' characters equal the current name leaves HasChanges False.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If Is_Equal(Value, _FileName) Then Exit Property
            _HasChanges = True
            _FileName = Value
        End Set
    End Property

    Public Property Empfaenger As String
        Get
            Return _Empfaenger
        End Get
        Set(ByVal Value As String)

            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If Is_Equal(Value, _Empfaenger) Then Exit Property
            _HasChanges = True
            _Empfaenger = Value
        End Set
    End Property

    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(ByVal Value As String)
            ' No length limit is applied here; Store shortens the remark only for Oracle.
            If Is_Equal(Value, _Bemerkung) Then Exit Property
            _HasChanges = True
            _Bemerkung = Value
        End Set
    End Property

    Public Property ID_Exporttyp As clsEnums.eExportTypes
        Get
            Return _ID_Exporttyp
        End Get
        Set(ByVal Value As clsEnums.eExportTypes)
            ' Compared as integers, so any two enum values with the same number count as equal.
            If Is_Equal(CInt(Value), CInt(_ID_Exporttyp)) Then Exit Property
            _HasChanges = True
            _ID_Exporttyp = Value
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Replacing the application object does not reload the row.
            _App = Value
        End Set
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property DateExport As Date?
        Get
            Return _DateExport
        End Get
        Set(ByVal Value As Date?)
            ' Assigning Nothing to an empty date is no change, but clearing a date that is set
            ' counts as one, because Is_Equal then decides.
            If _DateExport Is Nothing Then
                If Value Is Nothing Then Exit Property
                _HasChanges = True
                _DateExport = Value
            Else
                If Not Is_Equal(Value, _DateExport) Then
                    _HasChanges = True
                    _DateExport = Value
                End If
            End If
        End Set
    End Property

    Public Property Flag_Commit As Boolean
        Get
            Return _Flag_Commit
        End Get
        Set(ByVal Value As Boolean)
            If Flag_Commit = Value Then Exit Property
            _HasChanges = True
            _Flag_Commit = Value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Starts with empty fields and no keys, so a later Store inserts a new row with a fresh GUID.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        _App = Application

        'Felder zurücksetzen
        ClearData()

    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Export As String)

        _App = Application

        ' Assigned through the property rather than the field so that the row is loaded at once.
        Me.GUID_Export = FormatGUID_Std(GUID_Export)

    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Export As Integer)

        _App = Application

        ' Passing 0 equals the initial ID, so the setter exits and nothing is read.
        Me.ID_Export = ID_Export

    End Sub

#End Region

#Region "Funktionen"

    Private Sub ReadFromDatabase()

        ' Clearing first means every early exit below leaves empty data fields, while both keys
        ' keep the values that were assigned.
        ClearData()

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Export = "" And _ID_Export = 0 Then Exit Sub

        If _GUID_Export <> "" Then

            'ID einholen
            Dim ID As Integer = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Export", "tblExporte", "GUID_Export=" & FormatGUID(_GUID_Export, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)

            ' The GUID is not in the table: the object stays empty but keeps that GUID, so a later
            ' Store inserts a new row under it.
            If ID = 0 And _ID_Export = 0 Then
                ClearData()
                Exit Sub
            End If

            If ID > 0 Then
                _ID_Export = ID
            End If

        End If

        ' The ID is an Integer, so it goes into the SQL text as a plain number.
        Dim Fahrt As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblExporte WHERE ID_Export=" & _ID_Export, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If Fahrt Is Nothing Then
            ClearData()
            Exit Sub
        End If

        If Fahrt.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If

        With Fahrt.Tables(0).Rows(0)
            ' Both keys are taken from the row, so after a load by ID the GUID is filled in as
            ' well.
            _GUID_Export = FormatGUID_Std(NZ(.Item("GUID_Export"), "").ToString)
            _ID_Export = NZ(.Item("ID_Export"), 0)
            _ID_Exporttyp = NZ(.Item("ID_Exporttyp"), 0)
            _DateExport = DBValueToNullableDate(Fahrt.Tables(0).Rows(0).Item("DateExport"))
            _FileName = NZ(.Item("FileName"), "")
            ' Only the remark is passed through RemoveInvalidChars when it is loaded.
            _Bemerkung = RemoveInvalidChars(NZ(.Item("Bemerkung"), ""))
            _GUID_User = FormatGUID_Std(NZ(.Item("GUID_User"), "").ToString)
            ' Any nonzero stored value becomes True when converted to Boolean.
            _Flag_Commit = NZ(.Item("Flag_Commit"), 0)
            _Empfaenger = NZ(.Item("Empfaenger"), "")
            ' A freshly loaded row counts as unchanged.
            _HasChanges = False
        End With

    End Sub

    Public Function Store() As Boolean

        Dim SQLStr As New System.Text.StringBuilder

        If _App.Database.OLEDBConnection Is Nothing Then Return False
        ' Without pending changes this returns True without touching the database.
        If _HasChanges = False Then Return True

        ' The GUID and user are filled in here before any SQL is built, so both the insert and the
        ' update have values.
        If _GUID_Export = "" Then _GUID_Export = FormatGUID_Std(Guid.NewGuid.ToString)
        If _GUID_User = "" Then _GUID_User = _App.User.GUID_User


        Dim dNow As String = FormatDate(Now(), _App.Database.OLEDBConnection)


        Dim HB As String = _Bemerkung.Trim

        'hier für Oracle die Bemerkung trennen und bei einer länge von mehr als 4000 zeichen
        'ein clob vom typ System.String anhängen.

        Select Case _App.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                ' DoWork runs here and again after a successful statement, while Clear runs after
                ' a failed one, so a remark queued below is applied only when the row write
                ' affected a row.
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

                ' For example, a 5000-character remark is queued in full as CLOB work for this
                ' GUID, and the statement itself receives only the first 4000 characters. Other
                ' DBMS get the whole trimmed text.
                If HB.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblExporte", "Bemerkung", HB, "GUID_Export=" & FormatGUID(_GUID_Export, _App.Database.OLEDBConnection))
                    HB = HB.Substring(0, 4000)
                End If

        End Select

        ' No row with this GUID yet: a new numeric ID is taken as the current maximum plus one,
        ' e.g. 41 gives 42.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblExporte", "GUID_Export=" & FormatGUID(_GUID_Export, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then

            _ID_Export = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Export", "tblExporte", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1

            SQLStr.Append("INSERT INTO tblExporte (")
            SQLStr.Append("GUID_Export,ID_Export,ID_Exporttyp,")
            SQLStr.Append("DateExport,FileName,")
            SQLStr.Append("Bemerkung,Empfaenger,")
            SQLStr.Append("GUID_User,Flag_Commit")

            SQLStr.Append(") VALUES (")

            ' The values follow the same column order as the list above.
            SQLStr.Append(FormatGUID(_GUID_Export, _App.Database.OLEDBConnection) & "," & FormatValue(_ID_Export, , , "0") & "," & FormatValue(CInt(_ID_Exporttyp), , , "0") & ",")
            SQLStr.Append(FormatDate(_DateExport, _App.Database.OLEDBConnection) & "," & FormatValue(_FileName, True, True) & ",")

            SQLStr.Append(FormatValue(HB, True, True) & "," & FormatValue(_Empfaenger, True, True) & ",")

            SQLStr.Append(FormatGUID(_GUID_User, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Commit, _App.Database.OLEDBConnection))

            SQLStr.Append(")")

            _App.NetObjects.Query.InitQuery(SQLStr.ToString)
        Else

            ' The row is found by GUID, and neither GUID_Export nor ID_Export is changed by the
            ' update.
            SQLStr.Append("UPDATE tblExporte SET ")

            SQLStr.Append("DateExport=" & FormatDate(_DateExport, _App.Database.OLEDBConnection) & "," & "FileName=" & FormatValue(_FileName, True) & ",")


            SQLStr.Append("GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection) & ",")

            SQLStr.Append("Flag_Commit=" & FormatBoolean(_Flag_Commit, _App.Database.OLEDBConnection) & ",Bemerkung=" & FormatValue(HB, True, True) & ",")

            SQLStr.Append("Empfaenger=" & FormatValue(_Empfaenger, True, True) & ",ID_Exporttyp=" & FormatValue(CInt(_ID_Exporttyp), , , "0"))

            SQLStr.Append(" WHERE GUID_Export=" & FormatGUID(_GUID_Export, _App.Database.OLEDBConnection))

            _App.NetObjects.Query.InitQuery(SQLStr.ToString)

        End If

        ' Success means at least one row was affected. Only then are the changes marked as stored.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then

            _HasChanges = False

            Select Case _App.Database.DBMS

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            End Select

            Return True

        Else

            Select Case _App.Database.DBMS

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()

            End Select

            Return False

        End If

    End Function

    ''' <summary>
    ''' Resets only the data fields. The keys and _App stay as they are, which ReadFromDatabase
    ''' depends on after a failed lookup.
    ''' </summary>
    Private Sub ClearData()

        _DateExport = Nothing
        _GUID_User = ""
        _Empfaenger = ""
        _FileName = ""
        _Bemerkung = ""
        _ID_Exporttyp = 0
        _Flag_Commit = 0

        _HasChanges = False

    End Sub
#End Region

End Class
