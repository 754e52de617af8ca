' Holds one Zentrale code together with growing lists of alias and Verweis codes, and answers ring
' and ring-series queries limited to those codes. Setting Zentrale clears both lists and seeds
' them with the new code, so aliases and Verweis codes have to be set afterwards. Every query
' method builds an SQL IN list through Zentrale_Alias_InSQL and runs DCount, DLookup or GetDataset
' on the application's connection and transaction. Each of them returns False or an empty string,
' without touching the database, while GUID_Zentrale is blank. Ringserien is loaded lazily and
' cached until ResetRingserien clears it.
Imports NORNERIO.Standard.BaseClasses

Public Class clsBirdBaseZentrale


#Region "Properties"
  ''' <summary>
  ''' Supplies the DBMS type, connection, transaction, timeout and the DCount/DLookup helpers that
  ''' every query method uses; it is set by the constructor and dereferenced without a check.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' Entries are trimmed, upper-case and free of duplicates; both lists are cleared whenever
  ''' Zentrale is set and grow through the Alias/Verweis setters and the Add functions.
  ''' </summary>
  Private _ZentralenList_Alias As New System.Collections.Generic.List(Of String)
  Private _ZentralenList_Verweis As New System.Collections.Generic.List(Of String)

  ''' <summary>
  ''' Nothing means not loaded yet; the Ringserien getter treats that as the signal to query.
  ''' </summary>
  Private _Ringserien As System.Collections.Generic.List(Of String) = Nothing
  Public Overloads ReadOnly Property Ringserien As System.Collections.Generic.List(Of String)
    Get
      ' Loads on the first read after construction or ResetRingserien; later reads return the same
      ' list without querying.
      If _Ringserien Is Nothing Then FillRingserien()
      Return _Ringserien
    End Get
  End Property

  ''' <summary>
  ''' Returns the stored list itself, not a copy, so callers that modify it, Zentrale_Alias_InSQL
  ''' included, change this object's state.
  ''' </summary>
  Public ReadOnly Property Zentrale_Alias_List() As System.Collections.Generic.List(Of String)
    Get
      Return _ZentralenList_Alias
    End Get
  End Property
  Public ReadOnly Property Zentrale_Verweis_List() As System.Collections.Generic.List(Of String)
    Get
      Return _ZentralenList_Verweis
    End Get
  End Property
  ''' <summary>
  ''' Builds a new list on each read: aliases first, then any Verweis entries not already present,
  ''' e.g. aliases DER,DEW and Verweis DEW,DEH give DER,DEW,DEH.
  ''' </summary>
  Public ReadOnly Property Zentrale_Alias_And_Verweis_List() As System.Collections.Generic.List(Of String)
    Get
      Dim retValue As New System.Collections.Generic.List(Of String)
      For Each item As String In _ZentralenList_Alias
        If retValue.Contains(item.Trim.ToUpper) Then Continue For
        retValue.Add(item.Trim.ToUpper)
      Next
      For Each item As String In _ZentralenList_Verweis
        If retValue.Contains(item.Trim.ToUpper) Then Continue For
        retValue.Add(item.Trim.ToUpper)
      Next
      Return retValue
    End Get
  End Property

  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
    End Set
  End Property

  Private _GUID_Zentrale As String = ""
  ''' <summary>
  ''' The getter passes the raw value through FormatGUID_Std, so the blank checks in the query
  ''' methods test this formatted value.
  ''' </summary>
  Public Overloads Property GUID_Zentrale() As String
    Get
      Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Zentrale)
    End Get
    Set(ByVal value As String)
      _GUID_Zentrale = value
    End Set
  End Property

  Private _Zentrale As String = ""
  Public Overloads Property Zentrale() As String
    Get
      Return _Zentrale
    End Get
    Set(ByVal value As String)
      ' Order matters: this clears both lists and seeds them with the new code, so aliases or
      ' Verweis codes set before Zentrale are lost.
      _Zentrale = value.Trim.ToUpper
      _ZentralenList_Verweis.Clear()
      _ZentralenList_Alias.Clear()
      AddZentraleVerweis(value)
      AddZentraleAlias(value)
    End Set
  End Property

  Private _Zentrale_Alias As String = ""
  Public Overloads Property Zentrale_Alias() As String
    Get
      Return _Zentrale_Alias
    End Get
    Set(ByVal value As String)
      ' Adds to the alias list without removing an alias set earlier, so repeated sets accumulate
      ' until Zentrale is set again.
      _Zentrale_Alias = value.Trim.ToUpper
      AddZentraleAlias(value)
    End Set
  End Property

  Private _Zentrale_Verweis As String = ""
  Public Overloads Property Zentrale_Verweis() As String
    Get
      Return _Zentrale_Verweis
    End Get
    Set(ByVal value As String)
      _Zentrale_Verweis = value.Trim.ToUpper
      AddZentraleVerweis(value)
    End Set
  End Property

  Private _Zentrale_Valid As String = ""
  Public Overloads Property Zentrale_Valid() As String
    Get
      Return _Zentrale_Valid
    End Get
    Set(ByVal value As String)
      _Zentrale_Valid = value.Trim.ToUpper
    End Set
  End Property

  Private _IsAktuell As Boolean = False
  Public Overloads Property IsAktuell() As Boolean
    Get
      Return _IsAktuell
    End Get
    Set(ByVal value As Boolean)
      _IsAktuell = value
    End Set
  End Property

  Private _Name As String = ""
  Public Overloads Property Name() As String
    Get
      ' Stored exactly as given; trimming happens only on read.
      Return _Name.Trim
    End Get
    Set(ByVal value As String)
      _Name = value
    End Set
  End Property

  Private _Euring As String = ""
  Public Overloads Property Euring() As String
    Get
      Return _Euring.Trim.ToUpper
    End Get
    Set(ByVal value As String)
      _Euring = value.Trim.ToUpper
    End Set
  End Property

  Private _IsHomeZentrale As Boolean = False
  Public Property IsHomeZentrale() As Boolean
    Get
      Return _IsHomeZentrale
    End Get
    Set(ByVal value As Boolean)
      _IsHomeZentrale = value
    End Set
  End Property
