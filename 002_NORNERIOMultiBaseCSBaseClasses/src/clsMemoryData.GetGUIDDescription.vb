' Keeps in-memory lookup caches in front of database queries, each keyed by the data type name
' plus the requested value. GetGUID turns a name into a formatted GUID from one of five tables,
' skipping rows with Flag_Deleted set. GetDescription and GetBirdBase turn a numeric ID into a
' text column. Each method checks its own dictionary first (_DataTable, _DataTable_Description or
' _DataTable_BirdBase). On a miss it runs a DLookup on the application's shared OLE DB connection
' and transaction, then stores the result, including an empty one, so the next call with the same
' key does not reach the database.
Option Explicit On
Option Strict On
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Imports NORNERIO.MultiBaseCS.BaseClasses.clsMemoryData


Partial Public Class clsMemoryData

#Region "Fields"
#End Region

#Region "GUID"
    ''' <summary>
    ''' Resolves a name for one of the types Beobachter, Herkunft, Sammlung, Atlas or Ort to its
    ''' GUID. The cache key folds the value by trimming and lowercasing it, so for Herkunft the
    ''' inputs " ABC " and "abc" both map to "Herkunft_abc" and share one cached GUID.
    ''' </summary>
    Public Function GetGUID(ByVal MemoryDataType As eMemoryDataType, ByVal Value As String) As String
        ' Each branch below builds this same key again, so the ContainsKey test and the later Add
        ' stay consistent only while all of them use the identical expression.
        If _DataTable.ContainsKey(MemoryDataType.ToString & "_" & Value.Trim.ToLower) = True Then
            Return _DataTable(MemoryDataType.ToString & "_" & Value.Trim.ToLower)
        Else
            Dim strGUID As String
            ' Only the five cases below query anything; any other type falls through to the final
            ' Return "" without being cached.
            Select Case MemoryDataType
                Case eMemoryDataType.Beobachter
                    ' A blank or whitespace-only name returns "" before any query and leaves the
                    ' cache untouched.
                    If Value.Trim = "" Then Return ""
                    ' PostgreSQL's LIKE is case-sensitive, so that branch wraps both the column
                    ' and the formatted value in UPPER. Other DBMS values get a plain LIKE and
                    ' depend on the database's own collation for case handling.
                    Select Case Application.Database.DBMS
                        Case eDBMS.ePostGreSQL
                            ' NZ with a default of "" turns a missing lookup result into an empty
                            ' string, so strGUID is never Nothing when it is trimmed below.
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "UPPER(Beobachter) LIKE UPPER(" & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & ") AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "Beobachter LIKE " & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & " AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End Select

                    ' Only a found GUID is passed through FormatGUID_Std. A not-found result stays
                    ' "" and is still cached by the Add below, so repeated calls with an unknown
                    ' name skip the database.
                    If strGUID.Trim <> "" Then
                        strGUID = FormatGUID_Std(strGUID)
                    End If

                    ' Dictionary.Add throws on a duplicate key. It is safe here only because the
                    ' ContainsKey check at the top found the key absent in this same call.
                    _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, strGUID)
                    Return strGUID
                Case eMemoryDataType.Herkunft
                    If Value.Trim = "" Then Return ""
                    Select Case Application.Database.DBMS
                        Case eDBMS.ePostGreSQL
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Herkunft", "tblHerkunft", "UPPER(Herkunft) LIKE UPPER(" & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & ") AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Herkunft", "tblHerkunft", "Herkunft LIKE " & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & " AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End Select

                    If strGUID.Trim <> "" Then
                        strGUID = FormatGUID_Std(strGUID)
                    End If
                    ' Same key shape as the top check, so the next GetGUID for this Herkunft name
                    ' is answered from memory.
                    _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, strGUID)
                    Return strGUID
                Case eMemoryDataType.Sammlung
                    If Value.Trim = "" Then Return ""
                    Select Case Application.Database.DBMS
                        Case eDBMS.ePostGreSQL
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "UPPER(Sammlung) LIKE UPPER(" & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & ") AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "Sammlung LIKE " & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & " AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End Select

                    If strGUID.Trim <> "" Then
                        strGUID = FormatGUID_Std(strGUID)
                    End If
                    _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, strGUID)
                    Return strGUID
                Case eMemoryDataType.Atlas
                    If Value.Trim = "" Then Return ""
                    Select Case Application.Database.DBMS
                        Case eDBMS.ePostGreSQL
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Atlas", "tblAtlas", "UPPER(Atlas) LIKE UPPER(" & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & ") AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Atlas", "tblAtlas", "Atlas LIKE " & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & " AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End Select

                    If strGUID.Trim <> "" Then
                        strGUID = FormatGUID_Std(strGUID)
                    End If
                    _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, strGUID)
                    Return strGUID
                ' Unlike the other four types, places are looked up in tblGeometrie and matched on
                ' the Ortsbezeichnung column. GUID_Ort is the column returned.
                Case eMemoryDataType.Ort
                    If Value.Trim = "" Then Return ""
                    Select Case Application.Database.DBMS
                        Case eDBMS.ePostGreSQL
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "UPPER(Ortsbezeichnung) LIKE UPPER(" & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & ") AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            strGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Ortsbezeichnung LIKE " & FormatValue(Value, True, False, "", Application.Database.DBMS, False, False, False) & " AND Flag_Deleted=0", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End Select

                    If strGUID.Trim <> "" Then
                        strGUID = FormatGUID_Std(strGUID)
                    End If
                    _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, strGUID)
                    Return strGUID
            End Select

            ' Reached only for types without a case above. The empty result is not stored.
            Return ""
        End If
    End Function

#End Region

#Region "Werte"
    ''' <summary>
    ''' Returns a description text for a numeric ID. Here the key is not trimmed or lowercased, so
    ''' different spellings of the same ID are cached as separate entries.
    ''' </summary>
    Public Function GetDescription(ByVal MemoryDataType As eMemoryDataType, ByVal KeyValue As String) As String
        If _DataTable_Description.ContainsKey(MemoryDataType.ToString & "_" & KeyValue.ToString) = True Then
            Return _DataTable_Description(MemoryDataType.ToString & "_" & KeyValue.ToString)
        Else
            Dim strValue As String = ""
            Select Case MemoryDataType
                Case eMemoryDataType.GeometrieZusatzinfo
                    ' The ID is concatenated unquoted into the WHERE clause, so each case checks
                    ' IsNumber first. A non-numeric key returns "" and is not cached.
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kriterium_Info", "tblGeometrieZusatzinfo", "ID_Zusatzinfo=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.UserFields
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Description", "tblUserFields", "ID_UF=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.UserRefList
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Description", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                ' GeometrieReferenzen and LRTArtenListe read a column named Beschreibung, while
                ' the user list types read Description.
                Case eMemoryDataType.GeometrieReferenzen
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Beschreibung", "tblGeometrieReferenzen", "ID_Referenz=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.LRTArtenListe
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Beschreibung", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                ' All of these reference-list types run the exact query used for UserRefList,
                ' against tblUserRefList by ID_URef. Because the cache key includes the type name,
                ' the same ID asked for as FundTyp and as Anrede is queried and stored twice.
                Case eMemoryDataType.FundTyp, eMemoryDataType.GenauigkeitAnzahl, eMemoryDataType.GenauigkeitDatum, eMemoryDataType.BStatus1, eMemoryDataType.Brutstatus, eMemoryDataType.BStatus3, eMemoryDataType.BStatus4, _
                    eMemoryDataType.SonderkennzeichenArt, eMemoryDataType.SonderkennzeichenInhalt, eMemoryDataType.Fundzustand, eMemoryDataType.Fundursache, eMemoryDataType.Fundstatus, eMemoryDataType.AliasTyp, _
                    eMemoryDataType.Verweistyp, eMemoryDataType.Nachweissicherheit, eMemoryDataType.Anrede, eMemoryDataType.AnzahlTyp, eMemoryDataType.VerifikationRingnummer
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Description", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                ' Unsupported types return "" without touching the cache, so strValue is stored
                ' only after a real lookup.
                Case Else
                    Return ""
            End Select
            ' Empty descriptions, from a missing row or a null column turned into "" by NZ, are
            ' cached as well and never re-queried for this key.
            _DataTable_Description.Add(MemoryDataType.ToString & "_" & KeyValue.ToString, strValue)
            Return strValue
        End If
    End Function
#End Region


#Region "BirdBase"
    ''' <summary>
    ''' Returns the BirdBase column of tblUserRefList for a numeric ID, cached in its own dictionary
    ''' under the same unfolded key scheme as GetDescription. The declared return type is Object,
    ''' but every value this method stores or returns is a String.
    ''' </summary>
    Public Function GetBirdBase(ByVal MemoryDataType As eMemoryDataType, ByVal KeyValue As String) As Object
        If _DataTable_BirdBase.ContainsKey(MemoryDataType.ToString & "_" & KeyValue.ToString) = True Then
            Return _DataTable_BirdBase(MemoryDataType.ToString & "_" & KeyValue.ToString)
        Else
            Dim strValue As String = ""
            Select Case MemoryDataType

                ' Only UserRefList and the reference-list types in the next case are supported.
                ' Both run the identical query, so the type mainly decides which cache key is
                ' used.
                Case eMemoryDataType.UserRefList
                    ' Non-numeric IDs return "" uncached, because the value would otherwise be
                    ' spliced into the WHERE clause as raw text.
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "BirdBase", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.FundTyp, eMemoryDataType.GenauigkeitAnzahl, eMemoryDataType.GenauigkeitDatum, eMemoryDataType.BStatus1, eMemoryDataType.Brutstatus, eMemoryDataType.BStatus3, eMemoryDataType.BStatus4, _
                    eMemoryDataType.SonderkennzeichenArt, eMemoryDataType.SonderkennzeichenInhalt, eMemoryDataType.Fundzustand, eMemoryDataType.Fundursache, eMemoryDataType.Fundstatus, eMemoryDataType.AliasTyp, _
                    eMemoryDataType.Verweistyp, eMemoryDataType.Nachweissicherheit, eMemoryDataType.Anrede, eMemoryDataType.AnzahlTyp, eMemoryDataType.VerifikationRingnummer
                    If IsNumber(KeyValue) = False Then Return ""
                    strValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "BirdBase", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                ' Types other than the user reference lists have no BirdBase lookup and return ""
                ' without caching.
                Case Else
                    Return ""
            End Select
            ' Add relies on the earlier ContainsKey miss, and an empty BirdBase value is cached
            ' just like a found one.
            _DataTable_BirdBase.Add(MemoryDataType.ToString & "_" & KeyValue.ToString, strValue)
            Return strValue
        End If
    End Function
#End Region

End Class
