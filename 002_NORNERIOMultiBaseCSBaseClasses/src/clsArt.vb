' Loads one Art record from tblArten into fields and exposes its columns as read-only properties.
' The record can be found by numeric ID, by GUID, by a subsystem's foreign ID or by a free-text
' name. Every load path ends in ReadFromDatabase, which calls ClearData, turns a GUID into an ID,
' fills the fields from the single matching row and registers the record in the application's
' ArtData cache. Related objects and the detail table keyed by Bundesland and reference are built
' on first access and cached in fields. The literature mapping is loaded on first use into a list
' of GUIDs and edited in memory under a change flag. Only Store_Mapping_Literatur writes it back,
' while the Art_User setter writes to tblArten at once.
Imports NORNERIO.MultiBaseCS.BaseCollectionClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsArt
#Region "Declarations"
    ''' <summary>
    ''' Application context shared by the whole class. All database access here goes through its
    ''' Database connection and transaction and its NetObjects helpers. Each constructor therefore
    ''' assigns it before calling ReadFromDatabase, which dereferences it immediately.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Related objects cached by their properties and built from the matching ID fields on first
    ''' access. ClearData drops only _Artengruppe. The other two are replaced by their getters as
    ''' soon as their stored ID no longer equals the current ID field.
    ''' </summary>
    Private _Artengruppe As clsArtengruppe = Nothing
    Private _Secundum As clsArtenSecundum = Nothing
    Private _ArtenTyp As clsArtenTyp = Nothing


    ''' <summary>
    ''' Identify the loaded row. ClearData leaves both untouched, so ReadFromDatabase can still use
    ''' them after it has wiped every other field.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _GUID_Art As String = ""

    Private _Art_Deutsch As String = ""
    Private _Art_Wissenschaftlich As String = ""
    Private _Art_Subgenus As String = ""
    Private _Autor As String = ""
    Private _Code_EU As String = ""
    Private _Art_Kuerzel As String = ""
    Private _Art_Kuerzel_BirdBase As String = ""
    Private _ID_Gruppe As Integer = 0
    Private _FFH As String = ""
    Private _ID_ArtenTyp As Integer = 0
    Private _ID_Kategorie As Integer = 0
    Private _EUNomen As String = ""
    Private _RefID As Integer = 0
    Private _Euring As String = ""
    Private _BNatSchG As String = ""
    ''' <summary>
    ''' Seventeen text columns copied one-to-one from tblArten columns of the same name. RoteListe
    ''' selects one of them by Bundesland.
    ''' </summary>
    Private _RL20001 As String = ""
    Private _RL20002 As String = ""
    Private _RL20003 As String = ""
    Private _RL20004 As String = ""
    Private _RL20005 As String = ""
    Private _RL20006 As String = ""
    Private _RL20007 As String = ""
    Private _RL20008 As String = ""
    Private _RL20009 As String = ""
    Private _RL20010 As String = ""
    Private _RL20011 As String = ""
    Private _RL20012 As String = ""
    Private _RL20013 As String = ""
    Private _RL20014 As String = ""
    Private _RL20015 As String = ""
    Private _RL20016 As String = ""
    Private _RL20017 As String = ""
    ''' <summary>
    ''' Seventeen flags copied from the BL columns of tblArten. A null column becomes 0 through NZ
    ''' and so False, and any non-zero value becomes True when assigned to Boolean.
    ''' Bundeslandzuordnung selects one of them by Bundesland.
    ''' </summary>
    Private _BL20001 As Boolean = False
    Private _BL20002 As Boolean = False
    Private _BL20003 As Boolean = False
    Private _BL20004 As Boolean = False
    Private _BL20005 As Boolean = False
    Private _BL20006 As Boolean = False
    Private _BL20007 As Boolean = False
    Private _BL20008 As Boolean = False
    Private _BL20009 As Boolean = False
    Private _BL20010 As Boolean = False
    Private _BL20011 As Boolean = False
    Private _BL20012 As Boolean = False
    Private _BL20013 As Boolean = False
    Private _BL20014 As Boolean = False
    Private _BL20015 As Boolean = False
    Private _BL20016 As Boolean = False
    Private _BL20017 As Boolean = False
    Private _SysCode As String = ""
    Private _Flag_Visible As Boolean = False
    Private _ID_Parent As Integer = 0
    Private _SystemCode As String = ""
    Private _BfN_Code As String = ""
    Private _wwSysCode As String = ""
    Private _Art_User As String = ""
    Private _ID_Secundum As Integer = 0
    Private _Art_German As String = ""
    Private _Art_English As String = ""
    Private _Art_French As String = ""
    Private _Art_Spanish As String = ""
    Private _Art_BirdBase As String = ""

    ''' <summary>
    ''' Starts as TaxaGueltig and is reset to it by ClearData, so an unloaded Art or an unknown ID
    ''' reports this status.
    ''' </summary>
    Private _ID_TaxaStatus As clsEnums.eTaxaStatus = clsEnums.eTaxaStatus.TaxaGueltig

    ''' <summary>
    ''' Detail cache keyed as "ID_Bundesland_ID_Referenz". Nothing means not yet loaded. ClearData
    ''' sets it back to Nothing, so the next access after a reload queries the new Art.
    ''' </summary>
    Private _ArtenDetails As Hashtable = Nothing

    ''' <summary>
    ''' Literature GUIDs of this Art, stored in FormatGUID_Std form. Nothing means not yet loaded.
    ''' ClearData does not touch this list, so it survives a reload of the record and is only
    ''' rebuilt by FillMappingLiteratur.
    ''' </summary>
    Private _Mapping_Literatur As List(Of String) = Nothing
    ''' <summary>
    ''' Set by Add, Delete and Clear and reset after loading or storing. While it is False,
    ''' Store_Mapping_Literatur returns without touching the database.
    ''' </summary>
    Private _HasChangesMappingLiteratur As Boolean = False
#End Region