#End Region
#Region "Constructor"
  ''' <summary>
  ''' Only the application is required; Zentrale and GUID_Zentrale start empty, so the query methods
  ''' return False or an empty string until they are set.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    Me.Application = Application
  End Sub
#End Region
#Region "Dispose"
  ''' <summary>
  ''' After this both lists are Nothing, and the Add functions, list properties and InSQL functions
  ''' fail on them, so the object must not be used again.
  ''' </summary>
  Public Sub Dispose()
    _ZentralenList_Alias = Nothing
    _ZentralenList_Verweis = Nothing
  End Sub
#End Region

#Region "AddZentraleVerweis"
  ''' <summary>
  ''' Returns True only when the code was actually added; blank input and codes already present
  ''' after Trim and ToUpper (e.g. ' der ' when DER is listed) return False.
  ''' </summary>
  Public Function AddZentraleAlias(ByVal Zentrale As String) As Boolean
    If Zentrale.Trim = "" Then Return False
    If _ZentralenList_Alias.Contains(Zentrale.Trim.ToUpper) Then Return False
    _ZentralenList_Alias.Add(Zentrale.Trim.ToUpper)
    Return True
  End Function

  Public Function AddZentraleVerweis(ByVal Zentrale As String) As Boolean
    If Zentrale.Trim = "" Then Return False
    If _ZentralenList_Verweis.Contains(Zentrale.Trim.ToUpper) Then Return False
    _ZentralenList_Verweis.Add(Zentrale.Trim.ToUpper)
    Return True
  End Function
#End Region
#Region "IsRingValid"
  ''' <summary>
  ''' Valid means a tblRinge row joined to its series exists under one of this Zentrale's alias
  ''' codes; no such row, or a blank GUID_Zentrale, gives False.
  ''' </summary>
  Public Function IsRingValid(ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
    If GUID_Zentrale.Trim = "" Then Return False
    If GetGUIDRing(Ringserie, Ringnummer) = "" Then Return False
    Return True
  End Function
#End Region
#Region "IsRingValidByGUIDRingserie"
  Public Function IsRingValidByGUIDRingserie(ByVal GUID_Ringserie As String, ByVal Ringnummer As String) As Boolean
    If GUID_Zentrale.Trim = "" Then Return False
    If GetGUIDRingByGUIDRingserie(GUID_Ringserie, Ringnummer) = "" Then Return False
    Return True
  End Function
#End Region
#Region "IsRingUsedBeringung"
  ''' <summary>
  ''' Returns True as soon as any of three counts is positive: ringing or reringing records in
  ''' tblDaten, the same in tblTrash, or a reringing or entered alias in tblRingnummerAlias; the
  ''' remaining counts are skipped once one matches.
  ''' </summary>
  Public Function IsRingUsedBeringung(ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
    If GUID_Zentrale.Trim = "" Then Return False
    Dim tmp As String = Zentrale_Alias_InSQL(True)
    Select Case _App.Database.DBMS
      ' Oracle and PostgreSQL get UPPER on both sides of each comparison, while other systems
      ' compare the plain columns; inputs go through LIKE, so % and _ in them act as wildcards.
      Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Zentrale) IN (" & tmp & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie) & "') AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer) & "') AND ID_FundTyp IN (" & clsEnums.eFundTyp.Beringung & "," & clsEnums.eFundTyp.Umberingung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Zentrale) IN (" & tmp & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie) & "') AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer) & "') AND ID_FundTyp IN (" & clsEnums.eFundTyp.Beringung & "," & clsEnums.eFundTyp.Umberingung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingnummerAlias", "UPPER(Alias_Zentrale) IN (" & tmp & ") AND UPPER(Alias_Ringserie) LIKE UPPER('" & SqlText(Ringserie) & "') AND UPPER(Alias_Ringnummer) LIKE UPPER('" & SqlText(Ringnummer) & "') AND ID_AliasTyp IN (" & clsEnums.eAliasTyp.Umberingung & "," & clsEnums.eAliasTyp.EingetraeneAlias & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
      Case Else
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Zentrale IN (" & tmp & ") AND Ringserie LIKE '" & SqlText(Ringserie) & "' AND Ringnummer LIKE '" & SqlText(Ringnummer) & "' AND ID_FundTyp IN (" & clsEnums.eFundTyp.Beringung & "," & clsEnums.eFundTyp.Umberingung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Zentrale IN (" & tmp & ") AND Ringserie LIKE '" & SqlText(Ringserie) & "' AND Ringnummer LIKE '" & SqlText(Ringnummer) & "' AND ID_FundTyp IN (" & clsEnums.eFundTyp.Beringung & "," & clsEnums.eFundTyp.Umberingung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingnummerAlias", "Alias_Zentrale IN (" & tmp & ") AND Alias_Ringserie LIKE '" & SqlText(Ringserie) & "' AND Alias_Ringnummer LIKE '" & SqlText(Ringnummer) & "' AND ID_AliasTyp IN (" & clsEnums.eAliasTyp.Umberingung & "," & clsEnums.eAliasTyp.EingetraeneAlias & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
    End Select
    Return False
  End Function
#End Region
#Region "IsRingUsed"
  ''' <summary>
  ''' The same search as IsRingUsedBeringung but without the record-type filter and without
  ''' tblRingnummerAlias, so any record of the ring in tblDaten or tblTrash counts.
  ''' </summary>
  Public Function IsRingUsed(ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
    If GUID_Zentrale.Trim = "" Then Return False
    Dim tmp As String = Zentrale_Alias_InSQL(True)
    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Zentrale) IN (" & tmp & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie) & "') AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer) & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Zentrale) IN (" & tmp & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie) & "') AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer) & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
      Case Else
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Zentrale IN (" & tmp & ") AND Ringserie LIKE '" & SqlText(Ringserie) & "' AND Ringnummer LIKE '" & SqlText(Ringnummer) & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Zentrale IN (" & tmp & ") AND Ringserie LIKE '" & SqlText(Ringserie) & "' AND Ringnummer LIKE '" & SqlText(Ringnummer) & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
    End Select
    Return False
  End Function

#End Region
#Region "Zentrale_Alias_InSQL"
  ''' <summary>
  ''' Produces a quoted, comma-separated list for an SQL IN clause, e.g. aliases DER and DEW give
  ''' 'DER','DEW'; an empty list gives an empty string.
  ''' </summary>
  Public Function Zentrale_Alias_InSQL(ByVal AddZentrale As Boolean) As String
    Dim sqllist As New System.Text.StringBuilder
    Dim tmpList As System.Collections.Generic.List(Of String) = Zentrale_Alias_List
    ' tmpList is the stored alias list, so with AddZentrale True the Zentrale code is appended to
    ' it permanently; since the Zentrale setter already adds that code, this usually changes
    ' nothing.
    If Not tmpList.Contains(_Zentrale) And AddZentrale Then
      tmpList.Add(_Zentrale)
    End If
    For Each item As String In tmpList
      If sqllist.Length > 0 Then sqllist.Append(",")
      sqllist.Append("'" & SqlText(item.Trim.ToUpper) & "'")
    Next
    Return sqllist.ToString
  End Function


  Public Function Zentrale_Verweis_InSQL(ByVal AddZentrale As Boolean) As String
    Dim sqllist As New System.Text.StringBuilder
    Dim tmpList As System.Collections.Generic.List(Of String) = Zentrale_Verweis_List
    ' As in Zentrale_Alias_InSQL, this appends to the stored Verweis list itself.
    If Not tmpList.Contains(_Zentrale) And AddZentrale Then
      tmpList.Add(_Zentrale)
    End If
    For Each item As String In tmpList
      If sqllist.Length > 0 Then sqllist.Append(",")
      sqllist.Append("'" & SqlText(item.Trim.ToUpper) & "'")
    Next
    Return sqllist.ToString
  End Function

  Public Function Zentrale_Alias_And_Verweis_InSQL(ByVal AddZentrale As Boolean) As String
    Dim sqllist As New System.Text.StringBuilder
    Dim tmpList As System.Collections.Generic.List(Of String) = Zentrale_Alias_And_Verweis_List
    ' Here tmpList is a new list built by the property, so the added code does not persist.
    If Not tmpList.Contains(_Zentrale) And AddZentrale Then
      tmpList.Add(_Zentrale)
    End If
    For Each item As String In tmpList
      If sqllist.Length > 0 Then sqllist.Append(",")
      sqllist.Append("'" & SqlText(item.Trim.ToUpper) & "'")
    Next
    Return sqllist.ToString
  End Function

  ''' <summary>
  ''' Doubles single quotes so the value stays inside its SQL string literal, e.g. O'X becomes O''X;
  ''' Nothing is returned unchanged.
  ''' </summary>
  Private Shared Function SqlText(ByVal value As String) As String
    If value Is Nothing Then Return value
    Return value.Replace("'", "''")
  End Function


#End Region

#Region "RltRinge"
  ''' <summary>
  ''' Looks up the ring's GUID by series GUID and ring number within this Zentrale's alias codes;
  ''' FormatGUID renders the series GUID as a literal for the current connection.
  ''' </summary>
  Public Function GetGUIDRingByGUIDRingserie(ByVal GUID_Ringserie As String, ByVal Ringnummer As String) As String
    Dim sql As New System.Text.StringBuilder
    If GUID_Zentrale.Trim = "" Then Return ""

    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
        sql.Append("UPPER(Zentrale) IN (" & Zentrale_Alias_InSQL(True) & ") AND tblRinge.GUID_Ringserie=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer.Trim) & "')")
      Case Else
        sql.Append("Zentrale IN (" & Zentrale_Alias_InSQL(True) & ") AND tblRinge.GUID_Ringserie=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND Ringnummer LIKE '" & SqlText(Ringnummer.Trim) & "'")
    End Select


    ' NZ turns a database null into an empty string, so a missing row yields ""; a found value is
    ' reformatted with the same FormatGUID call used in the filter.
    Dim retValue As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ring", "tblRinge INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie", sql.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
    If retValue.Trim = "" Then Return ""
    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(retValue, _App.Database.OLEDBConnection, ",", True)
  End Function

  ''' <summary>
  ''' The same lookup keyed by series text instead of GUID; the series is trimmed and upper-cased
  ''' before matching, while the ring number is only trimmed.
  ''' </summary>
  Public Function GetGUIDRing(ByVal Ringserie As String, ByVal Ringnummer As String) As String
    Dim sql As New System.Text.StringBuilder
    If GUID_Zentrale.Trim = "" Then Return ""


    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
        sql.Append("UPPER(Zentrale) IN (" & Zentrale_Alias_InSQL(True) & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie.Trim.ToUpper) & "') AND UPPER(Ringnummer) LIKE UPPER('" & SqlText(Ringnummer.Trim) & "')")
      Case Else
        sql.Append("Zentrale IN (" & Zentrale_Alias_InSQL(True) & ") AND Ringserie LIKE '" & SqlText(Ringserie.Trim.ToUpper) & "' AND Ringnummer LIKE '" & SqlText(Ringnummer.Trim) & "'")
    End Select

    Dim retValue As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ring", "tblRinge INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie", sql.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
    If retValue.Trim = "" Then Return ""
    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(retValue, _App.Database.OLEDBConnection, ",", True)
  End Function

#End Region
#Region "RltRingserie"
  ''' <summary>
  ''' Returns the series GUID for the given text within this Zentrale, or "" when nothing matches or
  ''' GUID_Zentrale is blank.
  ''' </summary>
  Public Function GetGUIDRingserie(ByVal Ringserie As String) As String
    Dim sql As New System.Text.StringBuilder
    If GUID_Zentrale.Trim = "" Then Return ""


    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
        sql.Append("UPPER(Zentrale) IN (" & Zentrale_Alias_InSQL(True) & ") AND UPPER(Ringserie) LIKE UPPER('" & SqlText(Ringserie.Trim.ToUpper) & "')")
      Case Else
        sql.Append("Zentrale IN (" & Zentrale_Alias_InSQL(True) & ") AND Ringserie LIKE '" & SqlText(Ringserie.Trim.ToUpper) & "'")
    End Select

    Dim retValue As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien", sql.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
    If retValue.Trim = "" Then Return ""
    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(retValue, _App.Database.OLEDBConnection, ",", True)
  End Function

  Public Function GetRingserie(ByVal GUID_Ringserie As String) As String
    Dim sql As New System.Text.StringBuilder
    If GUID_Zentrale.Trim = "" Then Return ""

    ' Unlike the other lookups, this filter has no Oracle/PostgreSQL branch, so Zentrale is
    ' compared without UPPER on every DBMS.
    sql.Append("Zentrale IN (" & Zentrale_Alias_InSQL(True) & ") AND GUID_Ringserie=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True))
    ' The result is trimmed and upper-cased; no matching row gives "".
    Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringserie", "tblRingserien", sql.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim.ToUpper
  End Function
#End Region

  ''' <summary>
  ''' Clears the cache so the next Ringserien read queries again, for instance after series or alias
  ''' codes have changed.
  ''' </summary>
  Public Sub ResetRingserien()
    _Ringserien = Nothing
  End Sub

  Private Sub FillRingserien()
    ' The list is assigned before the query runs, so if the query throws, the cache stays an empty
    ' list and is not reloaded until ResetRingserien.
    _Ringserien = New System.Collections.Generic.List(Of String)
    Dim lenFunc As String = "LEN"
    ' Oracle and PostgreSQL name the string-length function LENGTH; every other DBMS gets LEN.
    If _App.Database.DBMS = Enums.eDBMS.eOracle OrElse _App.Database.DBMS = Enums.eDBMS.ePostGreSQL Then lenFunc = "LENGTH"
    ' Ordering by length descending puts the longest series first, e.g. ABC before AB.
    Dim ds As System.Data.DataSet = _App.Database.GetDataset("SELECT Ringserie AS Ringserie FROM tblRingserien WHERE Zentrale IN (" & Zentrale_Alias_InSQL(True) & ") ORDER BY " & lenFunc & "(Ringserie) DESC")
    For Each row As System.Data.DataRow In ds.Tables(0).Rows
      ' Null series values become empty strings instead of being skipped.
      _Ringserien.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Item("Ringserie"), "")))
    Next
  End Sub
End Class
