' Fills this class's cached value lists from the Access database, using the shared OLEDB
' connection, command timeout and transaction from DataBase. Each Add routine clears its
' collection before querying, so calling it again replaces the old contents instead of appending
' to them. Several routines query only when a given field exists, which leaves their list empty on
' databases without that field. AddDeletedArten merges the results of seven queries into one
' dictionary that maps old Art IDs to new ones. GetReplaceItemsSQL only builds query text for a
' caller to run.
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text

Partial Public Class clsDataMaintenance


#Region "Properties"
#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Builds two lists from tblDetails: distinct Wert values with ID_UF=6 go to _Geprueft_Von, and
  ''' those with ID_UF=110 go to _Geprueft_Am. Each query is gated on a field of tblDaten, not of
  ''' tblDetails, so a missing tblDaten field skips its list even if tblDetails has matching rows.
  ''' </summary>
  Private Sub AddGeprueft()
    Dim ds As DataSet
    Dim r As DataRow

    ' Both lists are cleared first, so when either field is absent its list ends up empty rather
    ' than keeping values from an earlier call.
    _Geprueft_Am.Clear()
    _Geprueft_Von.Clear()

    If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblDaten", "Geprueft_Info", Nothing) Then
      ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                             "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE ID_UF=6",
                                             DataBase.CommandTimeOut,
                                             False,
                                             DataBase.OLEDBTransaction,
                                             True,
                                             0)

      ' A Nothing dataset leaves the list empty without raising an error.
      If Not ds Is Nothing Then
        For Each r In ds.Tables(0).Rows
          ' NZ turns a database null into an empty string, so a null Wert adds an empty entry to
          ' the list.
          _Geprueft_Von.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Wert"), "")))
        Next
      End If
    End If

    If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblDaten", "Datum_GeprueftAm", Nothing) Then
      ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                             "SELECT DISTINCT(Wert) AS Wert FROM tblDetails WHERE ID_UF=110",
                                             DataBase.CommandTimeOut,
                                             False,
                                             DataBase.OLEDBTransaction,
                                             True,
                                             0)

      If Not ds Is Nothing Then
        For Each r In ds.Tables(0).Rows
          ' Only values that IsDate accepts after trimming are kept, and they are stored as the
          ' trimmed text, not as dates; for example " 2020-02-01 " is stored as "2020-02-01",
          ' while a non-date text is skipped.
          If Not IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Wert"), "").ToString().Trim()) Then
          Else
            _Geprueft_Am.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Wert"), "").ToString().Trim())
          End If
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' Fills _Erfassungsnamen only when both tblDatenZusatz and tblDaten have an Erfassungsname
  ''' field, but the values are read from tblDatenZusatz alone.
  ''' </summary>
  Private Sub AddErfassungsnamen()
    Dim ds As DataSet
    Dim r As DataRow

    _Erfassungsnamen.Clear()

    If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblDatenZusatz", "Erfassungsname", Nothing) Then
      If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblDaten", "Erfassungsname", Nothing) Then
        ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                               "SELECT DISTINCT(Erfassungsname) AS Erfassungsname FROM tblDatenZusatz",
                                               DataBase.CommandTimeOut,
                                               False,
                                               DataBase.OLEDBTransaction,
                                               True,
                                               0)

        If Not ds Is Nothing Then
          For Each r In ds.Tables(0).Rows
            _Erfassungsnamen.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Erfassungsname"), "")))
          Next
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Grouping by both Wert and ID_Kategorie gives one row per distinct pair, so MIN simply returns
  ''' the group's own values. The same Wert used in two categories produces two entries. Rows
  ''' carrying the placeholder text '- keine Auswahl -' are excluded.
  ''' </summary>
  Private Sub AddNegativData()
    Dim tDs As DataSet = Nothing
    Dim r As DataRow
    Dim nd As udtNegativData

    _NegativData.Clear()
    tDs = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                     "SELECT MIN(Wert) AS Wert, MIN(ID_Kategorie) AS ID_Kategorie FROM tblDetails " +
                                     "INNER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten " +
                                     "WHERE ID_UF=4 AND Wert <> '- keine Auswahl -' " +
                                     "GROUP BY Wert, ID_Kategorie",
                                     DataBase.CommandTimeOut,
                                     False,
                                     DataBase.OLEDBTransaction,
                                     True,
                                     0)

    ' The list was cleared above, so a failed query leaves it empty.
    If tDs Is Nothing Then Return
    For Each r In tDs.Tables(0).Rows
      nd = New udtNegativData()
      nd.Negativnachweis = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Wert"), ""))
      ' A null category becomes 0 instead of failing the CInt conversion.
      nd.ID_Kategorie = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Kategorie"), 0))

      _NegativData.Add(nd)
    Next
  End Sub

  ''' <summary>
  ''' Collects each distinct non-null Anzahl of tblDaten as a string; because the SQL excludes
  ''' nulls, the NZ fallback to an empty string does not come into play for these rows.
  ''' </summary>
  Private Sub AddAnzahlValues()
    Dim ds As DataSet
    Dim r As DataRow

    _AnzahlValues.Clear()

    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection,
                                           "SELECT DISTINCT(Anzahl) AS Anzahl FROM tblDaten WHERE NOT Anzahl IS NULL",
                                           DataBase.CommandTimeOut,
                                           False,
                                           DataBase.OLEDBTransaction,
                                           True,
                                           0)

    For Each r In ds.Tables(0).Rows
      _AnzahlValues.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("Anzahl"), "")))
    Next
  End Sub

  ''' <summary>
  ''' Each of the seven queries reads tblDeletedArten rows with Flag_Deleted=0 whose ID_Art_Old is
  ''' used by one column of another table. Rows come sorted by ID_Version, then ID_Art_Old. Because
  ''' an old ID is added only if it is not yet a key, the first mapping seen wins: the lowest
  ''' ID_Version within a query, and any earlier query over later ones. For example, if old ID 12
  ''' maps to 30 in version 1 and to 45 in version 2, the result is 12→30.
  ''' </summary>
  Private Sub AddDeletedArten()
    Dim r As System.Data.DataRow
    Dim ds As System.Data.DataSet

    _DeleteArten.Clear()
    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art FROM tblDaten) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      ' NZ maps a null ID_Art_Old to key 0 and a null ID_Art_New to value 0, so every null old ID
      ' collapses into the single key 0.
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ' Same lookup for IDs referenced through ID_Art_Negativnachweis; keys already added by the
    ' previous query are not overwritten.
    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art_Negativnachweis FROM tblDaten) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art_NichtKartiert FROM tblDaten) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ' Draws from tblTrash as well as from live data, so IDs that appear only in trashed rows also
    ' get a mapping.
    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art FROM tblTrash) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art FROM tblArtengruppenMapping) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art FROM tblLiteraturMapping) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next

    ' Only tblGeometrie rows with Flag_Deleted=0 contribute their ID_Art_FFH_BFN.
    ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDeletedArten WHERE " +
                                           "ID_Art_Old IN (SELECT DISTINCT ID_Art_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0) AND " +
                                           "Flag_Deleted=0 ORDER BY ID_Version, ID_Art_Old", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

    For Each r In ds.Tables(0).Rows
      If _DeleteArten.ContainsKey(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0))) = False Then
        _DeleteArten.Add(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_Old"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r("ID_Art_New"), 0)))
      End If
    Next
  End Sub

  ''' <summary>
  ''' Builds a query that joins ReplaceTableName twice, under the aliases ReplaceTableName + "Join"
  ''' and ReplaceTableName + "Replace". It returns each distinct FieldName value whose referenced
  ''' row has Flag_Deleted=1 and a non-null GUID_Replace that points to a row present in the same
  ''' table. For example, with ReplaceTableName "R" and ReplaceTableGUIDField "G", the aliases are
  ''' RJoin and RReplace, and the condition is RJoin.GUID_Replace=RReplace.G.
  ''' </summary>
  Private Function GetReplaceItemsSQL(ByVal TableName As String,
                                      ByVal FieldName As String,
                                      ByVal ReplaceTableName As String,
                                      ByVal ReplaceTableGUIDField As String,
                                      Optional ByVal AdditionalWhereClause As String = "") As String
    Dim sql As StringBuilder

    sql = New StringBuilder()
    sql.Append("SELECT DISTINCT " + TableName + "." + FieldName + " AS " + FieldName + ", ")
    sql.Append(ReplaceTableName + "Join.GUID_Replace AS GUID_Replace, ")
    ' GUID_ReplaceCheck returns the replacement row's own key, so a caller can see that the target
    ' exists.
    sql.Append(ReplaceTableName + "Replace." + ReplaceTableGUIDField + " AS GUID_ReplaceCheck ")
    sql.Append("FROM " + TableName + " ")
    sql.Append("INNER JOIN " + ReplaceTableName + " " + ReplaceTableName + "Join ON " + TableName + "." + FieldName + "=")
    sql.Append(ReplaceTableName + "Join." + ReplaceTableGUIDField + " ")
    ' The WHERE clause below requires equality with the outer-joined column, so rows with no
    ' matching replacement row are dropped, just as an inner join would drop them.
    sql.Append("LEFT OUTER JOIN " + ReplaceTableName + " " + ReplaceTableName + "Replace ")
    sql.Append("ON " + ReplaceTableName + "Join.GUID_Replace=")
    sql.Append(ReplaceTableName + "Replace." + ReplaceTableGUIDField + " ")
    sql.Append("WHERE " + ReplaceTableName + "Join.Flag_Deleted=1 AND NOT ")
    sql.Append(ReplaceTableName + "Join.GUID_Replace IS NULL AND ")
    sql.Append(ReplaceTableName + "Join.GUID_Replace=" + ReplaceTableName + "Replace." + ReplaceTableGUIDField)
    ' A clause that is empty or only whitespace is ignored. Any other clause is inserted verbatim
    ' in parentheses, so an OR inside it stays grouped and is combined by AND with the conditions
    ' above.
    If (Not AdditionalWhereClause.Trim() = "") Then
      sql.Append(" AND (" + AdditionalWhereClause + ")")
    End If

    Return sql.ToString()
  End Function

#End Region

#Region "Public Methods"

#End Region

End Class