#Region "Properties"
    Public ReadOnly Property ID_TaxaStatus As clsEnums.eTaxaStatus
        Get
            Return _ID_TaxaStatus
        End Get
    End Property

    ''' <summary>
    ''' Built on first access from _ID_ArtenTyp. It is rebuilt whenever the cached object's ID
    ''' differs, for example when a reload changed _ID_ArtenTyp from 3 to 5; otherwise the same
    ''' instance is returned.
    ''' </summary>
    Public ReadOnly Property ArtenTyp As clsArtenTyp
        Get
            If _ArtenTyp Is Nothing Then
                _ArtenTyp = New clsArtenTyp(_App, _ID_ArtenTyp)
            Else
                If _ArtenTyp.ID_ArtenTyp <> _ID_ArtenTyp Then
                    _ArtenTyp = New clsArtenTyp(_App, _ID_ArtenTyp)
                End If
            End If

            Return _ArtenTyp
        End Get
    End Property


    ''' <summary>
    ''' Same scheme as ArtenTyp, keyed on _ID_Secundum.
    ''' </summary>
    Public ReadOnly Property Secundum As clsArtenSecundum
        Get
            If _Secundum Is Nothing Then
                _Secundum = New clsArtenSecundum(_App, _ID_Secundum)
            Else
                If _Secundum.ID_Secundum <> _ID_Secundum Then
                    _Secundum = New clsArtenSecundum(_App, _ID_Secundum)
                End If
            End If

            Return _Secundum
        End Get
    End Property

    ''' <summary>
    ''' Same scheme keyed on _ID_Gruppe. ClearData also sets the cache to Nothing, so the getter
    ''' builds a new object after any reload.
    ''' </summary>
    Public ReadOnly Property Artengruppe As clsArtengruppe
        Get
            If _Artengruppe Is Nothing Then
                _Artengruppe = New clsArtengruppe(_App, _ID_Gruppe)
            Else
                If _Artengruppe.ID_Artengruppe <> _ID_Gruppe Then
                    _Artengruppe = New clsArtengruppe(_App, _ID_Gruppe)
                End If
            End If

            Return _Artengruppe
        End Get
    End Property

    ''' <summary>
    ''' Both flags are decided by clsGlobalFunctions from the ID alone, not from any loaded column,
    ''' so they hold even when no row was found.
    ''' </summary>
    Public ReadOnly Property IsDummyArt As Boolean
        Get
            Return clsGlobalFunctions.IsDummyArt(ID_Art)
        End Get
    End Property

    Public ReadOnly Property IsNegativNachweis As Boolean
        Get
            Return clsGlobalFunctions.IsNegativnachweis(ID_Art)
        End Get
    End Property

    ''' <summary>
    ''' Loads all tblArtenDetails rows of this Art on first access, left-joined to
    ''' tblArtenDetailReferenz through Wert_Long, and collapses them into one string per key. An
    ''' empty result or a missing DataSet leaves an empty Hashtable. That empty table is cached as
    ''' well, so the query is not repeated until ClearData resets the cache.
    ''' </summary>
    Public ReadOnly Property ArtenDetails
        Get
            If _ArtenDetails Is Nothing Then
                _ArtenDetails = New Hashtable
                Dim l_DS As DataSet
                l_DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                                "SELECT tblArtenDetails.*, tblArtenDetailReferenz.Referenz, tblArtenDetailReferenz.Bemerkung, tblArtenDetailReferenz.Kuerzel " & _
                                                "FROM tblArtenDetails LEFT JOIN tblArtenDetailReferenz On tblArtenDetails.Wert_Long =  tblArtenDetailReferenz.ID_ArtenDetailReferenz " & _
                                                "WHERE ID_Art=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                If Not l_DS Is Nothing Then
                    If l_DS.Tables(0).Rows.Count > 0 Then
                        Dim l_Row As DataRow
                        Dim l_Key As String
                        Dim l_Value As String
                        For Each l_Row In l_DS.Tables(0).Rows
                            ' Null parts become 0. For example, ID_Bundesland 9 with ID_Referenz
                            ' 12 gives "9_12", and a row with null ID_Bundesland and ID_Referenz
                            ' 12 gives "0_12".
                            l_Key = NZ(l_Row("ID_Bundesland"), 0) & "_" & NZ(l_Row("ID_Referenz"), 0)
                            ' Order of value sources: the joined Referenz text, then Wert_Memo,
                            ' then Wert_Long, then Wert_String. Each one is used only while
                            ' everything before it is blank after trimming. So a non-null
                            ' Wert_Long, even 0, hides Wert_String and Wert_Bit.
                            l_Value = NZ(l_Row("Referenz"), "")
                            If l_Value.Trim = "" Then
                                l_Value = NZ(l_Row("Wert_Memo"), "")
                            End If
                            If l_Value.Trim = "" Then
                                l_Value = NZ(l_Row("Wert_Long"), "")
                            End If
                            If l_Value.Trim = "" Then
                                l_Value = NZ(l_Row("Wert_String"), "")
                            End If
                            If l_Value.Trim = "" Then
                                ' Last resort is the bit column: null or 0 gives "nein" and
                                ' anything else gives "ja". A row therefore never adds an empty
                                ' value.
                                l_Value = IIf(NZ(l_Row("Wert_Bit"), 0) = 0, "nein", "ja")
                            End If
                            ' Rows sharing a key are merged in row order, so values "A" then "B"
                            ' end up as "A, B". The old entry is removed and added again because
                            ' Hashtable.Add throws on an existing key.
                            If _ArtenDetails.ContainsKey(l_Key) Then
                                l_Value = _ArtenDetails(l_Key) & ", " & l_Value
                                _ArtenDetails.Remove(l_Key)
                            End If
                            _ArtenDetails.Add(l_Key, l_Value)
                        Next
                    End If
                End If
            End If

            Return _ArtenDetails
        End Get
    End Property
    ''' <summary>
    ''' Default indexer. The arguments are reference first and Bundesland second, but the key is
    ''' built with Bundesland first, so item(12, land) reads the key "&lt;land number&gt;_12". The
    ''' enum is concatenated as its numeric value, and a missing key gives an empty string.
    ''' </summary>
    Default Public ReadOnly Property ArtenDetail(ByVal ID_Referenz As Integer, ByVal ID_Bundesland As Enums.eBundeslaender) As String
        Get
            Dim l_Key As String

            l_Key = ID_Bundesland & "_" & ID_Referenz

            If Me.ArtenDetails.ContainsKey(l_Key) Then
                Return Me.ArtenDetails(l_Key)
            End If

            Return ""
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning an ID clears the GUID and reloads at once, so each assignment costs a database
    ''' round trip. Clearing the GUID matters because ReadFromDatabase gives a set GUID priority
    ''' over the ID.
    ''' </summary>
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            _ID_Art = Value
            Me._GUID_Art = ""
            ReadFromDatabase()
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored GUID normalized by FormatGUID_Std. The setter zeroes the ID so
    ''' that ReadFromDatabase finds the row through the GUID alone, then reloads immediately.
    ''' </summary>
    Public Property GUID_Art() As String
        Get
            Return FormatGUID_Std(_GUID_Art)
        End Get
        Set(ByVal Value As String)
            Me._ID_Art = 0
            Me._GUID_Art = FormatGUID_Std(Value.Trim)
            ReadFromDatabase()
        End Set
    End Property
    ''' <summary>
    ''' Built by the shared Functions helper from the German name, the scientific name and the
    ''' author. It needs Application to be set.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String
        Get
            Return Application.NetObjects.Functions.GetArtDisplayText(Art_Deutsch, Art_Wissenschaftlich, Autor)
        End Get
    End Property
    Public ReadOnly Property Art_Deutsch() As String
        Get
            Return _Art_Deutsch.Trim
        End Get
    End Property
    Public ReadOnly Property Art_German() As String
        Get
            Return _Art_German.Trim
        End Get
    End Property
    Public ReadOnly Property Art_English() As String
        Get
            Return _Art_English.Trim
        End Get
    End Property
    Public ReadOnly Property Art_French() As String
        Get
            Return _Art_French.Trim
        End Get
    End Property
    Public ReadOnly Property EUNomen() As String
        Get
            Return _EUNomen
        End Get
    End Property
    Public ReadOnly Property Art_Spanish() As String
        Get
            Return _Art_Spanish.Trim
        End Get
    End Property
    Public ReadOnly Property Art_BirdBase() As String
        Get
            Return _Art_BirdBase.Trim
        End Get
    End Property
    Public ReadOnly Property Art_Kuerzel_BirdBase() As String
        Get
            Return _Art_Kuerzel_BirdBase.Trim
        End Get
    End Property
    Public ReadOnly Property ID_Secundum() As Integer
        Get
            Return _ID_Secundum
        End Get
    End Property
    ''' <summary>
    ''' Both sides are compared after trimming, so assigning "Foo " over "Foo" writes nothing. A
    ''' real change is stored trimmed and written to tblArten for the current ID straight away,
    ''' separate from any literature storing.
    ''' </summary>
    Public Property Art_User() As String
        Get
            Return _Art_User.Trim
        End Get
        Set(ByVal Value As String)
            If _Art_User.Trim = Value.Trim Then Exit Property
            _Art_User = Value.Trim
            _App.Database.Execute("UPDATE tblArten SET Art_User=" & FormatValue(_Art_User) & " WHERE ID_Art=" & _ID_Art)
        End Set
    End Property
    Public ReadOnly Property Art_Wissenschaftlich() As String
        Get
            Return _Art_Wissenschaftlich.Trim
        End Get
    End Property
    ''' <summary>
    ''' The author is appended after one space only when it is not blank. For example, "Parus major"
    ''' with "Linnaeus, 1758" gives "Parus major Linnaeus, 1758", and a blank author gives just
    ''' "Parus major".
    ''' </summary>
    Public ReadOnly Property Art_Wissenschaftlich_Autor() As String
        Get
            If _Autor.Trim = "" Then
                Return _Art_Wissenschaftlich.Trim
            Else
                Return _Art_Wissenschaftlich.Trim & " " & _Autor.Trim
            End If
        End Get
    End Property
    Public ReadOnly Property Art_Subgenus() As String
        Get
            'Wenn keine Art_Subgenus vorhanden ist, wird die Art_Wissenschaftlich zurückgegeben
            If _Art_Subgenus.Trim = "" Then
                Return Me.Art_Wissenschaftlich
            End If
            Return _Art_Subgenus.Trim
        End Get
    End Property
    Public ReadOnly Property Art_Subgenus_Autor() As String
        Get
            'Wenn keine Art_Subgenus vorhanden ist, wird die Art_Wissenschaftlich zurückgegeben
            If _Art_Subgenus.Trim = "" Then
                Return Me.Art_Wissenschaftlich_Autor
            Else
                ' With a subgenus present, the author is appended after a space. For example,
                ' "Parus (Parus) major" with "Linnaeus" gives "Parus (Parus) major Linnaeus".
                If _Autor.Trim = "" Then
                    Return _Art_Subgenus.Trim
                Else
                    Return _Art_Subgenus.Trim & " " & _Autor.Trim
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Autor() As String
        Get
            Return _Autor.Trim
        End Get
    End Property
    Public ReadOnly Property ID_ArtenTyp() As Integer
        Get
            Return _ID_ArtenTyp
        End Get
    End Property

    Public ReadOnly Property Code_EU() As String
        Get
            Return _Code_EU
        End Get
    End Property
    Public ReadOnly Property Art_Kuerzel() As String
        Get
            Return _Art_Kuerzel
        End Get
    End Property
    Public ReadOnly Property ID_Gruppe() As Integer
        Get
            Return _ID_Gruppe
        End Get
    End Property
    Public ReadOnly Property FFH() As String
        Get
            Return _FFH
        End Get
    End Property
    Public ReadOnly Property ID_Kategorie() As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property
    Public ReadOnly Property RefID() As Integer
        Get
            Return _RefID
        End Get
    End Property
    ''' <summary>
    ''' Looks up this Art's foreign ID in tblArtenIDMapping for the given subsystem on every call;
    ''' nothing is cached. Undefiniert returns an empty string without a query, and a missing
    ''' mapping also gives an empty string.
    ''' </summary>
    Public ReadOnly Property ID_Art_SubSystem(ByVal ID_SubSystem As clsEnums.eSubSystem) As String
        Get
            If ID_SubSystem = clsEnums.eSubSystem.Undefiniert Then Return ""


            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art_SubSystem", "tblArtenIDMapping", "ID_Art=" & _ID_Art & " AND ID_SubSystem=" & ID_SubSystem, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Get
    End Property
    ''' <summary>
    ''' The subsystem name is matched with LIKE and its single quotes are doubled, so % or _ in the
    ''' argument act as wildcards. On Oracle both sides are upper-cased so case does not matter.
    ''' Other DBMS use plain LIKE, so case sensitivity follows their collation.
    ''' </summary>
    Public ReadOnly Property ID_Art_SubSystem(ByVal SubSystem As String) As String
        Get
            If SubSystem.Trim = "" Then Return ""
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art_SubSystem", "tblArtenIDMapping", "ID_Art=" & _ID_Art & " AND UPPER(SubSystem) LIKE UPPER('" & SubSystem.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art_SubSystem", "tblArtenIDMapping", "ID_Art=" & _ID_Art & " AND SubSystem LIKE '" & SubSystem.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select

        End Get
    End Property
    Public ReadOnly Property Euring() As String
        Get
            Return _Euring
        End Get
    End Property
    Public ReadOnly Property BNatSchG() As String
        Get
            Return _BNatSchG
        End Get
    End Property
    Public ReadOnly Property RL20001() As String
        Get
            Return _RL20001
        End Get
    End Property
    Public ReadOnly Property RL20002() As String
        Get
            Return _RL20002
        End Get
    End Property
    Public ReadOnly Property RL20003() As String
        Get
            Return _RL20003
        End Get
    End Property
    Public ReadOnly Property RL20004() As String
        Get
            Return _RL20004
        End Get
    End Property
    Public ReadOnly Property RL20005() As String
        Get
            Return _RL20005
        End Get
    End Property
    Public ReadOnly Property RL20006() As String
        Get
            Return _RL20006
        End Get
    End Property
    Public ReadOnly Property RL20007() As String
        Get
            Return _RL20007
        End Get
    End Property
    Public ReadOnly Property RL20008() As String
        Get
            Return _RL20008
        End Get
    End Property
    Public ReadOnly Property RL20009() As String
        Get
            Return _RL20009
        End Get
    End Property
    Public ReadOnly Property RL20010() As String
        Get
            Return _RL20010
        End Get
    End Property
    Public ReadOnly Property RL20011() As String
        Get
            Return _RL20011
        End Get
    End Property
    Public ReadOnly Property RL20012() As String
        Get
            Return _RL20012
        End Get
    End Property
    Public ReadOnly Property RL20013() As String
        Get
            Return _RL20013
        End Get
    End Property
    Public ReadOnly Property RL20014() As String
        Get
            Return _RL20014
        End Get
    End Property
    Public ReadOnly Property RL20015() As String
        Get
            Return _RL20015
        End Get
    End Property
    Public ReadOnly Property RL20016() As String
        Get
            Return _RL20016
        End Get
    End Property
    Public ReadOnly Property RL20017() As String
        Get
            Return _RL20017
        End Get
    End Property
    Public ReadOnly Property BL20001() As Boolean
        Get
            Return _BL20001
        End Get
    End Property
    Public ReadOnly Property BL20002() As Boolean
        Get
            Return _BL20002
        End Get
    End Property
    Public ReadOnly Property BL20003() As Boolean
        Get
            Return _BL20003
        End Get
    End Property
    Public ReadOnly Property BL20004() As Boolean
        Get
            Return _BL20004
        End Get
    End Property
    Public ReadOnly Property BL20005() As Boolean
        Get
            Return _BL20005
        End Get
    End Property
    Public ReadOnly Property BL20006() As Boolean
        Get
            Return _BL20006
        End Get
    End Property
    Public ReadOnly Property BL20007() As Boolean
        Get
            Return _BL20007
        End Get
    End Property
    Public ReadOnly Property BL20008() As Boolean
        Get
            Return _BL20008
        End Get
    End Property
    Public ReadOnly Property BL20009() As Boolean
        Get
            Return _BL20009
        End Get
    End Property
    Public ReadOnly Property BL20010() As Boolean
        Get
            Return _BL20010
        End Get
    End Property
    Public ReadOnly Property BL20011() As Boolean
        Get
            Return _BL20011
        End Get
    End Property
    Public ReadOnly Property BL20012() As Boolean
        Get
            Return _BL20012
        End Get
    End Property
    Public ReadOnly Property BL20013() As Boolean
        Get
            Return _BL20013
        End Get
    End Property
    Public ReadOnly Property BL20014() As Boolean
        Get
            Return _BL20014
        End Get
    End Property
    Public ReadOnly Property BL20015() As Boolean
        Get
            Return _BL20015
        End Get
    End Property
    Public ReadOnly Property BL20016() As Boolean
        Get
            Return _BL20016
        End Get
    End Property
    Public ReadOnly Property BL20017() As Boolean
        Get
            Return _BL20017
        End Get
    End Property
    Public ReadOnly Property SysCode() As String
        Get
            Return _SysCode
        End Get
    End Property
    Public ReadOnly Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
    End Property
    Public ReadOnly Property ID_Parent() As Integer
        Get
            Return _ID_Parent
        End Get
    End Property
    Public ReadOnly Property SystemCode() As String
        Get
            Return _SystemCode
        End Get
    End Property
    Public ReadOnly Property BfN_Code() As String
        Get
            Return _BfN_Code
        End Get
    End Property
    Public ReadOnly Property wwSysCode() As String
        Get
            Return _wwSysCode
        End Get
    End Property
    ''' <summary>
    ''' Queried on each access and not cached: the Wert_String of this Art's tblArtenDetails row
    ''' with ID_Referenz 64. ArtFromString searches the same reference value for short dotted input.
    ''' The result is empty when no such row exists.
    ''' </summary>
    Public ReadOnly Property BatBase_Kuerzel() As String
        Get
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert_String", "tblArtenDetails", "ID_Art=" & _ID_Art & " AND ID_Referenz=64", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End Get
    End Property
    ''' <summary>
    ''' Maps a Bundesland to its RL field. The numbering does not follow the order of the names:
    ''' Berlin reads RL20017 and Deutschland reads RL20016, while the others run from RL20001 to
    ''' RL20015. Any enum value not listed returns an empty string.
    ''' </summary>
    Public ReadOnly Property RoteListe(ByVal Bundesland As Enums.eBundeslaender) As String
        Get
            Select Case Bundesland
                Case Enums.eBundeslaender.Baden_Wuerttemberg
                    Return RL20001
                Case Enums.eBundeslaender.Bayern
                    Return RL20002
                Case Enums.eBundeslaender.Berlin
                    Return RL20017
                Case Enums.eBundeslaender.Brandenburg
                    Return RL20003
                Case Enums.eBundeslaender.Bremen
                    Return RL20004
                Case Enums.eBundeslaender.Deutschland
                    Return RL20016
                Case Enums.eBundeslaender.Hamburg
                    Return RL20005
                Case Enums.eBundeslaender.Hessen
                    Return RL20006
                Case Enums.eBundeslaender.Mecklenburg_Vorpommern
                    Return RL20007
                Case Enums.eBundeslaender.Niedersachsen
                    Return RL20008
                Case Enums.eBundeslaender.Nordrhein_Westfalen
                    Return RL20009
                Case Enums.eBundeslaender.Rheinland_Pfalz
                    Return RL20010
                Case Enums.eBundeslaender.Saarland
                    Return RL20011
                Case Enums.eBundeslaender.Sachsen
                    Return RL20012
                Case Enums.eBundeslaender.Sachsen_Anhalt
                    Return RL20013
                Case Enums.eBundeslaender.Schleswig_Holstein
                    Return RL20014
                Case Enums.eBundeslaender.Thüringen
                    Return RL20015
            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Uses the same Bundesland-to-number pairing as RoteListe, applied to the BL flags. An enum
    ''' value not listed gives False.
    ''' </summary>
    Public ReadOnly Property Bundeslandzuordnung(ByVal Bundesland As Enums.eBundeslaender) As Boolean
        Get
            Select Case Bundesland
                Case Enums.eBundeslaender.Baden_Wuerttemberg
                    Return BL20001
                Case Enums.eBundeslaender.Bayern
                    Return BL20002
                Case Enums.eBundeslaender.Berlin
                    Return BL20017
                Case Enums.eBundeslaender.Brandenburg
                    Return BL20003
                Case Enums.eBundeslaender.Bremen
                    Return BL20004
                Case Enums.eBundeslaender.Deutschland
                    Return BL20016
                Case Enums.eBundeslaender.Hamburg
                    Return BL20005
                Case Enums.eBundeslaender.Hessen
                    Return BL20006
                Case Enums.eBundeslaender.Mecklenburg_Vorpommern
                    Return BL20007
                Case Enums.eBundeslaender.Niedersachsen
                    Return BL20008
                Case Enums.eBundeslaender.Nordrhein_Westfalen
                    Return BL20009
                Case Enums.eBundeslaender.Rheinland_Pfalz
                    Return BL20010
                Case Enums.eBundeslaender.Saarland
                    Return BL20011
                Case Enums.eBundeslaender.Sachsen
                    Return BL20012
                Case Enums.eBundeslaender.Sachsen_Anhalt
                    Return BL20013
                Case Enums.eBundeslaender.Schleswig_Holstein
                    Return BL20014
                Case Enums.eBundeslaender.Thüringen
                    Return BL20015
            End Select

            Return False
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads at once. An ID without a matching row leaves all fields cleared, while _ID_Art keeps
    ''' the requested number.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer)
        _App = Application
        Me._ID_Art = ID_Art
        Me._GUID_Art = ""
        ReadFromDatabase()
    End Sub
    ''' <summary>
    ''' The GUID is normalized before loading. ReadFromDatabase then looks up its ID, and if nothing
    ''' is found the record stays empty with ID 0.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Art As String)
        _App = Application
        Me._ID_Art = 0
        Me._GUID_Art = FormatGUID_Std(GUID_Art)
        ReadFromDatabase()
    End Sub
    ''' <summary>
    ''' Starts with ID 0. A record is loaded later through the ID_Art or GUID_Art setters or one of
    ''' the ArtFrom methods.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        Me._ID_Art = 0
        ReadFromDatabase()
    End Sub
