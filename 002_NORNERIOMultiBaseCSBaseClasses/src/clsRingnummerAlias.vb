' Maps one row of tblRingnummerAlias, keyed by GUID_RingnummerAlias, onto an object that pairs a
' ring identity (Zentrale, Ringserie, Ringnummer) with an alias identity, a special marking and
' several type IDs. The constructor clears all fields and then loads the row through Application's
' OLE DB connection and transaction. Property setters trim and truncate their input and set
' _HasChanges only when the value really differs. Store checks CanStore, then inserts or updates
' depending on whether the key already exists. It also touches the change dates of the related
' tblDaten and tblTrash rows and, for some alias types, resets the linked record's validity flag;
' Delete removes the row and touches the same change dates.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Public Class clsRingnummerAlias
    ''' <summary>
    ''' Held unformatted; the getter runs it through FormatGUID_Std on every read, and an empty
    ''' value marks a record that has not been stored yet.
    ''' </summary>
    Private _GUID_RingnummerAlias As String = ""
    ''' <summary>
    ''' Link to a tblDaten record; when empty, Store finds the affected tblDaten and tblTrash rows
    ''' by ring number, series and Zentrale instead of by GUID.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _Zentrale As String = ""
    Private _Ringserie As String = ""
    Private _Ringnummer As String = ""

    Private _Alias_Zentrale As String = ""
    Private _Alias_Ringserie As String = ""
    Private _Alias_Ringnummer As String = ""

    Private _ID_ArtSonderkennzeichen As Integer = 0
    Private _ID_InhaltSonderkennzeichen As Integer = 0
    Private _Sonderkennzeichen As String = ""

    Private _ID_AliasTyp As Integer = 0
    Private _ID_VerifikationRing As Integer = 0

    ''' <summary>
    ''' Set by every setter that changes a value, reset by ClearData, ReadFromDatabase and a
    ''' successful Store; while it is False, Store returns True without writing anything.
    ''' </summary>
    Private _HasChanges As Boolean = False

    Public ReadOnly Property AliasTyp As String
        Get
            ' Resolves the German display text for the alias type from MemoryData, so Application
            ' must be set before this is read.
            Return Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.AliasTyp, _ID_AliasTyp, eSprache.German)
        End Get
    End Property
    Public Property Application As clsApplication
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property GUID_RingnummerAlias As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_RingnummerAlias)
        End Get
        Set(value As String)
            ' With unsaved edits, no GUID_Daten yet and a non-empty value, only the key is
            ' assigned and the edits are kept; in every other case the row is reloaded, which
            ' first clears all fields, so pending edits are lost and an empty or unknown key
            ' leaves a blank object.
            If _HasChanges And _GUID_Daten.Trim = "" And value.Trim <> "" Then
                _GUID_RingnummerAlias = clsGlobalFunctions.FormatGUID_Std(value.Trim)
            Else
                _GUID_RingnummerAlias = clsGlobalFunctions.FormatGUID_Std(value.Trim)
                ReadFromDatabase()
            End If
        End Set
    End Property
    Public Property GUID_Daten As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Nothing is marked as changed when GUID_Equal reports the new value equal to the
            ' current one; the value is stored trimmed and formatted only when read.
            If clsGlobalFunctions.GUID_Equal(value, _GUID_Daten) = True Then Exit Property
            _GUID_Daten = value.Trim
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Default property indexed by a Boolean, e.g. Zentrale "DEW", Ringserie "k.a.", Ringnummer
    ''' "12345" gives "DEW 12345" with ExcludeKA True and "DEW k.a. 12345" with False; the outer
    ''' Trim only removes spaces at the ends, so an empty series between two parts leaves a double
    ''' space.
    ''' </summary>
    Default Public ReadOnly Property RingnummerText(ExcludeKA As Boolean) As String

        Get
            If ExcludeKA = True And _Ringserie.Trim.ToUpper = "K.A." Then Return (_Zentrale.Trim & " " & _Ringnummer.Trim).Trim
            Return (_Zentrale.Trim & " " & _Ringserie.Trim & " " & _Ringnummer.Trim).Trim

        End Get

    End Property

    Public Property Zentrale As String
        Get
            Return _Zentrale
        End Get
        Set(value As String)
            ' Input is trimmed and cut to 5 characters, e.g. "  ABCDEFG " becomes "ABCDE", before
            ' it is compared with the current value, so re-entering the same text does not set
            ' _HasChanges.
            If value.Trim.Length > 5 Then value = value.Trim.Substring(0, 5)
            If clsGlobalFunctions.Is_Equal(Zentrale, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Zentrale = value.Trim
        End Set
    End Property
    Public Property Ringserie As String
        Get
            Return _Ringserie
        End Get
        Set(value As String)
            If value.Trim.Length > 5 Then value = value.Trim.Substring(0, 5)
            If clsGlobalFunctions.Is_Equal(Ringserie, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Ringserie = value.Trim
        End Set
    End Property
    Public Property Ringnummer As String
        Get
            Return _Ringnummer
        End Get
        Set(value As String)
            ' Same rule as Zentrale, but the limit is 15 characters.
            If value.Trim.Length > 15 Then value = value.Trim.Substring(0, 15)
            If clsGlobalFunctions.Is_Equal(Ringnummer, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Ringnummer = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Builds the alias text from the three alias fields by the same "K.A." rule as RingnummerText.
    ''' </summary>
    Public ReadOnly Property AliasRingnummerText(ExcludeKA As Boolean) As String
        Get
            If ExcludeKA = True And _Alias_Ringserie.Trim.ToUpper = "K.A." Then Return (_Alias_Zentrale.Trim & " " & _Alias_Ringnummer.Trim).Trim
            Return (_Alias_Zentrale.Trim & " " & _Alias_Ringserie.Trim & " " & _Alias_Ringnummer.Trim).Trim
        End Get
    End Property

    Public Property Alias_Zentrale As String
        Get
            Return _Alias_Zentrale
        End Get
        Set(value As String)
            If value.Trim.Length > 5 Then value = value.Trim.Substring(0, 5)
            If clsGlobalFunctions.Is_Equal(Alias_Zentrale, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Alias_Zentrale = value.Trim
        End Set
    End Property
    Public Property Alias_Ringserie As String
        Get
            Return _Alias_Ringserie
        End Get
        Set(value As String)
            If value.Trim.Length > 5 Then value = value.Trim.Substring(0, 5)
            If clsGlobalFunctions.Is_Equal(Alias_Ringserie, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Alias_Ringserie = value.Trim
        End Set
    End Property
    Public Property Alias_Ringnummer As String
        Get
            Return _Alias_Ringnummer
        End Get
        Set(value As String)
            If value.Trim.Length > 15 Then value = value.Trim.Substring(0, 15)
            If clsGlobalFunctions.Is_Equal(Alias_Ringnummer, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Alias_Ringnummer = value.Trim
        End Set
    End Property

    Public Property Sonderkennzeichen As String
        Get
            Return _Sonderkennzeichen
        End Get
        Set(value As String)
            ' The value is cut to 255 characters and upper-cased before the comparison, so a
            ' change that only affects letter case does not count as a change.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            value = value.ToUpper
            If clsGlobalFunctions.Is_Equal(Sonderkennzeichen, value.Trim) = True Then Exit Property
            _HasChanges = True
            _Sonderkennzeichen = value.Trim
        End Set
    End Property

    Public Property ID_AliasTyp As eAliasTyp
        Get
            Return _ID_AliasTyp
        End Get
        Set(value As eAliasTyp)
            ' Exposed as eAliasTyp although the backing field is an Integer, so values loaded from
            ' the database are converted to the enum when read.
            If clsGlobalFunctions.Is_Equal(ID_AliasTyp, value) = True Then Exit Property
            _HasChanges = True
            _ID_AliasTyp = value
        End Set
    End Property
    Public Property ID_VerifikationRing As Integer
        Get
            Return _ID_VerifikationRing
        End Get
        Set(value As Integer)
            If clsGlobalFunctions.Is_Equal(ID_VerifikationRing, value) = True Then Exit Property
            _HasChanges = True
            _ID_VerifikationRing = value
        End Set
    End Property
    Public Property ID_ArtSonderkennzeichen As Integer
        Get
            Return _ID_ArtSonderkennzeichen
        End Get
        Set(value As Integer)
            If clsGlobalFunctions.Is_Equal(ID_ArtSonderkennzeichen, value) = True Then Exit Property
            _HasChanges = True
            _ID_ArtSonderkennzeichen = value
        End Set
    End Property
    Public Property ID_InhaltSonderkennzeichen As Integer
        Get
            Return _ID_InhaltSonderkennzeichen
        End Get
        Set(value As Integer)
            If clsGlobalFunctions.Is_Equal(ID_InhaltSonderkennzeichen, value) = True Then Exit Property
            _HasChanges = True
            _ID_InhaltSonderkennzeichen = value
        End Set
    End Property

#Region "Konstruktor"
    ''' <summary>
    ''' An empty or unknown GUID yields a blank record with _HasChanges False; Store later gives it
    ''' a new key once a property has been changed.
    ''' </summary>
    Sub New(Application As clsApplication, GUID_RingnummerAlias As String)
        Me.Application = Application
        _GUID_RingnummerAlias = clsGlobalFunctions.FormatGUID_Std(GUID_RingnummerAlias)
        ClearData()
        ReadFromDatabase()
    End Sub
#End Region

#Region "Lesen aus Datanbank"
    ''' <summary>
    ''' Resets every data field and the change flag, but keeps the key and Application so that
    ''' ReadFromDatabase can still look up the row.
    ''' </summary>
    Private Sub ClearData()

        _GUID_Daten = ""
        _Zentrale = ""
        _Ringserie = ""
        _Ringnummer = ""

        _Alias_Zentrale = ""
        _Alias_Ringserie = ""
        _Alias_Ringnummer = ""

        _ID_ArtSonderkennzeichen = 0
        _ID_InhaltSonderkennzeichen = 0
        _Sonderkennzeichen = ""

        _ID_AliasTyp = 0
        _ID_VerifikationRing = 0


        _HasChanges = False
    End Sub
    Private Sub ReadFromDatabase()

        Dim _Daten As DataSet
        Dim _Data As DataRow

        ' Clearing first means that every early exit below leaves a blank object with no pending
        ' changes, so a missing row looks like a new, empty record.
        ClearData()

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_RingnummerAlias = "" Then Exit Sub


        ' The key is inserted into the SQL text in the form FormatGUID produces for this
        ' connection, and the read is passed the current transaction.
        _Daten = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE GUID_RingnummerAlias=" & clsGlobalFunctions.FormatGUID(_GUID_RingnummerAlias, Application.Database.OLEDBConnection),
                                         Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)

        If _Daten Is Nothing Then Exit Sub

        If _Daten.Tables(0).Rows.Count = 0 Then Exit Sub


        _Data = _Daten.Tables(0).Rows(0)

        ' The key is replaced by the value stored in the row and normalised through
        ' FormatGUID_Std; NZ supplies "" or 0 for null columns.
        _GUID_RingnummerAlias = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(_Data!GUID_RingnummerAlias, "").ToString)
        _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(_Data!GUID_Daten, "").ToString)

        _ID_AliasTyp = clsGlobalFunctions.NZ(_Data!ID_AliasTyp, 0)

        _ID_VerifikationRing = clsGlobalFunctions.NZ(_Data!ID_VerifikationRing, 0)

        _ID_ArtSonderkennzeichen = clsGlobalFunctions.NZ(_Data!ID_ArtSonderkennzeichen, 0)
        _ID_InhaltSonderkennzeichen = clsGlobalFunctions.NZ(_Data!ID_InhaltSonderkennzeichen, 0)

        ' String columns are loaded as stored, without the trimming, truncation or upper-casing
        ' that the setters apply.
        _Ringnummer = clsGlobalFunctions.NZ(_Data!Ringnummer, "")
        _Ringserie = clsGlobalFunctions.NZ(_Data!Ringserie, "")
        _Zentrale = clsGlobalFunctions.NZ(_Data!Zentrale, "")

        _Alias_Ringnummer = clsGlobalFunctions.NZ(_Data!Alias_Ringnummer, "")
        _Alias_Ringserie = clsGlobalFunctions.NZ(_Data!Alias_Ringserie, "")
        _Alias_Zentrale = clsGlobalFunctions.NZ(_Data!Alias_Zentrale, "")

        _Sonderkennzeichen = clsGlobalFunctions.NZ(_Data!Sonderkennzeichen, "")

        _HasChanges = False

        _Data = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Only the Sonderkennzeichen type is restricted: it needs a GUID_Daten, and a record without a
    ''' key yet is refused if another row with the same GUID_Daten and type already exists; records
    ''' that already have a key skip this duplicate check, and every other type returns True.
    ''' </summary>
    Public Function CanStore() As Boolean

        Select Case ID_AliasTyp
            Case eAliasTyp.Sonderkennzeichen
                If clsGlobalFunctions.GUID_Empty(GUID_Daten) = True Then Return False
                If clsGlobalFunctions.GUID_Empty(GUID_RingnummerAlias) = True Then
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection) & " AND ID_AliasTyp=" & ID_AliasTyp, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns False when there is no connection, when CanStore refuses or when no row is affected,
    ''' and returns True when there is nothing to save.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim _SQL_Text As New System.Text.StringBuilder

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If _HasChanges = False Then Return True
        If CanStore() = False Then Return False

        ' A new key is created before the existence check, so an unsaved record always takes the
        ' INSERT branch.
        If clsGlobalFunctions.GUID_Empty(_GUID_RingnummerAlias) Then _GUID_RingnummerAlias = Guid.NewGuid.ToString

        'Prüfen, ob RingnummerAlias-Datensatz  existiert....
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "GUID_RingnummerAlias=" & clsGlobalFunctions.FormatGUID(_GUID_RingnummerAlias, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) = 0 Then

            _SQL_Text.Append("INSERT INTO tblRingnummerAlias (")

            _SQL_Text.Append("GUID_RingnummerAlias,GUID_Daten,")
            _SQL_Text.Append("Zentrale,Ringserie,Ringnummer,")
            _SQL_Text.Append("Alias_Zentrale,Alias_Ringserie,Alias_Ringnummer,")
            _SQL_Text.Append("ID_ArtSonderkennzeichen,ID_InhaltSonderkennzeichen,Sonderkennzeichen,")
            ' RNText and ARNText are filled from the fields joined by single spaces without
            ' trimming, e.g. an empty Ringserie gives "DEW  12345", unlike the RingnummerText
            ' property.
            _SQL_Text.Append("ID_AliasTyp,ID_VerifikationRing,RNText,ARNText")

            _SQL_Text.Append(") VALUES (")
            _SQL_Text.Append(clsGlobalFunctions.FormatGUID(_GUID_RingnummerAlias, Application.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection) & ",")
            _SQL_Text.Append(clsGlobalFunctions.FormatValue(_Zentrale, True) & "," & clsGlobalFunctions.FormatValue(_Ringserie, True) & "," & clsGlobalFunctions.FormatValue(_Ringnummer, True) & ",")
            _SQL_Text.Append(clsGlobalFunctions.FormatValue(_Alias_Zentrale, True) & "," & clsGlobalFunctions.FormatValue(_Alias_Ringserie, True) & "," & clsGlobalFunctions.FormatValue(_Alias_Ringnummer, True) & ",")
            _SQL_Text.Append(clsGlobalFunctions.FormatValue(_ID_ArtSonderkennzeichen) & "," & clsGlobalFunctions.FormatValue(_ID_InhaltSonderkennzeichen) & "," & clsGlobalFunctions.FormatValue(_Sonderkennzeichen, True) & ",")
            _SQL_Text.Append(clsGlobalFunctions.FormatValue(_ID_AliasTyp) & "," & clsGlobalFunctions.FormatValue(_ID_VerifikationRing) & ",")
            _SQL_Text.Append(clsGlobalFunctions.FormatValue(_Zentrale & " " &
                                                            _Ringserie & " " &
                                                            _Ringnummer, True) & "," &
                             clsGlobalFunctions.FormatValue(_Alias_Zentrale & " " &
                                                            _Alias_Ringserie & " " &
                                                            _Alias_Ringnummer, True)
                             )

            _SQL_Text.Append(")")

            ' Only prepares the statement on the shared Query object; it is run by ExecuteNonQuery
            ' after the If block, so both branches have to prepare before that call.
            Application.NetObjects.Query.InitQuery(_SQL_Text.ToString)
        Else
            _SQL_Text.Append("UPDATE tblRingnummerAlias SET ")
            _SQL_Text.Append("GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection) & ",")
            _SQL_Text.Append("Zentrale=" & clsGlobalFunctions.FormatValue(_Zentrale, True) & ",Ringserie=" & clsGlobalFunctions.FormatValue(_Ringserie, True) & ",Ringnummer=" & clsGlobalFunctions.FormatValue(_Ringnummer, True) & ",")
            _SQL_Text.Append("Alias_Zentrale=" & clsGlobalFunctions.FormatValue(_Alias_Zentrale, True) & ",Alias_Ringserie=" & clsGlobalFunctions.FormatValue(_Alias_Ringserie, True) & ",Alias_Ringnummer=" & clsGlobalFunctions.FormatValue(_Alias_Ringnummer, True) & ",")
            _SQL_Text.Append("ID_ArtSonderkennzeichen=" & clsGlobalFunctions.FormatValue(_ID_ArtSonderkennzeichen) & ",ID_InhaltSonderkennzeichen=" & clsGlobalFunctions.FormatValue(_ID_InhaltSonderkennzeichen) & ",Sonderkennzeichen=" & clsGlobalFunctions.FormatValue(_Sonderkennzeichen, True) & ",")
            _SQL_Text.Append("ID_AliasTyp=" & clsGlobalFunctions.FormatValue(_ID_AliasTyp) & ",ID_VerifikationRing=" & clsGlobalFunctions.FormatValue(_ID_VerifikationRing) & ",")
            _SQL_Text.Append("RNText=" & clsGlobalFunctions.FormatValue(_Zentrale & " " &
                                                            _Ringserie & " " &
                                                            _Ringnummer, True) & ",ARNText=" & clsGlobalFunctions.FormatValue(_Alias_Zentrale & " " &
                                                            _Alias_Ringserie & " " &
                                                            _Alias_Ringnummer, True))

            _SQL_Text.Append(" WHERE GUID_RingnummerAlias=" & clsGlobalFunctions.FormatGUID(_GUID_RingnummerAlias, Application.Database.OLEDBConnection))
            Application.NetObjects.Query.InitQuery(_SQL_Text.ToString)
        End If

        ' Change dates, flag resets and clearing _HasChanges all happen only after at least one
        ' row has been affected.
        If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            If UpdateChangeDate = True Then
                ' Without a GUID_Daten, the tblDaten and tblTrash rows are found by ring number,
                ' series and any Zentrale in the alias list that BirdBaseZentralen returns for
                ' this Zentrale; otherwise they are found directly by GUID_Daten.
                If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                    _SQL_Text.Clear()
                    _SQL_Text.Append("Ringnummer=" & clsGlobalFunctions.FormatValue(Ringnummer, True) & " AND ")
                    _SQL_Text.Append("Ringserie=" & clsGlobalFunctions.FormatValue(Ringserie, True) & " AND ")
                    _SQL_Text.Append("Zentrale IN (" & Application.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True) & ")")

                    clsGlobalFunctions.UpdateChangeDateByWhereClause(Application, clsCloudTables.eCloudTables.tblDaten, _SQL_Text.ToString)
                    clsGlobalFunctions.UpdateChangeDateByWhereClause(Application, clsCloudTables.eCloudTables.tblTrash, _SQL_Text.ToString)
                Else
                    clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, GUID_Daten, "")
                    clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblTrash, GUID_Daten, "")
                End If

            End If

            ' For the Sonderkennzeichen, Historienummer and toFixLaterringnummer types, the linked
            ' record's valid flag is reset through Reset_FlagValid, but only when a GUID_Daten is
            ' present.
            Select Case ID_AliasTyp
                Case clsEnums.eAliasTyp.Sonderkennzeichen, eAliasTyp.Historienummer, eAliasTyp.toFixLaterringnummer
                    If Not clsGlobalFunctions.GUID_Empty(GUID_Daten) Then _
                        Application.NetObjects.Functions.Reset_FlagValid(Application, GUID_Daten, Nothing, "")
            End Select

            ' Cleared only on success; after a failed write the edits stay pending, so a later
            ' Store tries again.
            _HasChanges = False
        Else
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Does nothing for a record without a key; change dates are touched only by GUID_Daten, since
    ''' Delete has no ring-number path like Store.
    ''' </summary>
    Public Sub Delete()
        If clsGlobalFunctions.GUID_Empty(GUID_RingnummerAlias) Then Exit Sub
        Application.Database.Execute("DELETE FROM tblRingnummerAlias WHERE GUID_RingnummerAlias=" & clsGlobalFunctions.FormatGUID(GUID_RingnummerAlias, Application.Database.OLEDBConnection))
        If clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, GUID_Daten, "")
            clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblTrash, GUID_Daten, "")
        End If
        ClearData()
        ' ClearData keeps the key, so it is emptied here to detach the object from the deleted
        ' row; a later Store after new edits inserts a fresh record under a new GUID.
        _GUID_RingnummerAlias = ""
    End Sub

End Class
