' Builds one row for tblDetails that attaches a value to a data record identified by GUID_Daten,
' under either a predefined field (ID_UF) or a free-text field name (UserItem). Property setters
' record whether anything changed. CanStore checks the required values and queries the database
' for an existing field of the same kind on the same record. Store runs these checks, then writes
' the row with an INSERT only. After a successful insert it clears the change flag and can stamp
' the parent record's change date.
Imports System.Windows.Forms
Imports System.Timers
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports System.Text

Public Class clsDetailImport

    ''' <summary>
    ''' Supplies the connection, transaction, timeout, DBMS kind and query helpers that CanStore and
    ''' Store use; both constructors set it through the backing field.
    ''' </summary>
    Public Property Application As clsApplication

    ''' <summary>
    ''' Set only by the constructors; Store does not write it to tblDetails.
    ''' </summary>
    Private _ID_Kategorie As Integer = 0
    Private _ID_UF As Integer = 0
    Private _UserItem As String = ""
    Private _Wert As String = ""

    ''' <summary>
    ''' Key of the stored row; stays empty until the first Store generates one.
    ''' </summary>
    Private _GUID_Detail As String = ""
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Set by any setter whose value really differs; cleared by ClearData and by a successful
    ''' Store. While it is False, Store returns True without touching the database.
    ''' </summary>
    Private _HasChanges As Boolean = False
    Private _Flag_Trash As Boolean = False

    Public ReadOnly Property ID_Kategorie As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property
    Public Property GUID_Daten As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Compares with GUID_Equal rather than plain string equality, and keeps the value in
            ' the FormatGUID_Std form that the getter and the SQL use.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(value, _GUID_Daten) Then
                _HasChanges = True
                _GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)
            End If
        End Set
    End Property
    Public Property ID_UF As Integer
        Get
            Return _ID_UF
        End Get
        Set(value As Integer)
            If value <> _ID_UF Then _HasChanges = True
            _ID_UF = value
        End Set
    End Property
    Public Property UserItem As String
        Get
            Return _UserItem
        End Get
        Set(value As String)
            ' The new value is trimmed before the comparison, so assigning "  Höhe " over "Höhe"
            ' marks no change, yet the trimmed value is stored either way.
            If value.Trim <> _UserItem Then _HasChanges = True
            _UserItem = value.Trim
        End Set
    End Property
    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            If value.Trim <> _Wert Then
                _Wert = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Flag_Trash As Boolean
        Get
            Return _Flag_Trash
        End Get
        Set(value As Boolean)
            If value <> _Flag_Trash Then
                _HasChanges = True
                _Flag_Trash = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refilled on every read of CanStore, so it holds only the messages of the latest validation.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so one read can collect several
    ''' messages; each read queries the database again.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get

            Dim ret As Boolean = True

            LastCanStoreErrors.Clear()

            If _GUID_Daten.Trim = "" Then
                ret = False
                LastCanStoreErrors.Add("Es wurde keine GUID_Daten zugeordnet.")
            End If

            ' A detail needs either a predefined field number or a free field name.
            If _ID_UF = 0 And _UserItem.Trim = "" Then
                ret = False
                LastCanStoreErrors.Add("Es wurde kein Feld angegeben.")
            End If

            If _ID_UF <> 0 Then
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",") & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                    ret = False
                    LastCanStoreErrors.Add("Feld bereits vorhanden.")
                End If
            End If
            ' If both ID_UF and UserItem are set, both duplicate checks run, and "Feld bereits
            ' vorhanden." can appear twice.
            If _UserItem.Trim <> "" Then
                ' SQL Server and MySQL compare the name case-insensitively through UPPER; other
                ' DBMS compare it exactly. Single quotes are doubled for the SQL literal, so
                ' O'Neil becomes O''Neil.
                Select Case Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.eMySQL
                        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",") & " AND UPPER(UserItem)=UPPER('" & _UserItem.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                            ret = False
                            LastCanStoreErrors.Add("Feld bereits vorhanden.")
                        End If
                    Case Else
                        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",") & " AND UserItem='" & _UserItem.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                            ret = False
                            LastCanStoreErrors.Add("Feld bereits vorhanden.")
                        End If
                End Select

            End If

            Return ret

        End Get
    End Property

    ''' <summary>
    ''' Constructor for a predefined field. ClearData leaves _HasChanges False, so Store returns
    ''' True without inserting until a setter changes a value. Exceptions are swallowed.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, ID_UF As Integer, ID_Kategorie As Integer)

        Try

            ClearData()

            _Application = Application
            _ID_Kategorie = ID_Kategorie

            _GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
            _ID_UF = ID_UF
            _UserItem = ""
            _Wert = ""

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Constructor for a free field name. The name is stored as given, without the trim that the
    ''' UserItem setter applies.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, UserItem As String, ID_Kategorie As Integer)

        Try

            ClearData()

            _Application = Application
            _ID_Kategorie = ID_Kategorie

            _GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
            _UserItem = UserItem
            _ID_UF = 0
            _Wert = ""

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in this order: connection, pending changes, GUID_Daten, then CanStore. Only when
    ''' all pass is an INSERT built; an existing row is never updated.
    ''' </summary>
    Public Function Store(Optional ByVal UpdateChangeDate As Boolean = True) As Boolean

        Dim sql As New StringBuilder

        If Application.Database.OLEDBConnection Is Nothing Then
            ' Clears the error list so a caller does not read stale messages from an earlier
            ' CanStore after this early False.
            LastCanStoreErrors.Clear()
            Return False
        End If

        If Not _HasChanges Then Return True
        If _GUID_Daten.Trim = "" Then Return False
        If Not CanStore Then Return False

        ' Generated once and kept for the lifetime of the object.
        If _GUID_Detail.Trim = "" Then
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString())
        End If

        sql.Append("INSERT INTO tblDetails (")
        sql.Append("GUID_Details,ID_UF,UserItem,Wert,GUID_Daten")
        sql.Append(") VALUES (")
        sql.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",") & "," & _ID_UF & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_UserItem) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Wert) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ","))
        sql.Append(")")

        Application.NetObjects.Query.InitQuery(sql.ToString)

        ' Success means at least one affected row. If UpdateChangeDate is True, the change date of
        ' the parent tblDaten row with the same GUID_Daten is also updated.
        If Application.NetObjects.Query.ExecuteNonQuery > 0 Then

            _HasChanges = False

            If UpdateChangeDate Then

                clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)

            End If

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Resets every backing field to empty or zero, including the change flag.
    ''' </summary>
    Private Sub ClearData(Optional ByVal Extended As Boolean = False)

        _GUID_Detail = ""
        _ID_Kategorie = 0
        _GUID_Daten = ""
        _ID_UF = 0
        _UserItem = ""
        _Wert = ""
        _HasChanges = False
        _Flag_Trash = False

    End Sub

End Class