#End Region

#Region "Literaturzuordnungen"
    ''' <summary>
    ''' Zuordnen einer Literatur zur Art
    ''' </summary>
    ''' <param name="GUID_Literatur">Guid of the literature</param>
    ''' <returns>Boolean for success, true = success, false = fail</returns>
    Public Function Mapping_Literatur_Add(ByVal GUID_Literatur As String) As Boolean

        'Check if the literature set is already loaded, if not, load it now
        If _Mapping_Literatur Is Nothing Then
            FillMappingLiteratur()
        End If

        'Check if the literature is already assigned
        If Not _Mapping_Literatur.Contains(FormatGUID_Std(GUID_Literatur)) Then
            ' Contains and Add both use the FormatGUID_Std form, which is the same form
            ' FillMappingLiteratur stores, so duplicates are detected on the normalized text. Only
            ' a real addition sets the change flag. The function returns True in either case.
            _Mapping_Literatur.Add(FormatGUID_Std(GUID_Literatur))
            _HasChangesMappingLiteratur = True
        End If

        Return True

    End Function
    ''' <summary>
    ''' Returns the live list, not a copy. Editing it directly does not set
    ''' _HasChangesMappingLiteratur, so Store_Mapping_Literatur skips such edits unless another
    ''' method has set the flag.
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur() As List(Of String)
        Get

            'Check if the literature set is already loaded, if not, load it now
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If

            Return _Mapping_Literatur
        End Get
    End Property
    ''' <summary>
    ''' Builds the comma-separated body of an SQL IN clause, with each GUID formatted for the
    ''' connection by FormatGUID, so two entries give "&lt;g1&gt;,&lt;g2&gt;". An empty list yields
    ''' an empty string, and callers test for it to avoid an empty IN ().
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur_INSQL() As String
        Get
            'Check if the literature set is already loaded, if not, load it now
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If

            If _Mapping_Literatur Is Nothing Then
                Return ""
            End If

            Dim l_SB As New Text.StringBuilder
            For Each l_GUID_Literatur As String In _Mapping_Literatur
                If l_SB.ToString = "" Then
                    l_SB.Append(FormatGUID(l_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                Else
                    l_SB.Append("," & FormatGUID(l_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                End If
            Next

            Return l_SB.ToString
        End Get
    End Property
    Public ReadOnly Property Mapping_Literatur_Count() As Integer
        Get
            'Check if the literature set is already loaded, if not, load it now
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If

            Return _Mapping_Literatur.Count
        End Get
    End Property
    Public ReadOnly Property Mapping_Literatur_Item_GUID(ByVal Index As Integer) As String
        Get
            'Check if the literature set is already loaded, if not, load it now
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If

            If Index < 0 Or Index >= Mapping_Literatur_Count Then
                Return 0
            End If
            Return _Mapping_Literatur(Index)
        End Get
    End Property
    ''' <summary>
    ''' Creates a new clsLiteratur from the stored GUID on every call. An index outside 0 to Count-1
    ''' returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property Mapping_Literatur_Item_Literatur(ByVal Index As Integer) As clsLiteratur
        Get
            'Check if the literature set is already loaded, if not, load it now
            If _Mapping_Literatur Is Nothing Then
                FillMappingLiteratur()
            End If

            If Index < 0 Or Index >= Mapping_Literatur_Count Then
                Return Nothing
            End If
            Return New clsLiteratur(_App, _Mapping_Literatur(Index))
        End Get
    End Property
    ''' <summary>
    ''' Replaces the list with a fresh one read from tblLiteraturMapping, which discards any unsaved
    ''' edits. Rows with a blank GUID are skipped and the rest are normalized. The change flag is
    ''' cleared afterwards. A missing DataSet leaves an empty list.
    ''' </summary>
    Private Function FillMappingLiteratur() As Boolean
        _Mapping_Literatur = New List(Of String)
        Dim l_DataSet As DataSet

        ' With ID 0 it still queries, returning the rows stored under ID_Art 0.
        If _ID_Art = 0 Then
            l_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE ID_Art=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Else
            l_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteraturMapping WHERE ID_Art=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        End If

        If Not l_DataSet Is Nothing Then
            If l_DataSet.Tables(0).Rows.Count > 0 Then
                For Each l_DR As DataRow In l_DataSet.Tables(0).Rows
                    If NZ(l_DR("GUID_Literatur"), "").ToString.Trim <> "" Then
                        _Mapping_Literatur.Add(FormatGUID_Std(l_DR("GUID_Literatur").ToString))
                    End If
                Next
            End If
        End If

        _HasChangesMappingLiteratur = False
        Return True

    End Function
    Public Function Mapping_Literatur_Delete(ByVal GUID_Literatur As String) As Boolean

        'Check if the literature set is already loaded, if not, load it now
        If _Mapping_Literatur Is Nothing Then
            FillMappingLiteratur()
        End If

        ' The GUID is normalized the same way as in Add. An absent GUID changes nothing, and the
        ' function still returns True.
        If _Mapping_Literatur.Contains(FormatGUID_Std(GUID_Literatur)) Then
            _Mapping_Literatur.Remove(FormatGUID_Std(GUID_Literatur))
            _HasChangesMappingLiteratur = True
        End If

        Return True

    End Function
    ''' <summary>
    ''' Precondition: the list must already be loaded by another Mapping_Literatur member, because
    ''' this method does not call FillMappingLiteratur. It marks the list changed, so
    ''' Store_Mapping_Literatur then deletes every mapping row of this Art.
    ''' </summary>
    Public Function Mapping_Literatur_Clear() As Boolean

        Me._Mapping_Literatur.Clear()
        _HasChangesMappingLiteratur = True

        Return True

    End Function
    ''' <summary>
    ''' Reads the literature rows for the in-memory list, including unsaved additions, because the
    ''' IN list comes from memory rather than from tblLiteraturMapping. With an empty list the WHERE
    ''' clause switches to ID_Literatur=0 instead of an empty IN ().
    ''' </summary>
    Public Function Mapping_Literatur_Dataset() As DataSet
        Dim l_SB As New System.Text.StringBuilder
        Dim l_InSQL As String

        l_InSQL = Mapping_Literatur_INSQL

        l_SB.Append("SELECT GUID_Literatur AS 'GUID_Literatur',Titel AS 'Titel',Autor AS 'Autor',Jahr AS 'Jahr',Vermerk AS 'Vermerk',Zeitschrift AS 'Zeitschrift',Journal AS 'Journal',BandNr AS 'BandNr',Heft AS 'Heft',Seiten AS 'Seiten' ")
        l_SB.Append("FROM tblLiteratur ")
        If l_InSQL.Trim = "" Then
            l_SB.Append("WHERE ID_Literatur=0")
        Else
            l_SB.Append("WHERE GUID_Literatur IN (" & l_InSQL & ")")
        End If

        ReplaceAsStatements(l_SB, _App.Database.OLEDBConnection)
        Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, l_SB.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Function
    ''' <summary>
    ''' Writes the list back in three steps. It first deletes rows of this Art that are no longer
    ''' listed, then inserts missing ones with new ID_Mapping values, then updates the change date
    ''' of all literature still mapped to this Art. When the list was never loaded or has no
    ''' changes, it returns True without touching the database.
    ''' </summary>
    Public Function Store_Mapping_Literatur() As Boolean

        'Zuerst die Zuordnungen überprüfen und löschen, die nicht mehr gelistet sind
        Dim l_InSQL As String
        Dim l_ID As Integer

        'Nothing to store if the literature set was never loaded
        If _Mapping_Literatur Is Nothing Then
            Return True
        End If

        If _HasChangesMappingLiteratur = False Then
            Return True
        End If

        l_InSQL = Mapping_Literatur_INSQL

        ' An empty list deletes every mapping of this Art. Otherwise only rows whose GUID is
        ' outside the IN list are deleted, so rows that are kept retain their ID_Mapping.
        If l_InSQL.Trim = "" Then
            'Alle Zuordnungen löschen
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE ID_Art=" & _ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Else
            'Alle Zuordnungen löschen, die nicht dazugehören
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE ID_Art=" & _ID_Art & " AND NOT GUID_Literatur IN (" & l_InSQL & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        End If

        'Get the max id for the mapping
        l_ID = NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", 0, Nothing, True), 0)

        ' New IDs continue from the maximum ID_Mapping of the whole table, or 0 when the table is
        ' empty. With a maximum of 41 and two GUIDs missing, they get 42 and 43. Each GUID is
        ' inserted only when DCount finds no row for this Art and GUID, so storing again adds no
        ' duplicates.
        For Each l_GUID_Literatur As String In _Mapping_Literatur

            'Zuordnung einfügen, falls nicht vorhanden
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & _ID_Art & " AND GUID_Literatur=" & FormatGUID(l_GUID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                l_ID = l_ID + 1
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblLiteraturMapping (ID_Mapping,GUID_Literatur,ID_Art) VALUES (" & l_ID & "," & FormatGUID(l_GUID_Literatur, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Art & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If

        Next

        'Update die ChangeDate der referenzierten Literature
        clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblLiteratur, "GUID_Literatur IN (SELECT GUID_Literatur FROM tblLiteraturMapping WHERE ID_Art=" & _ID_Art & ")", False)

        ' The flag is cleared only after all writes. An exception on the way leaves it set, so a
        ' later call repeats the store.
        _HasChangesMappingLiteratur = False
        Return True

    End Function
#End Region

#Region "Member Functions"
    ''' <summary>
    ''' Shared loader for the constructors, the ID and GUID setters and every ArtFrom method. It
    ''' clears the fields first, so any early exit leaves an empty record whose identifiers are
    ''' untouched.
    ''' </summary>
    Private Sub ReadFromDatabase()

        ClearData()

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_Art = 0 And Me.GUID_Art = "" Then Exit Sub

        'Check if the connection is open, if not then open it
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

        ' A set GUID takes priority: the ID found for it replaces _ID_Art. If no row has that
        ' GUID, the existing ID is kept, and loading stops only when that ID is 0 as well.
        If Not _GUID_Art = "" Then
            Dim l_ID_Art As Integer = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArten", "GUID_Art=" & FormatGUID(_GUID_Art, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            If l_ID_Art = 0 And _ID_Art = 0 Then
                'Art not found
                ClearData()
                Exit Sub
            Else
                If l_ID_Art > 0 Then
                    _ID_Art = l_ID_Art
                End If
            End If
        End If

        Dim l_DataSet As DataSet

        ' Fields are filled only when exactly one row matches. Zero rows, as for an unknown ID,
        ' leave the cleared values while _ID_Art keeps the requested number.
        l_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArten WHERE ID_Art=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If l_DataSet.Tables(0).Rows.Count = 1 Then ' we expect 1 entry only
            ' Both identifiers are read back from the row, so they agree after loading by either
            ' one.
            _GUID_Art = FormatGUID_Std(NZ(l_DataSet.Tables(0).Rows(0)("GUID_Art"), "").ToString) '(8 chars)-(4 chars)-(4 chars)-(4 chars)-(12chars)
            _ID_Art = NZ(l_DataSet.Tables(0).Rows(0)("ID_Art"), 0)


            _Code_EU = NZ(l_DataSet.Tables(0).Rows(0)("Code_EU"), "")
            _Art_Deutsch = NZ(l_DataSet.Tables(0).Rows(0)("Art_Deutsch"), "")
            _Art_Wissenschaftlich = NZ(l_DataSet.Tables(0).Rows(0)("Art_Wissenschaftlich"), "")
            _Art_Subgenus = NZ(l_DataSet.Tables(0).Rows(0)("Art_Subgenus"), "")
            _Art_Kuerzel = NZ(l_DataSet.Tables(0).Rows(0)("Art_Kuerzel"), "")
            _ID_Gruppe = NZ(l_DataSet.Tables(0).Rows(0)("ID_Gruppe"), 0)
            _FFH = NZ(l_DataSet.Tables(0).Rows(0)("FFH"), "")
            _ID_Kategorie = NZ(l_DataSet.Tables(0).Rows(0)("ID_Kategorie"), 0)
            _RefID = NZ(l_DataSet.Tables(0).Rows(0)("RefID"), 0)
            _Autor = NZ(l_DataSet.Tables(0).Rows(0)("Autor"), "")
            _EUNomen = NZ(l_DataSet.Tables(0).Rows(0)("EUNomen"), "")
            _Euring = NZ(l_DataSet.Tables(0).Rows(0)("Euring"), "")
            _BNatSchG = NZ(l_DataSet.Tables(0).Rows(0)("BNatSchG"), "")
            _RL20001 = NZ(l_DataSet.Tables(0).Rows(0)("RL20001"), "")
            _RL20002 = NZ(l_DataSet.Tables(0).Rows(0)("RL20002"), "")
            _RL20003 = NZ(l_DataSet.Tables(0).Rows(0)("RL20003"), "")
            _RL20004 = NZ(l_DataSet.Tables(0).Rows(0)("RL20004"), "")
            _RL20005 = NZ(l_DataSet.Tables(0).Rows(0)("RL20005"), "")
            _RL20006 = NZ(l_DataSet.Tables(0).Rows(0)("RL20006"), "")
            _RL20007 = NZ(l_DataSet.Tables(0).Rows(0)("RL20007"), "")
            _RL20008 = NZ(l_DataSet.Tables(0).Rows(0)("RL20008"), "")
            _RL20009 = NZ(l_DataSet.Tables(0).Rows(0)("RL20009"), "")
            _RL20010 = NZ(l_DataSet.Tables(0).Rows(0)("RL20010"), "")
            _RL20011 = NZ(l_DataSet.Tables(0).Rows(0)("RL20011"), "")
            _RL20012 = NZ(l_DataSet.Tables(0).Rows(0)("RL20012"), "")
            _RL20013 = NZ(l_DataSet.Tables(0).Rows(0)("RL20013"), "")
            _RL20014 = NZ(l_DataSet.Tables(0).Rows(0)("RL20014"), "")
            _RL20015 = NZ(l_DataSet.Tables(0).Rows(0)("RL20015"), "")
            _RL20016 = NZ(l_DataSet.Tables(0).Rows(0)("RL20016"), "")
            _RL20017 = NZ(l_DataSet.Tables(0).Rows(0)("RL20017"), "")
            _BL20001 = NZ(l_DataSet.Tables(0).Rows(0)("BL20001"), 0)
            _BL20002 = NZ(l_DataSet.Tables(0).Rows(0)("BL20002"), 0)
            _BL20003 = NZ(l_DataSet.Tables(0).Rows(0)("BL20003"), 0)
            _BL20004 = NZ(l_DataSet.Tables(0).Rows(0)("BL20004"), 0)
            _BL20005 = NZ(l_DataSet.Tables(0).Rows(0)("BL20005"), 0)
            _BL20006 = NZ(l_DataSet.Tables(0).Rows(0)("BL20006"), 0)
            _BL20007 = NZ(l_DataSet.Tables(0).Rows(0)("BL20007"), 0)
            _BL20008 = NZ(l_DataSet.Tables(0).Rows(0)("BL20008"), 0)
            _BL20009 = NZ(l_DataSet.Tables(0).Rows(0)("BL20009"), 0)
            _BL20010 = NZ(l_DataSet.Tables(0).Rows(0)("BL20010"), 0)
            _BL20011 = NZ(l_DataSet.Tables(0).Rows(0)("BL20011"), 0)
            _BL20012 = NZ(l_DataSet.Tables(0).Rows(0)("BL20012"), 0)
            _BL20013 = NZ(l_DataSet.Tables(0).Rows(0)("BL20013"), 0)
            _BL20014 = NZ(l_DataSet.Tables(0).Rows(0)("BL20014"), 0)
            _BL20015 = NZ(l_DataSet.Tables(0).Rows(0)("BL20015"), 0)
            _BL20016 = NZ(l_DataSet.Tables(0).Rows(0)("BL20016"), 0)
            _BL20017 = NZ(l_DataSet.Tables(0).Rows(0)("BL20017"), 0)
            _SysCode = NZ(l_DataSet.Tables(0).Rows(0)("SysCode"), "")
            _ID_ArtenTyp = NZ(l_DataSet.Tables(0).Rows(0)("ID_ArtenTyp"), 0)
            ' A null status becomes 0 before it is converted to eTaxaStatus.
            _ID_TaxaStatus = CInt(NZ(l_DataSet.Tables(0).Rows(0)("ID_TaxaStatus"), 0))
            _Flag_Visible = NZ(l_DataSet.Tables(0).Rows(0)("Flag_Visible"), 0)
            _ID_Parent = NZ(l_DataSet.Tables(0).Rows(0)("ID_Parent"), 0)
            _SystemCode = NZ(l_DataSet.Tables(0).Rows(0)("SystemCode"), "")
            _BfN_Code = NZ(l_DataSet.Tables(0).Rows(0)("BfN_Code"), "")
            _wwSysCode = NZ(l_DataSet.Tables(0).Rows(0)("wwSysCode"), "")
            _Art_User = NZ(l_DataSet.Tables(0).Rows(0)("Art_User"), "")
            _Art_English = NZ(l_DataSet.Tables(0).Rows(0)("Art_English"), "")
            _Art_French = NZ(l_DataSet.Tables(0).Rows(0)("Art_French"), "")
            _Art_German = NZ(l_DataSet.Tables(0).Rows(0)("Art_German"), "")
            _Art_Spanish = NZ(l_DataSet.Tables(0).Rows(0)("Art_Spanish"), "")
            _Art_BirdBase = NZ(l_DataSet.Tables(0).Rows(0)("Art_BirdBase"), "")
            _Art_Kuerzel_BirdBase = NZ(l_DataSet.Tables(0).Rows(0)("Art_Kuerzel_BirdBase"), "")
        End If

        ' Adds this Art to the application-wide ArtData cache once per ID; an ID already present
        ' is not refreshed. This step also runs when no row matched, so cleared values can be
        ' registered under that ID.
        If Not _App.NetObjects.ArtData.Contains(_ID_Art) Then
            _App.NetObjects.ArtData.AddArtData(_ID_Art, _Art_Deutsch, _Art_Wissenschaftlich, _Art_Subgenus, _Autor, _ID_Kategorie, _ID_Gruppe, _ID_ArtenTyp, _ID_Parent, _SystemCode, _ID_Secundum, _Art_User, _Art_German, _Art_English, _Art_French, _Art_Spanish, _Art_BirdBase, _Art_Kuerzel_BirdBase, _ID_TaxaStatus, _FFH, _BNatSchG, _BfN_Code)
        End If

    End Sub
    ''' <summary>
    ''' Resets every loaded column field and the cached Artengruppe and ArtenDetails. It leaves
    ''' _ID_Art, _GUID_Art, _ID_Secundum, _ArtenTyp, _Secundum and the literature list as they are.
    ''' </summary>
    Private Sub ClearData()
        _Art_Deutsch = ""
        _Art_Wissenschaftlich = ""
        _Art_Subgenus = ""
        _Autor = ""
        _Code_EU = ""
        _Art_Kuerzel = ""
        _ID_Gruppe = 0
        _FFH = ""
        _ID_Kategorie = 0
        _RefID = 0
        _Euring = ""
        _BNatSchG = ""
        _RL20001 = ""
        _RL20002 = ""
        _RL20003 = ""
        _RL20004 = ""
        _RL20005 = ""
        _RL20006 = ""
        _RL20007 = ""
        _RL20008 = ""
        _RL20009 = ""
        _RL20010 = ""
        _RL20011 = ""
        _RL20012 = ""
        _RL20013 = ""
        _RL20014 = ""
        _RL20015 = ""
        _RL20016 = ""
        _RL20017 = ""
        _BL20001 = False
        _BL20002 = False
        _BL20003 = False
        _BL20004 = False
        _BL20005 = False
        _BL20006 = False
        _BL20007 = False
        _BL20008 = False
        _BL20009 = False
        _BL20010 = False
        _BL20011 = False
        _BL20012 = False
        _BL20013 = False
        _BL20014 = False
        _BL20015 = False
        _BL20016 = False
        _BL20017 = False
        _SysCode = ""
        _Flag_Visible = False
        _ID_Parent = 0
        _ID_ArtenTyp = 0
        _EUNomen = ""
        _ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaGueltig
        _SystemCode = ""
        _BfN_Code = ""
        _wwSysCode = ""
        _Art_User = ""
        _Art_BirdBase = ""
        _Art_Kuerzel_BirdBase = ""
        _Art_German = ""
        _Art_Spanish = ""
        _Art_French = ""
        _Art_English = ""
        _Artengruppe = Nothing
        _ArtenDetails = Nothing
    End Sub
    ''' <summary>
    ''' Finds the Art mapped to a foreign ID in the given subsystem and loads it. Returns False for
    ''' blank input, Undefiniert, a missing connection or no mapping. Returns True once a mapping is
    ''' found, after the ID has been passed through GetValidID_Art and loaded.
    ''' </summary>
    Public Function ArtFromMappingID(ByVal ID_Art_SubSystem As String, ByVal ID_SubSystem As clsEnums.eSubSystem) As Boolean
        'Leerstrings abfangen
        If ID_Art_SubSystem.Trim = "" Then Return False
        If ID_SubSystem = clsEnums.eSubSystem.Undefiniert Then Return False

        'Test if the connection is open, if not then open it
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

        Dim l_ID As Integer
        'Zuordnung holen
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eOracle
                ' The foreign ID is matched with LIKE and its quotes are doubled, so % or _ in it
                ' act as wildcards. On Oracle UPPER on both sides makes the match ignore case.
                l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenIDMapping", "ID_SubSystem=" & ID_SubSystem & " AND UPPER(ID_Art_SubSystem) LIKE UPPER('" & ID_Art_SubSystem.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            Case Else
                l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenIDMapping", "ID_SubSystem=" & ID_SubSystem & " AND ID_Art_SubSystem LIKE '" & ID_Art_SubSystem.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Select
        If Not l_ID = 0 Then
            ClearData()
            _ID_Art = _App.NetObjects.Functions.GetValidID_Art(_App, l_ID)
            _GUID_Art = ""
            ReadFromDatabase()
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Same flow as the overload above, but the subsystem is given by name and is also matched with
    ''' LIKE.
    ''' </summary>
    Public Function ArtFromMappingID(ByVal ID_Art_SubSystem As String, ByVal SubSystem As String) As Boolean
        'Leerstrings abfangen
        If ID_Art_SubSystem.Trim = "" Then Return False
        If SubSystem.Trim = "" Then Return False

        'Test if the connection is open, if not then open it
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

        Dim l_ID As Integer
        'Zuordnung holen
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eOracle
                l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenIDMapping", "UPPER(SubSystem) LIKE UPPER('" & SubSystem.Replace("'", "''") & "') AND UPPER(ID_Art_SubSystem) LIKE UPPER('" & ID_Art_SubSystem.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            Case Else
                l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenIDMapping", "SubSystem LIKE '" & SubSystem.Replace("'", "''") & "' AND ID_Art_SubSystem LIKE '" & ID_Art_SubSystem.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Select

        If Not l_ID = 0 Then
            ClearData()
            _ID_Art = _App.NetObjects.Functions.GetValidID_Art(_App, l_ID)
            _GUID_Art = ""
            ReadFromDatabase()
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Turns a free-text name into an Art and loads it. It first runs one OR query over names,
    ''' marker variants and name plus author. If that finds nothing, it tries short dotted
    ''' abbreviations in tblArtenDetails and, when IsSearchAndereSchreibweise is set, the synonyms
    ''' in tblArtenMemos. Returns True on the first hit. Returns False for null or blank input, a
    ''' missing connection or no match, and then leaves the current record unchanged.
    ''' </summary>
    Public Function ArtFromString(ByVal Artbezeichnung As String, Optional ByVal IDKategorie As clsEnums.eKategorie = clsEnums.eKategorie.Alle, Optional ByVal IsSearchAndereSchreibweise As Boolean = False) As Boolean

        Dim l_SQL As New Text.StringBuilder
        Dim l_ID As Integer
        Dim l_Where As New List(Of String)

        If Artbezeichnung Is Nothing Then
            Return False
        End If

        If Artbezeichnung.Trim = "" Then
            Return False
        End If

        'Test if the connection is open, if not then open it
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

        'Suchen der Art
        Dim l_eq As Boolean = (_App.Database.DBMS = Enums.eDBMS.eOracle OrElse _App.Database.DBMS = Enums.eDBMS.ePostGreSQL)

        ' On Oracle and PostgreSQL both sides are wrapped in UPPER, so matches ignore case. Other
        ' DBMS use plain = and follow their own collation. The value passed in must already have
        ' its quotes doubled.
        Dim equalsSQL As Func(Of String, String, String) = Function(field, val) If(l_eq, "UPPER(" & field & ")=UPPER('" & val & "')", field & "='" & val & "'")

        ' A space is appended first so that a marker at the very end is caught by the
        ' space-delimited patterns. Markers are unified to sp., ssp. and ind. For example, "Myotis
        ' spec" becomes "Myotis spec ", then "Myotis sp. ", and after trimming "Myotis sp.".
        Dim FormattedArtbezeichnung As String = (Artbezeichnung & " ").Replace(" spec. ", " sp. ").Replace(" spec ", " sp. ").Replace(" subsp. ", " ssp. ").Replace(" subsp ", " ssp. ").Replace(" indet. ", " ind. ").Replace(" indet ", " ind. ").Trim

        ' The same input with markers removed, so "Myotis spec" gives "Myotis". Only sp., spec.,
        ' spec, subsp., subsp, indet. and indet are removed; input already written with ssp. or
        ' ind. keeps those markers.
        Dim FormattedArtbezeichnungWithoutAbbr As String = (Artbezeichnung & " ").Replace(" sp. ", " ").Replace(" spec. ", " ").Replace(" subsp. ", " ").Replace(" spec ", " ").Replace(" subsp ", " ").Replace(" indet. ", " ").Replace(" indet ", " ").Trim

        Dim SQLArtbezeichnung As String = FormattedArtbezeichnungWithoutAbbr.Replace("'", "''")
        ' The form compared against the squashed name plus author below. Parentheses, commas and
        ' spaces are removed, Linné becomes Linnaeus and é becomes e. For example, "Parus major
        ' (Linné, 1758)" gives "ParusmajorLinnaeus1758".
        Dim SQLArtbezeichnungTransformed As String = FormattedArtbezeichnungWithoutAbbr.Replace("'", "''").Replace("(", "").Replace(")", "").Replace(",", "").Replace(" ", "").Replace("Linné", "Linnaeus").Replace("é", "e")

        'Suche in separaten Spalten nach den wichtigsten Namen
        For Each SearchColumn As String In {"Art_Wissenschaftlich",
                                            "Art_Subgenus",
                                            "Art_Deutsch",
                                            "Art_German",
                                            "Art_English",
                                            "Art_French",
                                            "Art_Spanish",
                                            "Art_User",
                                            "Art_BirdBase",
                                            "Art_Kuerzel_BirdBase"}
            ' Each name column is tested for equality with the marker-free input. The conditions
            ' are ORed later, so a hit in any column counts.
            l_Where.Add(equalsSQL.Invoke("tblArten." & SearchColumn, SQLArtbezeichnung))
        Next

        ' Art_Kuerzel is tried only for inputs of 2 to 9 characters after removing markers. A
        ' 12-character name skips it.
        If FormattedArtbezeichnungWithoutAbbr.Length < 10 AndAlso FormattedArtbezeichnungWithoutAbbr.Length > 1 Then
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Kuerzel", SQLArtbezeichnung))
        End If

        'Suche in Artbez_wiss und Artbez_dt durch Umbau der physikal. Abkürzungen
        If FormattedArtbezeichnung.Contains(" sp.") Then
            ' Input with the sp. marker tries both the scientific and the German name in three
            ' forms: with the marker spelled out, fused without a space, and as typed. So "Myotis
            ' sp." tries "Myotis spec.", "Myotisspec" and "Myotis sp.".
            Dim SQLReformatted As String = FormattedArtbezeichnung.Replace("'", "''")
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" sp.", " spec.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" sp.", " spec.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" sp.", "spec")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" sp.", "spec")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted))
        End If

        If FormattedArtbezeichnung.Contains(" ssp.") Then
            ' Same scheme for ssp.: "Parus major ssp." tries "Parus major subsp.", "Parus
            ' majorsubsp" and "Parus major ssp.".
            Dim SQLReformatted As String = FormattedArtbezeichnung.Replace("'", "''")
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" ssp.", " subsp.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" ssp.", " subsp.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" ssp.", "subsp")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" ssp.", "subsp")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted))
        End If

        If FormattedArtbezeichnung.Contains(" ind.") Then
            ' Same scheme for ind.: "Myotis ind." tries "Myotis indet.", "Myotisindet" and "Myotis
            ' ind.".
            Dim SQLReformatted As String = FormattedArtbezeichnung.Replace("'", "''")
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" ind.", " indet.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" ind.", " indet.")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted.Replace(" ind.", "indet")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted.Replace(" ind.", "indet")))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Wissenschaftlich", SQLReformatted))
            l_Where.Add(equalsSQL.Invoke("tblArten.Art_Deutsch", SQLReformatted))
        End If

        'Suche in Artbez_wiss und Art_Subgenus mit angehängtem Autor (vollständige Artbezeichnung)
        If l_eq Then
            ' Both sides lose parentheses, spaces and commas, so input that includes the author
            ' can match the name plus Autor. Example: "Parus major" and "Linnaeus, 1758" give
            ' "ParusmajorLinnaeus1758". Oracle and PostgreSQL concatenate with ||, while the other branch
            ' uses +.
            l_Where.Add("UPPER(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE((tblArten.Art_wissenschaftlich || tblArten.Autor),'(',''),')',''),' ',''),',',''),'Linné','Linnaeus'),'é','e'))=UPPER('" & SQLArtbezeichnungTransformed & "')")
            l_Where.Add("UPPER(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE((tblArten.Art_Subgenus || tblArten.Autor),'(',''),')',''),' ',''),',',''),'Linné','Linnaeus'),'é','e'))=UPPER('" & SQLArtbezeichnungTransformed & "')")
        Else
            l_Where.Add("REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE((tblArten.Art_wissenschaftlich + tblArten.Autor),'(',''),')',''),' ',''),',',''),'Linné','Linnaeus'),'é','e')='" & SQLArtbezeichnungTransformed & "'")
            l_Where.Add("REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE((tblArten.Art_Subgenus + tblArten.Autor),'(',''),')',''),' ',''),',',''),'Linné','Linnaeus'),'é','e')='" & SQLArtbezeichnungTransformed & "'")
        End If

        ' All alternatives are joined with OR inside one pair of parentheses, so the optional
        ' category filter appended below applies to every one of them.
        l_SQL.Append("SELECT ID_Art FROM tblArten WHERE (")
        l_SQL.Append(String.Join(" OR ", l_Where))
        l_SQL.Append(")")

        'Category filter
        If IDKategorie <> clsEnums.eKategorie.Alle Then
            ' The enum is appended as its numeric value.
            l_SQL.Append(" AND tblArten.ID_Kategorie = " & IDKategorie)
        End If

        ' ExecuteScalar returns only the first ID of the result, so when several rows match, the
        ' database's row order decides which one wins. This direct hit is loaded as it is, without
        ' GetValidID_Art, unlike the fallbacks below.
        l_ID = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, l_SQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0)


        If Not l_ID = 0 Then

            ClearData()
            _ID_Art = l_ID
            _GUID_Art = ""
            ReadFromDatabase()
            Return True

        Else

            'Try to search for abbreviated names
            If FormattedArtbezeichnungWithoutAbbr.Length < 6 AndAlso FormattedArtbezeichnungWithoutAbbr.Length > 1 AndAlso FormattedArtbezeichnungWithoutAbbr.Substring(1, 1) = "." Then

                ' This fallback runs only for 2 to 5 characters with a dot at index 1. For
                ' example, "P.m." has 4 characters and '.' at index 1. The input is matched as a
                ' substring of Wert_String in rows with ID_Referenz 64, and the category filter is
                ' not applied here.
                If l_eq Then
                    'Search in the tblArtenDetails for abbreviated names in Wert_String = ID_Referenz 64
                    l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenDetails", "UPPER(Wert_String) LIKE UPPER('%" & SQLArtbezeichnung & "%') AND ID_Referenz=64", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                Else
                    'Search in the tblArtenDetails for abbreviated names in Wert_String = ID_Referenz 64
                    l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenDetails", "Wert_String LIKE '%" & SQLArtbezeichnung & "%' AND ID_Referenz=64", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End If

                If Not l_ID = 0 Then

                    ' IDs found by the fallbacks go through GetValidID_Art before loading.
                    l_ID = _App.NetObjects.Functions.GetValidID_Art(_App, l_ID)

                    ClearData()
                    _ID_Art = l_ID
                    _GUID_Art = ""
                    ReadFromDatabase()
                    Return True

                End If

            End If

            'Suche in Synonyme
            If IsSearchAndereSchreibweise Then

                ' Synonyms are matched as a substring with LIKE, so "major" also matches a synonym
                ' text containing "majoris". With a category set, tblArten is joined in to filter
                ' on ID_Kategorie.
                If IDKategorie = clsEnums.eKategorie.Alle Then

                    If l_eq Then
                        l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenMemos", "UPPER(Synonyme) LIKE UPPER('%" & SQLArtbezeichnung & "%')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Else
                        l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenMemos", "Synonyme LIKE '%" & SQLArtbezeichnung & "%'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    End If
                Else
                    If l_eq Then
                        l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblArtenMemos.ID_Art", "tblArtenMemos INNER JOIN tblArten ON tblArtenMemos.ID_Art = tblArten.ID_Art", "UPPER(Synonyme) LIKE UPPER('%" & SQLArtbezeichnung & "%') AND ID_Kategorie = " & IDKategorie, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Else
                        l_ID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblArtenMemos.ID_Art", "tblArtenMemos INNER JOIN tblArten ON tblArtenMemos.ID_Art = tblArten.ID_Art", "Synonyme LIKE '%" & SQLArtbezeichnung & "%' AND ID_Kategorie = " & IDKategorie, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    End If
                End If

                If l_ID <> 0 Then

                    l_ID = _App.NetObjects.Functions.GetValidID_Art(_App, l_ID)

                    ClearData()
                    _ID_Art = l_ID
                    _GUID_Art = ""
                    ReadFromDatabase()
                    Return True
                End If

            End If

            ' Nothing matched, so the record loaded before this call stays in place.
            Return False

        End If

    End Function
#End Region

End Class
