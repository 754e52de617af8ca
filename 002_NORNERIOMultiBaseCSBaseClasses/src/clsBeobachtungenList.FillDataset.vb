' Builds a database-specific SELECT for the observation list, runs it through the shared access
' layer into _Dataset, and then rewrites the loaded rows in memory so that display columns hold
' text derived from raw ID, date and name columns. The statement text is kept in _LastQueryString
' and the measured time in _LastServerResponseTime, and _RecordsDataset holds the row count.
' Optional columns are detected once before the row loop, and helper columns are dropped only
' after every row has been processed. On Oracle, the flag columns are then rebuilt as Boolean
' columns.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports System.Threading
Imports NORNERIO.Standard.BaseClasses.Modules

Partial Public Class clsBeobachtungenList

#Region "Methoden"

  Private Sub FillDataset()
    Dim sb As New StringBuilder
    Dim SyncFieldList As New Standard.BaseClasses.clsCollection
    Dim WhereSQL As String

    ClearCount()

    ' Without a connection the method returns before _Dataset is assigned, so it keeps whatever it
    ' held before.
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    _LastServerResponseTime = 0    ' damit bei Fehlschlag der Wert zurüch gesetzt wird

    ' These four flag column names are used only in the Oracle branch at the end, where each one
    ' present in the result is rebuilt as a Boolean column.
    SyncFieldList.AddItemsToCollection("Flag_Service", ",")   'Spalte im Papierkorb (PK) in der AutoImport gesetzt wurde
    SyncFieldList.AddItemsToCollection("Flag_Filter", ",")    'Spalte die im PK nach ext. Sync gesetzt wurde
    SyncFieldList.AddItemsToCollection("Flag_Filter_Ort", ",")    'Spalte die im PK nach ext. Sync gesetzt wurde
    SyncFieldList.AddItemsToCollection("Flag_LastImport", ",")    'Spalte, die im PK nach MultiImport oder MultiSync gesetzt wurde

    ' Oracle has no TOP, so the whole statement is wrapped here and closed later with a ROWNUM
    ' filter; this way the limit applies after ORDER BY.
    If ListCount > 0 Then
      Select Case _App.Database.DBMS
        Case eDBMS.eSQLServer
        Case eDBMS.eOracle
          sb.Append("SELECT * FROM (")
      End Select
    End If

    sb.Append("SELECT ")

    ' Row limits by DBMS: Access and SQL Server get "TOP n", SQL Server Compact gets "TOP (n)",
    ' MySQL gets LIMIT at the end and Oracle gets the wrapper; PostgreSQL gets no limit. With
    ' ListCount = 50 on SQL Server the text starts "SELECT TOP 50 "; ListCount of zero or less
    ' adds no limit on any DBMS.
    If ListCount > 0 Then
      Select Case _App.Database.DBMS
        Case eDBMS.eAccess, eDBMS.eSQLServer
          sb.Append("TOP " & ListCount & " ")
        Case eDBMS.eSQLServerCompact
          sb.Append("TOP (" & ListCount & ") ")
        Case eDBMS.ePostGreSQL
      End Select
    End If

    sb.Append(GetFieldsSQL(FilterModus))
    sb.Append(GetJoinSQL(FilterModus))
    ' This runs only on the field and join text built so far, so the WHERE and ORDER BY text
    ' appended afterwards is not affected by it.
    ReplaceAsStatements(sb, _App.Database.OLEDBConnection)

    ' The result is already trimmed, so an empty filter adds no WHERE keyword.
    WhereSQL = GetSQLWhereClause(WhereClause, _FilterModus).Trim

    If WhereSQL.Trim <> "" Then sb.Append(" WHERE " & WhereSQL)
    If _OrderClause.Trim <> "" Then sb.Append(" ORDER BY " & _OrderClause)

    If ListCount > 0 Then
      Select Case _App.Database.DBMS
        Case eDBMS.eMySQL
          sb.Append(" LIMIT " & ListCount)
        Case eDBMS.eOracle
          ' The wrapper gets the alias A and uses ROWNUM < ListCount + 1; with ListCount = 50 this
          ' keeps rows 1 to 50.
          sb.Append(") A WHERE ROWNUM < " & ListCount + 1)
      End Select
    End If

    ' This plain text replacement runs on the finished statement, so WHERE and ORDER BY parts that
    ' qualify columns with "tblDaten." also point to the trash table.
    If _FilterModus = eFilterModus.Papierkorb Then
      sb.Replace("tblDaten.", "tblTrash.")
      sb.Replace("FROM tblDaten", "FROM tblTrash")
    End If

    _LastQueryString = sb.ToString            ' denn kann aus dem Thread heraus ausgewertet werden

    _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _LastQueryString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
    _LastServerResponseTime = _App.NetObjects.Access.LastServerResponseTime

    If _Dataset IsNot Nothing Then
      ' Only the first table of the returned DataSet is read and changed here or below.
      _RecordsDataset = _Dataset.Tables(0).Rows.Count

      ' Indexes 0 to 16 stand for the suffixes 20001 to 20017 (index = suffix - 20001). A flag is
      ' set only when both RLStand and RL columns exist; for example, index 3 checks RLStand20004
      ' and RL20004.
      Dim AddIn_RLStand_Available(16) As Boolean
      Dim AddIn_RL_Available, ExtensionAvailable, DateTextAvailable, TimeAvailable, SexAvailable, AddInFieldAvailable,
        TaxaStatusAvailable, LAEACellAvailable, LAEA1CellAvailable, ArtDeutschAvailable, ArtWissAvailable,
        AutorAvailable, Negativnachweis, NichtKartiert As Boolean

      ' Optional columns are checked once here, so the row loop writes only to columns that are
      ' present. Negativnachweis and NichtKartiert are result columns, not marks for a row.
      With _Dataset.Tables(0).Columns
        ' Support Add-in (Rangliste)
        For Ind As Integer = 0 To 16
          AddIn_RLStand_Available(Ind) = .Contains("RLStand" & (20001 + Ind)) AndAlso .Contains("RL" & (20001 + Ind))
        Next

        ExtensionAvailable = .Contains("Quadrant")
        TimeAvailable = .Contains("Uhrzeit")
        DateTextAvailable = .Contains("DatumText")
        SexAvailable = .Contains("Geschlecht")
        AddInFieldAvailable = .Contains("Erweiterung")
        TaxaStatusAvailable = .Contains("TaxaStatus")
        LAEACellAvailable = .Contains("LAEACellName") AndAlso .Contains("LAEACellCode")
        LAEA1CellAvailable = .Contains("LAEA1CellName") AndAlso .Contains("LAEA1CellCode")
        ArtDeutschAvailable = .Contains("Art_Deutsch")
        ArtWissAvailable = .Contains("Art_Wissenschaftlich")
        AutorAvailable = .Contains("Autor")

        Negativnachweis = .Contains("Negativnachweis")
        NichtKartiert = .Contains("NichtKartiert")
      End With

      For Each DR As DataRow In _Dataset.Tables(0).Rows
        ' X and Y are copied without any check, so every result must contain X, Y, xWGS84 and
        ' yWGS84.
        DR("X") = DR("xWGS84")
        DR("Y") = DR("yWGS84")

        For Ind As Integer = 20001 To 20017
          If AddIn_RLStand_Available(Ind - 20001) Then
            ' A non-blank status is appended in brackets: RL "3" with RLStand "x" becomes "3 (x)".
            ' A blank status leaves RL unchanged.
            If NZ(DR("RLStand" & Ind), "").ToString.Trim <> "" Then
              DR("RL" & Ind) = DR("RL" & Ind) & " (" & NZ(DR("RLStand" & Ind), "").ToString.Trim & ")"
            End If
          End If
        Next


        If ExtensionAvailable Then
          ' MTBQ values 1 to 4 map to compass quadrants; any other value, including a null that
          ' becomes 0, leaves Quadrant as loaded.
          Select Case NZ(DR("MTBQ"), 0)
            Case 1 : DR("Quadrant") = "NW"
            Case 2 : DR("Quadrant") = "NO"
            Case 3 : DR("Quadrant") = "SW"
            Case 4 : DR("Quadrant") = "SO"
          End Select
        End If

        If TimeAvailable Then
          ' The time is taken from the Datum column in 24-hour form; a value that is not a date
          ' clears it.
          If IsDate(DR("Datum")) Then
            DR("Uhrzeit") = CDate(DR("Datum")).ToString("HH:mm")
          Else
            DR("Uhrzeit") = ""
          End If
        End If

        If DateTextAvailable Then
          ' The fallbacks keep the yyyy-MM-dd shape, with unknown parts written as zeros: a Jahr
          ' of Y with Monat 5 gives "Y-05-00", Jahr alone gives "Y-00-00", and neither gives
          ' "0000-00-00".
          If IsDate(DR("Datum")) Then
            DR("DatumText") = CDate(DR("Datum")).ToString("yyyy-MM-dd")
          ElseIf NZ(DR("Monat"), 0) > 0 AndAlso NZ(DR("Jahr"), 0) > 0 Then
            DR("DatumText") = NZ(DR("Jahr"), 0) & "-" & CInt(NZ(DR("Monat"), 0)).ToString("00") & "-00"
          ElseIf NZ(DR("Jahr"), 0) > 0 Then
            DR("DatumText") = NZ(DR("Jahr"), 0) & "-00-00"
          Else
            DR("DatumText") = "0000-00-00"
          End If
        End If

        If SexAvailable Then
          ' Only IDs 1 to 3 are mapped; other values leave Geschlecht as loaded.
          Select Case NZ(DR("ID_Geschlecht"), 0)
            Case 1 : DR("Geschlecht") = "männlich"
            Case 2 : DR("Geschlecht") = "weiblich"
            Case 3 : DR("Geschlecht") = "unbekannt"
          End Select
        End If

        If AddInFieldAvailable Then
          ' A null ID_AddIn becomes 0 before the cast to the enum. The next line blanks the text
          ' when it equals the description of Unbekannt.
          DR("Erweiterung") = GetEnumDescription(CType(CInt(NZ(DR("ID_AddIn"), 0)), eAddInType))
          If DR("Erweiterung") = GetEnumDescription(eAddInType.Unbekannt) Then DR("Erweiterung") = ""
        End If

        If TaxaStatusAvailable Then
          DR("TaxaStatus") = GetEnumDescription(CType(CInt(NZ(DR("ID_TaxaStatus"), 0)), eTaxaStatus))
        End If

        If LAEACellAvailable Then
          ' A null cell code is passed as 0 to the GIS lookup.
          DR("LAEACellName") = _App.NetObjects.GISFunctions.GetLAEA10CellName(CInt(NZ(DR("LAEACellCode"), 0)))
        End If

        If LAEA1CellAvailable Then
          DR("LAEA1CellName") = _App.NetObjects.GISFunctions.GetLAEA1CellName(CInt(NZ(DR("LAEA1CellCode"), 0)))
        End If

        ' The _Negativ helper columns are read here without a check, so the query must always
        ' supply them; the display names get a prefix followed by the helper value.
        If _App.NetObjects.Functions.IsNegativNachweis(CInt(NZ(DR("ID_Art"), 0))) Then
          If ArtDeutschAvailable Then
            DR("Art_Deutsch") = "Kein Nachweis: " & NZ(DR("Art_Deutsch_Negativ"), "")
          End If

          If ArtWissAvailable Then
            DR("Art_Wissenschaftlich") = "Negativnachweis: " & NZ(DR("Art_Wissenschaftlich_Negativ"), "")
          End If

          If AutorAvailable Then
            DR("Autor") = "Negativnachweis: " & NZ(DR("Autor_Negativ"), "")
          End If

          If Negativnachweis Then
            ' Reusing sb is possible because the query text was already copied to
            ' _LastQueryString. Scientific name "A b", author "C" and German name "D" give "A b C
            ' / D"; the German part is added only when it is non-blank and differs from the
            ' scientific name.
            sb.Clear()

            sb.Append(NZ(DR("Art_Wissenschaftlich_Negativ"), ""))
            If NZ(DR("Autor_Negativ"), "").ToString.Trim <> "" Then sb.Append(" " & NZ(DR("Autor_Negativ"), ""))
            If NZ(DR("Art_Deutsch_Negativ"), "").ToString.Trim <> NZ(DR("Art_Wissenschaftlich_Negativ"), "") And NZ(DR("Art_Deutsch_Negativ"), "").ToString.Trim <> "" Then sb.Append(" / " & NZ(DR("Art_Deutsch_Negativ"), ""))

            DR("Negativnachweis") = sb.ToString
          End If
        End If

        ' Nicht kartierte Arten von der Wertesichtbarkeit (Funktion) ausschließen
        If _App.NetObjects.Functions.IsNichtKartiert(CInt(NZ(DR("ID_Art"), 0))) Then
          ' Same pattern as the negative-record block, but it uses the _NKartiert helper columns,
          ' which also must always be present in the result.
          If ArtDeutschAvailable Then
            DR("Art_Deutsch") = "Nicht kartierte Art: " & NZ(DR("Art_Deutsch_NKartiert"), "")
          End If

          If ArtWissAvailable Then
            DR("Art_Wissenschaftlich") = "Nicht kartierte Art: " & NZ(DR("Art_Wissenschaftlich_NKartiert"), "")
          End If

          If AutorAvailable Then
            DR("Autor") = "Nicht kartierte Art: " & NZ(DR("Autor_NKartiert"), "")
          End If

          If NichtKartiert Then
            sb.Clear()

            sb.Append(NZ(DR("Art_Wissenschaftlich_NKartiert"), ""))
            If NZ(DR("Autor_NKartiert"), "").ToString.Trim <> "" Then sb.Append(" " & NZ(DR("Autor_NKartiert"), ""))
            If NZ(DR("Art_Deutsch_NKartiert"), "").ToString.Trim <> NZ(DR("Art_Wissenschaftlich_NKartiert"), "") And NZ(DR("Art_Deutsch_NKartiert"), "").ToString.Trim <> "" Then sb.Append(" / " & NZ(DR("Art_Deutsch_NKartiert"), ""))

            DR("NichtKartiert") = sb.ToString
          End If

        End If

        ' Nicht eingepflegte Arten von der Wertesichtbarkeit (Funktion) ausschließen
        If _App.NetObjects.Functions.IsDummyArt(CInt(NZ(DR("ID_Art"), 0))) Then
          ' The three species checks are independent, so a row that matches more than one ends
          ' with the text written by the last matching block.
          If ArtDeutschAvailable Then
            DR("Art_Deutsch") = "Nicht eingepflegte Art: " & NZ(DR("DummyArt"), "")
          End If

          If ArtWissAvailable Then
            DR("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & NZ(DR("DummyArt"), "")
          End If
        End If

      Next

      ' The bookmark column is added empty; this method writes no values into it.
      If CBool(IsFieldInclude("Lesezeichen")) Then _Dataset.Tables(0).Columns.Add("Lesezeichen", Type.GetType("System.Boolean"))

      'Spalte entfernen, da Sie hier nur als Ersatzfeld benötigt wird
      _Dataset.Tables(0).Columns.Remove("Art_Wissenschaftlich_NKartiert")
      ' DataColumnCollection.Remove throws when the named column is absent, so these helper
      ' columns must come from every query; they are removed only after the row loop has used
      ' them.
      _Dataset.Tables(0).Columns.Remove("Autor_NKartiert")
      _Dataset.Tables(0).Columns.Remove("Art_Deutsch_NKartiert")
      _Dataset.Tables(0).Columns.Remove("Art_Wissenschaftlich_Negativ")
      _Dataset.Tables(0).Columns.Remove("Autor_Negativ")
      _Dataset.Tables(0).Columns.Remove("Art_Deutsch_Negativ")
      'DummyArt wird in ACCESS als Ersatzfeld benötigt
      If _App.Database.DBMS <> eDBMS.eAccess Then
        ' On Access, DummyArt is always kept. On other DBMS it is kept only when the field list
        ' asks for it.
        If Not IsFieldInclude("DummyArt") Then _Dataset.Tables(0).Columns.Remove("DummyArt")
      End If

      ' Here the DBMS is detected again from the connection object, not read from
      ' _App.Database.DBMS as above.
      Select Case ClsGlobalFunctions.DBMS(_App.Database.OLEDBConnection)
        Case eDBMS.eOracle
          ' Im Papierkorb (PK) wurde bei Aktionen, vor der Programmversion 5.2.x, die aufgeführten Flag-Spalten, welche im PK als boolean vorliegen, im Papierkorb (PK) immer auf False und in der 
          ' aktiven TBL auf True gesetzt, sobald ein Datensatz aus dem PK wiederhergestellt wurde.
          ' Die Spalten "Flag_Filter" in der tbl "tblDaten" wurden durch Oracle falsch übertragen (als 'N' bzw. 'Y' statt 0 bzw. 1), da diese char 1 sind.
          ' Aber die Spalten-Property in Oracle nicht einzel auf boolean umgestellt werden kann wird hier die Konvertierung in der Übertragung durchgeführt.
          ' Da Oracle ein Boolean  als Char(1) übergibt, kann das Ergebnis nicht direkt in_Dataset.Tables(0).Rows(DRC)(CompColumnNameIntern) übertragen werden. Besser wäre es, wenn Oracle in der
          ' Übetragung der Boolean als "True/ False" übergeben würde (dann lies sich eine 1 zu 1 Übertragung realisieren (->!!Diese Funktion funktionioert nur mit einer Objekviariable vom Typ Boolean!!)
          For Ind As Integer = 0 To SyncFieldList.Count - 1
            Dim ColumnNameIntern As String = SyncFieldList(Ind)
            If _Dataset.Tables(0).Columns.Contains(ColumnNameIntern) Then
              ' The loaded column is renamed with a _DB suffix so that a new Boolean column can
              ' take its original name; the new column is added at the end, so the column order
              ' changes.
              _Dataset.Tables(0).Columns.Item(ColumnNameIntern).ColumnName = ColumnNameIntern & "_DB"
              _Dataset.Tables(0).Columns.Add(ColumnNameIntern, Type.GetType("System.Boolean"))
            End If
          Next
          For Each DR As DataRow In _Dataset.Tables(0).Rows
            For Ind As Integer = 0 To SyncFieldList.Count - 1
              Dim ColumnNameIntern As String = SyncFieldList(Ind)
              Dim CompColumnNameIntern As String = ColumnNameIntern & "_DB"
              If _Dataset.Tables(0).Columns.Contains(CompColumnNameIntern) Then
                ' Any non-zero value becomes True; null becomes 0 through NZ and so becomes False.
                DR.Item(ColumnNameIntern) = IIf(NZ(DR(CompColumnNameIntern), 0) <> 0, True, False)
              End If
            Next
          Next
          For Ind As Integer = 0 To SyncFieldList.Count - 1
            Dim CompColumnNameIntern As String = SyncFieldList(Ind) & "_DB"
            If _Dataset.Tables(0).Columns.Contains(CompColumnNameIntern) Then
              ' After conversion, the _DB copies are removed so that only the Boolean columns
              ' remain.
              _Dataset.Tables(0).Columns.Remove(CompColumnNameIntern)
            End If
          Next
        Case eDBMS.ePostGreSQL
          ' Noch keine Erkenntnisse vorhanden
      End Select

    End If
  End Sub

#End Region ' Methoden

End Class
