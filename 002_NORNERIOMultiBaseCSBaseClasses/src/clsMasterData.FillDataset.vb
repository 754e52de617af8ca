' Builds a SELECT statement for the kind of master data held in _Type, runs it on the
' application's database connection and stores the result in _Dataset for display. Each case of
' the main Select Case appends a column list, hands it to ReplaceAsStatements, cuts the trailing
' comma where there is one, and then appends the FROM/JOIN/WHERE text from GetSQLPart(_SQLFilter)
' plus an ORDER BY. For the species cases, the join flags _IsJoinArtenMemos, _IsJoinArtenTypen and
' _IsJoinArtenSecundum must be set before GetSQLPart runs, because that call reads them. After the
' query, type-specific passes reshape rows in place, such as merging Red List columns, decoding
' stored user rights or adding WMS/WMTS rows from in-memory providers. A final flag-field pass
' runs only for SQL Server and Access.
Imports GMap.NET.MapProviders


Partial Public Class clsMasterData

#Region "Funktionen"

#Region "Private"

  ''' <summary>
  ''' Die Methode fuellt das Dataset mit dem entsprechenden SQL-Ausdruck
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub FillDataset()

    ' One builder collects the whole statement. It stays empty when _Type matches no case below,
    ' and that empty text is what later raises the "Die SQL-Abfrage ist leer." exception.
    Dim SQL As New System.Text.StringBuilder

    ' The field lists are filled lazily on first use, standard fields first and then all fields.
    ' The detail-field block below tests _AllFields.Contains, so it needs this list filled before
    ' any species query is built.
    If Me._AllFields.Count = 0 Then
      Call SetStdFields()
      Call SetAllFields()
    End If


    ' Column names collected here are passed at the end to UpdateDataBaseFlagFields, for SQL
    ' Server and Access only. The group names match the aliases given to Flag_1 to Flag_7 in
    ' several cases below, and further entries cover visibility, synchronisation and other yes/no
    ' columns.
    Dim List_NoDisplayFields As New Generic.List(Of String)
    List_NoDisplayFields.Add("Sichtbar")
    List_NoDisplayFields.Add("Amphibien/Reptilien")
    List_NoDisplayFields.Add("Fische")
    List_NoDisplayFields.Add("Säugetiere")
    List_NoDisplayFields.Add("Vögel")
    List_NoDisplayFields.Add("Wirbellose")
    List_NoDisplayFields.Add("Pflanzen")
    List_NoDisplayFields.Add("Pilze")
    List_NoDisplayFields.Add("Zitat geprüft")
    List_NoDisplayFields.Add("BatBase")
    List_NoDisplayFields.Add("BirdBase")
    List_NoDisplayFields.Add("Synchronisation")
    List_NoDisplayFields.Add("Aktuell")
    List_NoDisplayFields.Add("Heimatzentrale")
    List_NoDisplayFields.Add("OnlineAuskunft")
    List_NoDisplayFields.Add("eMail_OnlineAuskunft")
    List_NoDisplayFields.Add("Listenbegrenzung")
    List_NoDisplayFields.Add("UseTransparent")
    List_NoDisplayFields.Add("InvertedAxisY")
    ' Only Beobachter adds an extra name, "Kontakt", to the list. The Herkunft branch is empty and
    ' adds nothing, so Herkunft gets the shared list unchanged.
    Select Case Me._Type
      Case clsEnums.eMasterData.Beobachter
        List_NoDisplayFields.Add("Kontakt")
      Case clsEnums.eMasterData.Herkunft

    End Select


    '#########################################################################################################################
    '#########################################################################################################################
    ' Beim Erstellen des SQL-Statements die entsprechenden Tabellen auf NONE setzen!
    ' Nur die benötigten werden in GetSQLPart() als Join gebraucht oder zurückgesetzt, falls sie doch nicht verwendet werden.
    '#########################################################################################################################
    '#########################################################################################################################
    Select Case Me._Type
      ' All seven species groups and AlleArten share one query shape. They differ only in the
      ' ID_Kategorie filter appended after GetSQLPart, and AlleArten gets no category filter at
      ' all.
      Case clsEnums.eMasterData.Amphibien_Reptilien, _
           clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, _
           clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, _
           clsEnums.eMasterData.AlleArten

        ' The three join flags are reset on every build of this query. A flag left set by an
        ' earlier call with other columns would otherwise keep adding a join that the new column
        ' list no longer needs.
        Me._IsJoinArtenMemos = False
        Me._IsJoinArtenTypen = False
        Me._IsJoinArtenSecundum = False

        ' These base columns are always selected for species, whatever extra fields were chosen.
        ' ID_TaxaStatus, Art_Wissenschaftlich and Autor are read again by the post-processing loop
        ' after the query has run.
        SQL.Append("SELECT tblArten.Flag_visible AS Sichtbar, tblArten.ID_Art AS ID_Art, tblArten.ID_Kategorie AS ID_Kategorie, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Subgenus, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, ")
        SQL.Append("tblArtengruppen.Gruppe AS Gruppe, tblArtengruppen.Gruppe_Wiss AS Gruppe_Wiss, tblArten.Art_User AS Art_User, tblArten.SystemCode AS SystemCode, tblArten.ID_ArtenTyp AS ID_ArtenTyp, tblArten.ID_TaxaStatus AS ID_TaxaStatus,")

        ' Each requested extra field adds at most one column, plus one more for Red List columns
        ' when the RLStand option is on. Names that match no case add nothing. A name that appears
        ' twice in the collection would add its column twice.
        For Each klf As String In Me._AdditionalFields.Collection
          ' The name is normalised before matching, and the case labels are lower-cased the same
          ' way at run time. For example, "RL20016 (Deutschland)" loses "(Deutschland)", becomes
          ' "rl20016 " and then "rl20016", which hits the RL20016 case.
          Select Case klf.Replace("(Deutschland)", "").ToLower.Trim
            Case "Kategorie".ToLower.Trim
              SQL.Append("tblKategorie.Kategorie AS Kategorie,")
            Case "SysCode".ToLower.Trim
              SQL.Append("tblArten.SysCode AS SysCode,")
            Case "wwSysCode".ToLower.Trim
              SQL.Append("tblArten.wwSysCode AS wwSysCode,")
            Case "Art_Wissenschaftlich_Valid".ToLower.Trim
              ' The valid-name columns come from tblArtenParent, so GetSQLPart has to provide that
              ' alias. Their values are overwritten per row by the TaxaStatus rules in the
              ' post-processing loop.
              SQL.Append("tblArtenParent.Art_Wissenschaftlich AS Art_Wissenschaftlich_Valid,")
            Case "Autor_Valid".ToLower.Trim
              SQL.Append("tblArtenParent.Autor AS Autor_Valid,")
            Case "Art_Kuerzel".ToLower.Trim
              SQL.Append("tblArten.Art_Kuerzel AS Art_Kuerzel,")
            Case "Art_Kuerzel_BirdBase".ToLower.Trim
              SQL.Append("tblArten.Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase,")
            Case "Art_German".ToLower.Trim
              SQL.Append("tblArten.Art_German AS Art_German,")
            Case "Art_English".ToLower.Trim
              SQL.Append("tblArten.Art_English AS Art_English,")
            Case "Art_French".ToLower.Trim
              SQL.Append("tblArten.Art_French AS Art_French,")
            Case "Art_Spanish".ToLower.Trim
              SQL.Append("tblArten.Art_Spanish AS Art_Spanish,")
            Case "Art_BirdBase".ToLower.Trim
              SQL.Append("tblArten.Art_BirdBase AS Art_BirdBase,")
            Case "Synonyme".ToLower.Trim
              ' Any column from tblArtenMemos sets the memo join flag. Without the flag,
              ' GetSQLPart would have no reason to join that table, and the query would name a
              ' table it does not contain.
              SQL.Append("tblArtenMemos.Synonyme AS Synonyme,")
              Me._IsJoinArtenMemos = True
            Case "FFH".ToLower.Trim
              SQL.Append("tblArten.FFH AS FFH,")
            Case "Bemerkung".ToLower.Trim
              SQL.Append("tblArtenMemos.Bemerkung AS Bemerkung,")
              Me._IsJoinArtenMemos = True
            Case "Euring".ToLower.Trim
              SQL.Append("tblArten.Euring AS Euring,")
            Case "Code_EU".ToLower.Trim
              SQL.Append("tblArten.Code_EU AS Code_EU,")
            Case "BfN_Code".ToLower.Trim
              SQL.Append("tblArten.BfN_Code AS BfN_Code,")
            Case "EUNomen".ToLower.Trim
              SQL.Append("tblArten.EUNomen AS EUNomen,")
            Case "BNatSchG".ToLower.Trim
              SQL.Append("tblArten.BNatSchG AS BNatSchG,")
            Case "RL20001".ToLower.Trim
              SQL.Append("tblArten.RL20001 AS RL20001,")
              ' The RLStand companion column is added only when the view option is on. The
              ' post-processing loop checks that the column exists before it merges it into the RL
              ' value, so both option states give a valid table.
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20001 AS RLStand20001,")
            Case "RL20002".ToLower.Trim
              SQL.Append("tblArten.RL20002 AS RL20002,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20002 AS RLStand20002,")
            Case "RL20003".ToLower.Trim
              SQL.Append("tblArten.RL20003 AS RL20003,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20003 AS RLStand20003,")
            Case "RL20004".ToLower.Trim
              SQL.Append("tblArten.RL20004 AS RL20004,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20004 AS RLStand20004,")
            Case "RL20005".ToLower.Trim
              SQL.Append("tblArten.RL20005 AS RL20005,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20005 AS RLStand20005,")
            Case "RL20006".ToLower.Trim
              SQL.Append("tblArten.RL20006 AS RL20006,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20006 AS RLStand20006,")
            Case "RL20007".ToLower.Trim
              SQL.Append("tblArten.RL20007 AS RL20007,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20007 AS RLStand20007,")
            Case "RL20008".ToLower.Trim
              SQL.Append("tblArten.RL20008 AS RL20008,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20008 AS RLStand20008,")
            Case "RL20009".ToLower.Trim
              SQL.Append("tblArten.RL20009 AS RL20009,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20009 AS RLStand20009,")
            Case "RL20010".ToLower.Trim
              SQL.Append("tblArten.RL20010 AS RL20010,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20010 AS RLStand20010,")
            Case "RL20011".ToLower.Trim
              SQL.Append("tblArten.RL20011 AS RL20011,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20011 AS RLStand20011,")
            Case "RL20012".ToLower.Trim
              SQL.Append("tblArten.RL20012 AS RL20012,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20012 AS RLStand20012,")
            Case "RL20013".ToLower.Trim
              SQL.Append("tblArten.RL20013 AS RL20013,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20013 AS RLStand20013,")
            Case "RL20014".ToLower.Trim
              SQL.Append("tblArten.RL20014 AS RL20014,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20014 AS RLStand20014,")
            Case "RL20015".ToLower.Trim
              SQL.Append("tblArten.RL20015 AS RL20015,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20015 AS RLStand20015,")
            Case "RL20016".ToLower.Trim
              SQL.Append("tblArten.RL20016 AS RL20016,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20016 AS RLStand20016,")
            Case "RL20017".ToLower.Trim
              SQL.Append("tblArten.RL20017 AS RL20017,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20017 AS RLStand20017,")
            Case "ASB_BemerkungTaxonomie".ToLower.Trim
              SQL.Append("tblArtenMemos.BemerkungTaxonomie AS ASB_BemerkungTaxonomie,")
              Me._IsJoinArtenMemos = True
            Case "ASB_Erscheinung".ToLower.Trim
              SQL.Append("tblArtenMemos.Erscheinung AS ASB_Erscheinung,")
              Me._IsJoinArtenMemos = True
            Case "ASB_BiologieOekologie".ToLower.Trim
              SQL.Append("tblArtenMemos.BiologieOekologie AS ASB_BiologieOekologie,")
              Me._IsJoinArtenMemos = True
            Case "ASB_VerbreitungHerkunft".ToLower.Trim
              SQL.Append("tblArtenMemos.VerbreitungHerkunft AS ASB_VerbreitungHerkunft,")
              Me._IsJoinArtenMemos = True
            ' The ArtenTyp text comes from a joined table, so the flag set here tells GetSQLPart
            ' to add that join. The Secundum column below works the same way with its own flag.
            Case "ArtenTyp".ToLower.Trim
              SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp,")
              Me._IsJoinArtenTypen = True
            Case "Secundum".ToLower.Trim
              SQL.Append("tblArtenSecundum.Secundum AS Secundum,")
              Me._IsJoinArtenSecundum = True
            Case "TaxaStatus".ToLower.Trim
              ' TaxaStatus is selected as an empty string so the result has a string column. The
              ' post-processing loop fills it with the enum description of ID_TaxaStatus.
              SQL.Append("'' AS TaxaStatus,")
          End Select

        Next

        ' Detail fields come from the rows of _DatasetDetailFields. When that dataset is Nothing,
        ' the whole block is skipped and no ASB_ detail columns are added.
        If Me._DatasetDetailFields Is Nothing = False Then
          For Each RowDetailField As System.Data.DataRow In Me._DatasetDetailFields.Tables(0).Rows
            ' A detail row counts only when its Bundesland is 0, Deutschland, or the federal state
            ' configured for the application. Rows for any other federal state are ignored.
            If RowDetailField.Item("Bundesland") = 0 Or RowDetailField.Item("Bundesland") = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Or RowDetailField.Item("Bundesland") = Me._App.System.Bundesland Then

              Dim FieldName As String = ""
              Dim Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
              ' The column name encodes the scope of the value. For example, ID_Referenz 12 with
              ' Bundesland Deutschland gives "ASB_12_20016" and queries the Deutschland value.
              ' Rows with 0 or the configured state give "ASB_12" and query the configured state's
              ' value.
              If RowDetailField.Item("Bundesland") = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then
                FieldName = "ASB_" & RowDetailField.Item("ID_Referenz") & "_20016"
                Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
              Else
                FieldName = "ASB_" & RowDetailField.Item("ID_Referenz")
                Bundesland = Me._App.System.Bundesland
              End If

              ' A detail column is built only when its name is both requested and known to
              ' _AllFields. An ID_ValueTyp outside 1 to 5 adds nothing.
              If Me._AdditionalFields.Contains(FieldName) And Me._AllFields.Contains(FieldName) Then
                ' Each detail column is a scalar subquery keyed on the current species, the
                ' federal state and the reference. The federal-state enum is written into the SQL
                ' text as its underlying number.
                Select Case RowDetailField.Item("ID_ValueTyp")
                  Case 1
                    Select Case Me._App.NetObjects.Access.DBMS(Me._App.Database.OLEDBConnection)
                      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        SQL.Append("(SELECT MIN(Wert_Bit) FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        SQL.Append("(SELECT MIN(Wert_Bit) FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite
                        ' On MySQL and SQLite, the bit value is cast to INT for MIN and cast back
                        ' to BIT. The other two systems apply MIN to Wert_Bit directly.
                        SQL.Append("(SELECT CAST(MIN(CAST(Wert_Bit AS INT)) AS BIT) FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                    End Select
                  Case 2
                    ' MIN reduces several matching detail rows to one value. With no matching row,
                    ' the subquery yields NULL for that species.
                    SQL.Append("(SELECT MIN(Wert_Long) FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                  Case 3
                    SQL.Append("(SELECT MIN(Wert_String) FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                  Case 4
                    ' The memo subquery has no aggregate, so it needs at most one matching detail
                    ' row per species, state and reference. It is skipped for Access and when no
                    ' connection exists, and then no column is added.
                    If Me._App.Database.OLEDBConnection Is Nothing = False Then
                      Select Case Me._App.NetObjects.Access.DBMS(Me._App.Database.OLEDBConnection)
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        Case Else
                          SQL.Append("(SELECT Wert_Memo FROM tblArtenDetails WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                      End Select
                    End If
                  Case 5
                    ' For reference-type details, the stored Wert_Long is looked up in
                    ' tblArtenDetailReferenz and its Referenz text is returned. The outer join
                    ' yields NULL text when the id has no match.
                    SQL.Append("(SELECT Referenz FROM tblArtenDetails LEFT OUTER JOIN tblArtenDetailReferenz ON tblArtenDetails.Wert_Long=tblArtenDetailReferenz.ID_ArtenDetailReferenz WHERE ID_Art=tblArten.ID_Art AND ID_Bundesland=" & Bundesland & " AND tblArtenDetails.ID_Referenz=" & RowDetailField.Item("ID_Referenz") & ") AS '" & FieldName & "',")
                End Select
              End If
            End If
          Next
        End If


        ' The filter text can name joined tables even when no such column was selected. A plain
        ' substring test on the table name switches the matching join on, so a filter on
        ' tblArtenMemos.Bemerkung still gets its join.
        If Me._SQLFilter.Contains("tblArtenMemos") Then Me._IsJoinArtenMemos = True
        If Me._SQLFilter.Contains("tblArtenTyp") Then Me._IsJoinArtenTypen = True
        If Me._SQLFilter.Contains("tblArtenSecundum") Then Me._IsJoinArtenSecundum = True

        ' The rewrite runs while the column list still ends in a comma. The cut that follows then
        ' removes the last character of the rewritten text.
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        ' Every species branch above ends its last fragment with a comma, so dropping exactly one
        ' character leaves a valid column list before FROM.
        SQL.Remove(SQL.Length - 1, 1)
        ' GetSQLPart reads the join flags set above, so those flags must be final before this
        ' call. The category filters below start with " AND ", so they rely on the returned text
        ' ending in a WHERE condition.
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        ' The category ids follow the same order as the group columns Flag_1 to Flag_7 elsewhere:
        ' Amphibien_Reptilien is 1 and Pilze is 7. AlleArten has no case here and returns every
        ' category.
        Select Case Me._Type
          Case clsEnums.eMasterData.Amphibien_Reptilien
            SQL.Append(" AND tblArten.ID_Kategorie=1")
          Case clsEnums.eMasterData.Fische
            SQL.Append(" AND tblArten.ID_Kategorie=2")
          Case clsEnums.eMasterData.Saeugetiere
            SQL.Append(" AND tblArten.ID_Kategorie=3")
          Case clsEnums.eMasterData.Voegel
            SQL.Append(" AND tblArten.ID_Kategorie=4")
          Case clsEnums.eMasterData.Wirbellose
            SQL.Append(" AND tblArten.ID_Kategorie=5")
          Case clsEnums.eMasterData.Pflanzen
            SQL.Append(" AND tblArten.ID_Kategorie=6")
          Case clsEnums.eMasterData.Pilze
            SQL.Append(" AND tblArten.ID_Kategorie=7")
        End Select
        ' Ordering by ID_Art gives a stable row order. The species-group query further below uses
        ' the same order.
        SQL.Append(" ORDER BY tblArten.ID_Art")

      ' The group query has a fixed column list. The Kategorie name comes from tblKategorie, so
      ' GetSQLPart has to join that table for this type.
      Case clsEnums.eMasterData.Artengruppe
        SQL.Append("SELECT tblArtengruppen.ID_Gruppe AS ID_Gruppe,tblArtengruppen.Gruppe AS Gruppe,tblArtengruppen.Gruppe_wiss AS Gruppe_wiss,tblArtengruppen.ID_Kategorie AS ID_Kategorie,")
        SQL.Append("tblKategorie.Kategorie AS 'Kategorie',")
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblArtengruppen.ID_Gruppe")


      Case clsEnums.eMasterData.SpezielleArtengruppe

        ' The column form depends on DBMS(). MySQL gets a fully aggregated select list, while
        ' every other system uses plain columns with a correlated count.
        Select Case DBMS()
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
            ' In the MySQL form, each column is wrapped in MIN or COUNT. Flag_Visible is cast to
            ' INT so MIN can be applied, and "Anzahl Arten" counts the mapping rows joined to each
            ' group.
            SQL.Append("SELECT MIN(CAST(tblSpezielleArtengruppen.Flag_Visible AS INT)) AS 'Sichtbar', MIN(tblSpezielleArtengruppen.ID_SpezielleGruppe) AS 'ID_SpezielleGruppe', ")
            SQL.Append("MIN(tblSpezielleArtengruppen.Artengruppe) AS 'Gruppe', MIN(tblKategorie.Kategorie) AS 'Kategorie', COUNT(tblArtengruppenMapping.ID_Art) AS 'Anzahl Arten',")
          Case Else
            SQL.Append("SELECT tblSpezielleArtengruppen.Flag_Visible AS 'Sichtbar', tblSpezielleArtengruppen.ID_SpezielleGruppe AS 'ID_SpezielleGruppe', tblSpezielleArtengruppen.Artengruppe AS 'Gruppe', ")
            SQL.Append("tblKategorie.Kategorie AS 'Kategorie',")
            ' The correlated subquery counts the mapping rows whose ID_SpezielleGruppe equals the
            ' current group. A group without mapped species shows 0.
            SQL.Append("(SELECT COUNT(*) FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe = tblSpezielleArtengruppen.ID_SpezielleGruppe) AS 'Anzahl Arten',")
        End Select

        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblSpezielleArtengruppen.ID_SpezielleGruppe")

      ' Atlas rows take Offizielles Element from tblOffiziellesElement. Flag_Service is aliased
      ' Synchronisation, which is one of the names in the flag-field list.
      Case clsEnums.eMasterData.Atlas
        SQL.Append("SELECT tblAtlas.Flag_Visible AS 'Sichtbar',tblAtlas.GUID_Atlas AS 'GUID_Atlas',tblAtlas.Atlas AS 'Atlas',tblAtlas.Zeitraum AS 'Zeitraum',tblAtlas.Herausgeber AS 'Herausgeber',tblAtlas.Erscheinungsjahr AS 'Erscheinungsjahr',")
        SQL.Append("tblAtlas.Autor AS 'Autor',tblAtlas.Bemerkung AS 'Bemerkung',tblAtlas.ISBN,tblAtlas.Methodik AS 'Methodik',tblAtlas.ExternalKey AS 'ExternalKey',")
        SQL.Append("tblOffiziellesElement.ItemValue AS 'Offizielles Element',tblAtlas.Flag_Service AS 'Synchronisation',tblAtlas.ID_Owner AS ID_Owner,")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)
        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblAtlas.ID_Atlas")
      ' User-defined statements show ID_TableType as read. The post-processing pass adds a
      ' readable Tabelle column derived from it.
      Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement

        SQL.Append("SELECT tblUserSQL.ID_SQL,tblUserSQL.ID_TableType AS 'ID_TableType',tblUserSQL.SQLName AS 'Bezeichnung',tblUserSQL.Description AS 'Beschreibung',tblUserSQL.SQLStatement AS 'SQL-Statement',")
        ' User id and user name are added on every system except Access. On Access the statement
        ' has no Benutzer column.
        Select Case DBMS()
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
          Case Else
            SQL.Append("tblUserSQL.ID_User AS 'ID_User',tblUser.UserName AS 'Benutzer',")
        End Select


        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblUserSQL.ID_SQL")

      ' Observers are read from tblBeobachter together with joined lookup texts. Personentyp is
      ' selected as an empty string and filled per row after the query from ID_Personentyp.
      Case clsEnums.eMasterData.Beobachter
        SQL.Append("SELECT tblBeobachter.Flag_Visible AS Sichtbar,tblBeobachter.GUID_Beobachter AS GUID_Beobachter,tblBeobachter.Beobachter AS 'Beobachter/Bestimmer/Behörde',tblBeobachter.Flag_Service AS Synchronisation,")
        SQL.Append("tblBeobachter.Bemerkung AS Bemerkung, tblBeobachter.Vorname AS Vorname, tblBeobachter.Nachname AS Nachname,tblBeobachter.PLZ,tblBeobachter.Ort AS Ort,tblBeobachter.Flag_OnlineAuskunft AS OnlineAuskunft,tblBeobachter.Flag_eMail_OnlineAuskunft AS eMail_OnlineAuskunft,")
        SQL.Append("tblBeobachter.Strasse AS Straße,tblBeobachter.Telefon AS Telefon,tblBeobachter.Mobil AS Mobiltelefon,tblBeobachter.eMail AS 'E-Mail',tblBeobachter.ID_Personentyp AS ID_Personentyp,'' AS Personentyp,tblBeobachter.Region AS Region,tblBeobachter.ExternalKey AS 'ExternalKey',")
        SQL.Append("tblBeobachter.ID_Sprache AS ID_Sprache, tblBeobachter.Geburtsdatum AS Geburtsdatum, tblBeobachter.Institution AS Institution, tblBeobachter.AdresseAlternativ AS 'Alternative Adresse',tblBeobachter.ID_Anrede AS ID_Anrede,tblBeobachter.ID_Owner AS ID_Owner,")
        SQL.Append("tblOffiziellesElement.ItemValue AS 'Offizielles Element',tblAenderungsschutz.ItemValue AS Änderungsschutz,")
        ' This switch uses _App.Database.DBMS, not the DBMS() call used elsewhere. The four listed
        ' systems get the edition-specific and lookup columns, and any other value adds none.
        Select Case Me._App.Database.DBMS

          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
            ' The edition test comes first. The BirdBase edition gets its ringer columns, and only
            ' other editions get the BatBase block, so the two blocks never appear together.
            If Me._App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
              SQL.Append("tblBeobachter.Code_Beringer AS 'BirdBase: Beringernummer', tblBeringerStatus.ItemValue AS 'BirdBase: Beringer-Status',")
              SQL.Append("tblBeringerAktivitaet.ItemValue AS 'BirdBase: Aktivität', tblBeringerMitteilungen.ItemValue AS 'BirdBase: Mitteilungen',")
              SQL.Append("tblBeobachterVerweis.Beobachter AS 'BirdBase: Verweis', tblBeobachter.Arten AS 'BirdBase: Arten', tblBeobachter.Software AS 'BirdBase: Informationen',")
              SQL.Append("tblBeobachterAdressierung.ItemValue AS 'BirdBase: Adressierung',")
              SQL.Append("tblBeobachterAnsprechberinger.Beobachter AS 'BirdBase: Ansprechberinger',")
              SQL.Append("tblSprache.Sprache AS Sprache,tblBeobachter.Zentrale AS 'BirdBase: Zentrale',")
            ElseIf Me._App.Optionen.AddInSettings.IsShowModul_BatBase Then
              SQL.Append("(SELECT SUM(Menge) FROM tblRingausgabe WHERE GUID_Beobachter = tblBeobachter.GUID_Beobachter) AS 'BatBase: ausgegebene Ringe',")
              SQL.Append("(SELECT SUM(SummeFehlendeRinge) FROM tblRingausgabe WHERE GUID_Beobachter = tblBeobachter.GUID_Beobachter) AS 'BatBase: fehlende Ringe',")
              ' Banding and recovery counts split tblDaten on ID_FundTyp, equal to 540 for one
              ' column and any other value for the next. NULL ID_FundTyp rows fall into neither
              ' count.
              SQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Beobachter = tblBeobachter.GUID_Beobachter And ID_FundTyp=540) AS 'BatBase: Beringungen',")
              SQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Beobachter = tblBeobachter.GUID_Beobachter And ID_FundTyp<>540) AS 'BatBase: Wiederfunde',")
              SQL.Append("tblBeobachter.Ansprechberinger AS 'BatBase_Ansprechberinger_Old', tblBeobachter.Beringergemeinschaft AS 'BatBase_Gemeinschaft_Old',")
              SQL.Append("tblBeobachterAnsprechberinger.Beobachter AS 'BatBase: Ansprechberinger',")
            End If
            ' Land and Anrede are added for all four listed systems, whatever the edition, and
            ' they supply the trailing comma cut below.
            SQL.Append("tblRegionen.Region AS Land,")
            SQL.Append("tblAnrede.ItemValue AS Anrede,")
          Case Else
        End Select


        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblBeobachter.ID_Beobachter")

      ' Ringing centres are read from the same tblBeobachter table as observers, under different
      ' column names. Kontakt, Aktuell and Heimatzentrale are among the flag-list names.
      Case clsEnums.eMasterData.BirdBase_Zentralen
        SQL.Append("SELECT tblBeobachter.Flag_Visible AS 'Sichtbar',tblBeobachter.GUID_Beobachter AS 'GUID_Zentrale',tblBeobachter.Beobachter AS 'Beringungszentrale',")
        SQL.Append("tblBeobachter.Bemerkung AS 'Bemerkung', tblBeobachter.Flag_HomeZentrale AS 'Heimatzentrale', tblBeobachter.Flag_Aktuell AS 'Aktuell',tblBeobachter.PLZ AS 'PLZ',tblBeobachter.Ort AS 'Ort',")
        SQL.Append("tblBeobachter.Strasse AS 'Straße',tblBeobachter.Telefon AS 'Telefon',tblBeobachter.Mobil AS 'Mobiltelefon',tblBeobachter.eMail AS 'E-Mail',")
        SQL.Append("tblBeobachter.Euring AS 'Euring', tblBeobachter.Zentrale AS 'Zentrale', tblBeobachter.Alias_Zentrale AS 'Alias_Zentrale',tblBeobachter.Verweis_Zentrale AS 'Verweis_Zentrale',")
        SQL.Append("tblBeobachter.Namenszusatz AS 'Namenszusatz', tblBeobachter.Inschrift AS 'Inschrift', tblBeobachter.Flag_Kontakt AS 'Kontakt',")
        SQL.Append("tblBeobachterAdressierung.ItemValue AS 'Adressierung',")
        ' Sprache and Land are added for MySQL, SQLite and SQL Server only. Access gets neither
        ' column here.
        Select Case Me._App.Database.DBMS
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
            SQL.Append("tblSprache.Sprache AS 'Sprache', tblRegionen.Region AS 'Land',")
          Case Else
        End Select

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblBeobachter.ID_Beobachter")

      ' This select list ends without a comma, so there is no trailing-character cut. Appending a
      ' comma-terminated column here would require adding the cut as well.
      Case clsEnums.eMasterData.Biotoptyp
        SQL.Append("SELECT tblBiotopReferenz.Biotoptyp AS Biotoptyp, tblBiotopReferenz.Flag_Visible AS Sichtbar, tblBiotopReferenz.ID_BiotopTyp AS ID_BiotopTyp")
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblBiotopReferenz.Biotoptyp")

      Case clsEnums.eMasterData.Datenbankherkunft
        SQL.Append("SELECT tblDatenbankherkunft.GUID_Datenbankherkunft AS 'GUID_Datenbankherkunft',tblDatenbankherkunft.Datenbankherkunft AS 'Datenbankherkunft',")
        SQL.Append("tblDatenbankherkunft.Bemerkung AS 'Bemerkung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblDatenbankherkunft.ID_Datenbankherkunft")
      Case clsEnums.eMasterData.Einheit
        SQL.Append("SELECT tblEinheiten.Flag_Visible AS 'Sichtbar',tblEinheiten.ID_Einheit AS 'ID_Einheit',tblEinheiten.Einheit AS 'Einheit',tblEinheiten.Kuerzel AS 'Kürzel',")
        SQL.Append("tblEinheiten.Beschreibung AS 'Beschreibung',")
        SQL.Append("tblEinheiten.Flag_1 AS 'Amphibien/Reptilien',tblEinheiten.Flag_2 AS 'Fische',tblEinheiten.Flag_3 AS 'Säugetiere',")
        SQL.Append("tblEinheiten.Flag_4 AS 'Vögel',tblEinheiten.Flag_5 AS 'Wirbellose',tblEinheiten.Flag_6 AS 'Pflanzen',tblEinheiten.Flag_7 AS 'Pilze',")
        SQL.Append("tblEinheiten.ID_Sort AS 'Sortierung',")
        ' GUID_Einheit is selected only when it is among the requested extra fields. Any other
        ' extra-field name is ignored for this type.
        For Each klf As String In Me._AdditionalFields.Collection
          Select Case klf.ToLower.Trim
            Case "GUID_Einheit".ToLower.Trim
              ' The alias uses the caller's spelling of the field name as given, untrimmed, while
              ' the match above is case-insensitive and trimmed.
              SQL.Append("tblEinheiten.GUID_Einheit AS '" & klf & "',")
          End Select
        Next
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblEinheiten.ID_Sort")

      ' Herkunft joins tblGeometrie for Untersuchungsgebiet and two lookup tables. The FROM part
      ' from GetSQLPart must supply those joins.
      Case clsEnums.eMasterData.Herkunft
        SQL.Append("SELECT tblHerkunft.Flag_Visible AS 'Sichtbar',tblHerkunft.Kuerzel AS 'Kürzel',tblHerkunft.GUID_Herkunft AS 'GUID_Herkunft',tblHerkunft.Herkunft AS 'Herkunft',tblHerkunft.Bemerkung AS 'Bemerkung',tblHerkunft.Flag_Service AS 'Synchronisation',")
        SQL.Append("tblHerkunft.Erfassungstyp AS 'Erfassungstyp',tblHerkunft.Artengruppe AS 'Artengruppe',tblGeometrie.Ortsbezeichnung AS 'Untersuchungsgebiet',tblHerkunft.Erfassungsmethodik AS 'Erfassungsmethodik',tblHerkunft.Erfassungszeitraum AS 'Erfassungszeitraum',")
        SQL.Append("tblHerkunft.Anzahl AS 'Anzahl',tblHerkunft.Kontakt AS 'Kontakt',tblHerkunft.Vollstaendigkeit AS 'Vollständigkeit',tblHerkunft.Flag_OnlineAuskunft AS OnlineAuskunft,tblHerkunft.ExternalKey AS 'ExternalKey',")
        SQL.Append("tblOffiziellesElement.ItemValue AS 'Offizielles Element',tblAenderungsschutz.ItemValue AS 'Änderungsschutz',tblHerkunft.ID_Owner AS ID_Owner,")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblHerkunft.ID_Herkunft")


      ' Merkmal has a single column, so after the cut the select list is only "tblMerkmal.Merkmal"
      ' under its alias.
      Case clsEnums.eMasterData.Merkmal
        SQL.Append("SELECT tblMerkmal.Merkmal AS 'Merkmal',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblMerkmal.Merkmal")
      ' Nachweistyp, Reproduktion and Verhalten share one layout: the seven group flags, a
      ' Modul_13 column and an optional GUID column taken from the requested extra fields.
      Case clsEnums.eMasterData.Nachweistyp
        SQL.Append("SELECT tblNachweistyp.Flag_Visible AS 'Sichtbar',tblNachweistyp.ID_Nachweistyp AS 'ID_Nachweistyp',tblNachweistyp.Nachweistyp AS 'Nachweistyp',tblNachweistyp.Kuerzel AS 'Kürzel',")
        SQL.Append("tblNachweistyp.Beschreibung AS 'Beschreibung',")
        SQL.Append("tblNachweistyp.Flag_1 AS 'Amphibien/Reptilien',tblNachweistyp.Flag_2 AS 'Fische',tblNachweistyp.Flag_3 AS 'Säugetiere',")
        SQL.Append("tblNachweistyp.Flag_4 AS 'Vögel',tblNachweistyp.Flag_5 AS 'Wirbellose',tblNachweistyp.Flag_6 AS 'Pflanzen',tblNachweistyp.Flag_7 AS 'Pilze',")
        SQL.Append("tblNachweistyp.Modul_13 AS 'BatBase',")
        For Each klf As String In Me._AdditionalFields.Collection
          Select Case klf.ToLower.Trim
            Case "GUID_Nachweistyp".ToLower.Trim
              SQL.Append("tblNachweistyp.GUID_Nachweistyp AS '" & klf & "',")
          End Select
        Next
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblNachweistyp.ID_Nachweistyp")
      Case clsEnums.eMasterData.Qualitaet
        SQL.Append("SELECT tblQualitaet.Flag_Visible AS 'Sichtbar',tblQualitaet.ID_Qualitaet AS 'ID_Qualitaet',tblQualitaet.Qualitaet AS 'Qualität',")
        SQL.Append("tblQualitaet.Beschreibung AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblQualitaet.ID_Qualitaet")
      Case clsEnums.eMasterData.Reproduktionsstadium
        SQL.Append("SELECT tblReproduktion.Flag_Visible AS 'Sichtbar',tblReproduktion.ID_Reproduktion AS 'ID_Reproduktion',tblReproduktion.Reproduktion AS 'Reproduktion',tblReproduktion.Kuerzel AS 'Kürzel',")
        SQL.Append("tblReproduktion.Beschreibung AS 'Beschreibung',")
        SQL.Append("tblReproduktion.Flag_1 AS 'Amphibien/Reptilien',tblReproduktion.Flag_2 AS 'Fische',tblReproduktion.Flag_3 AS 'Säugetiere',")
        SQL.Append("tblReproduktion.Flag_4 AS 'Vögel',tblReproduktion.Flag_5 AS 'Wirbellose',tblReproduktion.Flag_6 AS 'Pflanzen',tblReproduktion.Flag_7 AS 'Pilze',")
        SQL.Append("tblReproduktion.Modul_13 AS 'BatBase',")
        For Each klf As String In Me._AdditionalFields.Collection
          Select Case klf.ToLower.Trim
            Case "GUID_Reproduktion".ToLower.Trim
              SQL.Append("tblReproduktion.GUID_Reproduktion AS '" & klf & "',")
          End Select
        Next
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblReproduktion.ID_Reproduktion")
      ' Sammlung follows the Atlas pattern: owner, official-element lookup and a Flag_Service
      ' column aliased Synchronisation.
      Case clsEnums.eMasterData.Sammlung
        SQL.Append("SELECT tblSammlung.Flag_Visible AS 'Sichtbar',tblSammlung.GUID_Sammlung AS 'GUID_Sammlung',tblSammlung.Sammlung AS 'Sammlung',tblSammlung.ID_Owner AS ID_Owner,")
        SQL.Append("tblSammlung.Bemerkung AS 'Bemerkung',tblOffiziellesElement.ItemValue AS 'Offizielles Element',tblSammlung.Flag_Service AS 'Synchronisation',tblSammlung.ExternalKey AS 'ExternalKey',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblSammlung.ID_Sammlung")
      Case clsEnums.eMasterData.Toleranz
        SQL.Append("SELECT tblToleranz.Flag_Visible AS 'Sichtbar',tblToleranz.ID_Toleranz AS 'ID_Toleranz',tblToleranz.Toleranz AS 'Toleranz',")
        SQL.Append("tblToleranz.Beschreibung AS 'Beschreibung',tblToleranz.ID_Sort AS 'Sortierung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblToleranz.ID_Sort")
      Case clsEnums.eMasterData.Verhalten
        SQL.Append("SELECT tblVerhalten.Flag_Visible AS 'Sichtbar',tblVerhalten.ID_Verhalten AS 'ID_Verhalten',tblVerhalten.Verhalten AS 'Verhalten',tblVerhalten.Kuerzel AS 'Kürzel',")
        SQL.Append("tblVerhalten.Beschreibung AS 'Beschreibung',")
        SQL.Append("tblVerhalten.Flag_1 AS 'Amphibien/Reptilien',tblVerhalten.Flag_2 AS 'Fische',tblVerhalten.Flag_3 AS 'Säugetiere',")
        SQL.Append("tblVerhalten.Flag_4 AS 'Vögel',tblVerhalten.Flag_5 AS 'Wirbellose',tblVerhalten.Flag_6 AS 'Pflanzen',tblVerhalten.Flag_7 AS 'Pilze',")
        SQL.Append("tblVerhalten.Modul_13 AS 'BatBase',")
        For Each klf As String In Me._AdditionalFields.Collection
          Select Case klf.ToLower.Trim
            Case "GUID_Verhalten".ToLower.Trim
              SQL.Append("tblVerhalten.GUID_Verhalten AS '" & klf & "',")
          End Select
        Next
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblVerhalten.ID_Verhalten")
      ' Predefined extra fields select the seven group flags plus Modul_13 and Flag_FilterField.
      ' The ORDER BY on ID_UF keeps them in creation order.
      Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld
        SQL.Append("SELECT tblUserFields.ID_UF AS 'ID_UF', tblUserFields.UserField AS 'Feldname', tblUserFields.Description AS 'Beschreibung', ")
        SQL.Append("tblUserFields.CountDecimal AS 'Anzahl Zeichen/Kommastellen', tblUserFields.Flag_Visible AS 'Sichtbar', ")
        SQL.Append("tblUserFields.Flag_1 AS 'Amphibien/Reptilien', tblUserFields.Flag_2 AS 'Fische', tblUserFields.Flag_3 AS 'Säugetiere', ")
        SQL.Append("tblUserFields.Flag_4 AS 'Vögel', tblUserFields.Flag_5 AS 'Wirbellose', tblUserFields.Flag_6 AS 'Pflanzen', tblUserFields.Flag_7 AS 'Pilze', ")
        SQL.Append("tblUserFields.Modul_13 AS 'BatBase', tblUserFields.Flag_FilterField AS 'Filterfeld',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblUserFields.ID_UF")
      ' Values of predefined fields are sorted by field name and then by entry text, so entries of
      ' one field stay together.
      Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert
        SQL.Append("SELECT tblUserRefList.ID_URef AS 'ID_URef', tblUserFields.UserField AS 'Feldname', tblUserRefList.ItemValue AS 'Eintrag', ")
        SQL.Append("tblUserRefList.Description AS 'Beschreibung', tblUserRefList.Kuerzel AS 'Kürzel', tblUserRefList.KeyValue AS 'Schlüsselwert', ")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase', tblUserRefList.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblUserFields.UserField, tblUserRefList.ItemValue")

        ' This type drops "BirdBase" from the flag-field list, so the final
        ' UpdateDataBaseFlagFields call gets the list without that name for this type.
        List_NoDisplayFields.Remove("BirdBase")

      ' The DISTINCT lists have no trailing comma and no cut. The bare alias A used here has to
      ' match the FROM text that GetSQLPart produces for this type.
      Case clsEnums.eMasterData.Region
        SQL.Append("SELECT DISTINCT A.Region AS 'Region'")
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY Region")
      Case clsEnums.eMasterData.Quelle
        SQL.Append("SELECT DISTINCT Quelle AS 'Quelle'")
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY Quelle")
      Case clsEnums.eMasterData.Gewaesser
        SQL.Append("SELECT DISTINCT Gewaesser AS 'Gewässer'")
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY Gewaesser")


      ' Literature rows include Flag_geprueft under "Zitat geprüft", which is one of the flag-list
      ' names.
      Case clsEnums.eMasterData.Literatur
        SQL.Append("SELECT tblLiteratur.Flag_Visible AS 'Sichtbar',tblLiteratur.GUID_Literatur AS 'GUID_Literatur',tblLiteratur.Autor AS 'Autor(en)',")
        SQL.Append("tblLiteratur.Titel AS 'Titel',tblLiteratur.Jahr AS 'Jahr',tblLiteratur.Untertitel AS 'Untertitel',tblLiteratur.Dokumententyp AS 'Dokumententyp',tblLiteratur.Zeitschrift AS 'Zeitschrift',")
        SQL.Append("tblLiteratur.Jahrgang AS 'Jahrgang',tblLiteratur.Heft AS 'Heft',tblLiteratur.Seiten AS 'Seiten',tblLiteratur.Verlag AS 'Verlag',tblLiteratur.Dateiname AS 'Dateiname',")
        SQL.Append("tblLiteratur.Signatur AS 'Signatur',tblLiteratur.Schlagwort AS 'Schlagwort',tblLiteratur.Vorhanden AS 'Vorhanden',tblLiteratur.Journal AS 'Journal',tblLiteratur.BandNr AS 'Band-Nr',tblLiteratur.Vermerk AS 'Vermerk',tblLiteratur.Flag_geprueft AS 'Zitat geprüft',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblLiteratur.ID_Literatur")

      ' User rights are stored as byte images in the Img… columns. The post-processing pass
      ' decodes them into new typed columns and then removes the raw ones.
      Case clsEnums.eMasterData.User
        SQL.Append("SELECT tblUser.GUID_User AS 'GUID_User', tblUser.UserName AS 'UserName', tblUser.Login AS 'Login', tblUser.Flag_Service AS 'Synchronisation', ")
        SQL.Append("tblUser.Abteilung AS 'Abteilung', tblUser.eMail AS 'eMail', tblUser.Telefon AS 'Telefon', tblUser.UserGroup AS 'UserGroup', '' AS 'Benutzergruppe', ")
        ' MaxListe keeps its own name as the raw source, and Listenbegrenzung starts as 0 and is
        ' filled per row from it. The Benutzergruppe text is filled the same way from UserGroup.
        SQL.Append("tblUser.MaxListe, 0 AS 'Listenbegrenzung', tblUser.DomainUser AS 'ImgDomainUser', tblUser.ID_Owner AS 'ID_Owner', ")
        SQL.Append("tblUser.Export AS 'ImgExport', tblUser.ExportMBCS AS 'ImgExportMBCS', tblUser.Import AS 'ImgImport', tblUser.FFHMonitoring AS 'ImgFFHMonitoring', tblUser.NoIntern AS 'ImgNoIntern', ")
        SQL.Append("tblUser.UserSQL AS 'UserSQL', tblUser.DisableHerausgabe AS 'ImgDisableHerausgabe', tblUser.DisableUserSQL AS 'ImgDisableUserSQL', ")
        SQL.Append("tblUser.SQLSelect AS 'ImgSQLSelect', tblUser.EditKorrekturItems AS 'ImgEditKorrekturItems', tblUser.SQLUpdate AS 'ImgSQLUpdate', ")
        ' Herkuenfte_Anzahl and Herkuenfte_Modus are selected as placeholders. The pass after the
        ' query writes the count of GUIDs and the mode description into them.
        SQL.Append("tblUser.Herkuenfte AS 'ImgHerkuenfte', 0 AS Herkuenfte_Anzahl, '' AS Herkuenfte_Modus, ")
        SQL.Append("tblUser.UseHerkuenfte AS 'ImgUseHerkuenfte', tblUser.NoFalse AS 'ImgNoFalse', tblUser.OnlyProtect AS 'ImgOnlyProtect',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblUser.ID_User")
      ' Log entries are ordered by ID_Log, so the table lists them in insertion-id order.
      Case clsEnums.eMasterData.ActionLog
        SQL.Append("SELECT tblLog.ID_Log AS 'ID_Log',tblLog.ID_Action AS 'ID_Action',tblLog.Datum AS 'Datum',")
        SQL.Append("tblLog.DBUser AS 'Datenbankbenutzer',tblLog.Aktion AS 'Aktion',tblLog.Description AS 'Beschreibung',")
        SQL.Append("tblLog.CountNewRS AS 'Neue Datensätze',tblLog.CountChangedRS AS 'Geänderte Datensätze',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblLog.ID_Log")
      ' Error-log rows keep the raw texts, such as the stack and cause lists, with German column
      ' names.
      Case clsEnums.eMasterData.ErrorLog
        SQL.Append("SELECT tblErrorLog.ID_Err AS 'ID_Err',tblErrorLog.AppVersion AS 'Version',tblErrorLog.StackList AS 'Aufrufliste',")
        SQL.Append("tblErrorLog.ErrNumber AS 'Fehlernummer',tblErrorLog.ErrDescription AS 'Beschreibung',tblErrorLog.ErrSource AS 'Fehlerquelle',")
        SQL.Append("tblErrorLog.CauseList AS 'Ursachen',tblErrorLog.DBUser AS 'Datenbankbenutzer',tblErrorLog.OSUser AS 'Systembenutzer',")
        SQL.Append("tblErrorLog.Computername AS 'Computername',tblErrorLog.IPAdress AS 'IP-Adresse',tblErrorLog.Procedur AS 'Prozedur',")
        SQL.Append("tblErrorLog.DebugInfo AS 'DebugInfo',tblErrorLog.Application AS 'Anwendung',tblErrorLog.DBMS AS 'Datenbanktyp', tblErrorLog.DateError AS 'Datum',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblErrorLog.ID_Err")

        '*******************************************************************************************************
        '*******************************************************************************************************
      Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
        ' The species-group member list resets its join flags like the main species case, for the
        ' same reason: GetSQLPart reads them.
        Me._IsJoinArtenMemos = False
        Me._IsJoinArtenTypen = False
        Me._IsJoinArtenSecundum = False

        ' Compared with the main species case, the group is aliased Artengruppe instead of Gruppe,
        ' and Art_User, SystemCode and ID_TaxaStatus are unqualified. Those three names therefore
        ' have to be unique across the joined tables.
        SQL.Append("SELECT tblArten.Flag_visible AS Sichtbar,tblArten.ID_Art AS ID_Art,tblArten.ID_Kategorie AS ID_Kategorie,tblArten.Art_Deutsch AS Art_Deutsch,tblArten.Art_Subgenus AS Art_Subgenus,tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich,tblArten.Autor AS Autor,")
        SQL.Append("tblArtengruppen.Gruppe AS Artengruppe,Art_User AS Art_User,SystemCode AS SystemCode,tblArten.ID_ArtenTyp AS ID_ArtenTyp,ID_TaxaStatus AS ID_TaxaStatus,")

        ' This loop matches fewer extra fields than the main species case. It has no valid-name,
        ' Autor_Valid or BfN_Code columns and no detail-field columns, so those requested names
        ' add nothing here.
        For Each klf As String In Me._AdditionalFields.Collection
          Select Case klf.Replace("(Deutschland)", "").ToLower.Trim
            Case "Kategorie".ToLower.Trim
              SQL.Append("tblKategorie.Kategorie AS Kategorie,")
            Case "SysCode".ToLower.Trim
              SQL.Append("tblArten.SysCode AS SysCode,")
            Case "wwSysCode".ToLower.Trim
              SQL.Append("tblArten.wwSysCode AS wwSysCode,")
            Case "Art_Kuerzel".ToLower.Trim
              SQL.Append("tblArten.Art_Kuerzel AS Art_Kuerzel,")
            Case "Art_Kuerzel_BirdBase".ToLower.Trim
              SQL.Append("tblArten.Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase,")
            Case "Art_German".ToLower.Trim
              SQL.Append("tblArten.Art_German AS Art_German,")
            Case "Art_English".ToLower.Trim
              SQL.Append("tblArten.Art_English AS Art_English,")
            Case "Art_French".ToLower.Trim
              SQL.Append("tblArten.Art_French AS Art_French,")
            Case "Art_Spanish".ToLower.Trim
              SQL.Append("tblArten.Art_Spanish AS Art_Spanish,")
            Case "Art_BirdBase".ToLower.Trim
              SQL.Append("tblArten.Art_BirdBase AS Art_BirdBase,")
            Case "Synonyme".ToLower.Trim
              SQL.Append("tblArtenMemos.Synonyme AS Synonyme,")
              Me._IsJoinArtenMemos = True
            Case "FFH".ToLower.Trim
              SQL.Append("tblArten.FFH AS FFH,")
            Case "Bemerkung".ToLower.Trim
              SQL.Append("tblArtenMemos.Bemerkung AS Bemerkung,")
              Me._IsJoinArtenMemos = True
            Case "Euring".ToLower.Trim
              SQL.Append("tblArten.Euring AS Euring,")
            Case "Code_EU".ToLower.Trim
              SQL.Append("tblArten.Code_EU AS Code_EU,")
            Case "EUNomen".ToLower.Trim
              SQL.Append("tblArten.EUNomen AS EUNomen,")
            Case "BNatSchG".ToLower.Trim
              SQL.Append("tblArten.BNatSchG AS BNatSchG,")
            Case "RL20001".ToLower.Trim
              SQL.Append("tblArten.RL20001 AS RL20001,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20001 AS RLStand20001,")
            Case "RL20002".ToLower.Trim
              SQL.Append("tblArten.RL20002 AS RL20002,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20002 AS RLStand20002,")
            Case "RL20003".ToLower.Trim
              SQL.Append("tblArten.RL20003 AS RL20003,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20003 AS RLStand20003,")
            Case "RL20004".ToLower.Trim
              SQL.Append("tblArten.RL20004 AS RL20004,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20004 AS RLStand20004,")
            Case "RL20005".ToLower.Trim
              SQL.Append("tblArten.RL20005 AS RL20005,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20005 AS RLStand20005,")
            Case "RL20006".ToLower.Trim
              SQL.Append("tblArten.RL20006 AS RL20006,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20006 AS RLStand20006,")
            Case "RL20007".ToLower.Trim
              SQL.Append("tblArten.RL20007 AS RL20007,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20007 AS RLStand20007,")
            Case "RL20008".ToLower.Trim
              SQL.Append("tblArten.RL20008 AS RL20008,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20008 AS RLStand20008,")
            Case "RL20009".ToLower.Trim
              SQL.Append("tblArten.RL20009 AS RL20009,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20009 AS RLStand20009,")
            Case "RL20010".ToLower.Trim
              SQL.Append("tblArten.RL20010 AS RL20010,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20010 AS RLStand20010,")
            Case "RL20011".ToLower.Trim
              SQL.Append("tblArten.RL20011 AS RL20011,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20011 AS RLStand20011,")
            Case "RL20012".ToLower.Trim
              SQL.Append("tblArten.RL20012 AS RL20012,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20012 AS RLStand20012,")
            Case "RL20013".ToLower.Trim
              SQL.Append("tblArten.RL20013 AS RL20013,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20013 AS RLStand20013,")
            Case "RL20014".ToLower.Trim
              SQL.Append("tblArten.RL20014 AS RL20014,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20014 AS RLStand20014,")
            Case "RL20015".ToLower.Trim
              SQL.Append("tblArten.RL20015 AS RL20015,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20015 AS RLStand20015,")
            Case "RL20016".ToLower.Trim
              SQL.Append("tblArten.RL20016 AS RL20016,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20016 AS RLStand20016,")
            Case "RL20017".ToLower.Trim
              SQL.Append("tblArten.RL20017 AS RL20017,")
              If Application.Optionen.ViewSettings.IsShowRLStand Then SQL.Append("tblArtenRLStand.RLStand20017 AS RLStand20017,")
            Case "ASB_BemerkungTaxonomie".ToLower.Trim
              SQL.Append("tblArtenMemos.BemerkungTaxonomie AS ASB_BemerkungTaxonomie,")
              Me._IsJoinArtenMemos = True
            Case "ASB_Erscheinung".ToLower.Trim
              SQL.Append("tblArtenMemos.Erscheinung AS ASB_Erscheinung,")
              Me._IsJoinArtenMemos = True
            Case "ASB_BiologieOekologie".ToLower.Trim
              SQL.Append("tblArtenMemos.BiologieOekologie AS ASB_BiologieOekologie,")
              Me._IsJoinArtenMemos = True
            Case "ASB_VerbreitungHerkunft".ToLower.Trim
              SQL.Append("tblArtenMemos.VerbreitungHerkunft AS ASB_VerbreitungHerkunft,")
              Me._IsJoinArtenMemos = True
            Case "ArtenTyp".ToLower.Trim
              SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp,")
              Me._IsJoinArtenTypen = True
            Case "Secundum".ToLower.Trim
              SQL.Append("tblArtenSecundum.Secundum AS Secundum,")
              Me._IsJoinArtenSecundum = True
            Case "TaxaStatus".ToLower.Trim
              SQL.Append("'' AS TaxaStatus,")
          End Select

        Next

        ' As in the main species case, a filter that names a joined table forces its join even
        ' when none of its columns were selected.
        If Me._SQLFilter.Contains("tblArtenMemos") Then Me._IsJoinArtenMemos = True
        If Me._SQLFilter.Contains("tblArtenTyp") Then Me._IsJoinArtenTypen = True
        If Me._SQLFilter.Contains("tblArtenSecundum") Then Me._IsJoinArtenSecundum = True

        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        ' The IN subquery keeps only species mapped to the group whose id is in _TypeTag. It
        ' relies on the text from GetSQLPart already ending in a WHERE condition.
        SQL.Append(" AND tblArten.ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & Me._TypeTag.ToString & ")")

        SQL.Append(" ORDER BY tblArten.ID_Art")
        '*******************************************************************************************************
        '*******************************************************************************************************


      Case clsEnums.eMasterData.Ortsdetails
        ' Ortsdetails and the following lookup types share one pattern: a fixed comma-terminated
        ' list, the rewrite, a one-character cut, the FROM part, and an ORDER BY on the display
        ' text.
        SQL.Append("SELECT tblGeometrieZusatzinfo.ID_Zusatzinfo AS 'ID_Zusatzinfo',tblGeometrieZusatzinfo.Kategorie AS 'Kategorie',tblGeometrieZusatzinfo.Kriterium AS 'Kriterium',tblGeometrieZusatzinfo.Kriterium_Info AS 'Kriterium_Info',tblGeometrieZusatzinfo.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblGeometrieZusatzinfo.Kategorie,tblGeometrieZusatzinfo.Kriterium")
      Case clsEnums.eMasterData.Ortsdetail_Referenzen
        SQL.Append("SELECT tblGeometrieReferenzen.ID_Referenz AS 'ID_Referenz',tblGeometrieReferenzen.Referenz AS 'Referenz',tblGeometrieReferenzen.Wert AS 'Wert',tblGeometrieReferenzen.Beschreibung AS 'Beschreibung',tblGeometrieReferenzen.ID_Zusatzinfo AS 'ID_Zusatzinfo',tblGeometrieReferenzen.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblGeometrieReferenzen.Referenz,tblGeometrieReferenzen.Wert")
      Case clsEnums.eMasterData.Ortstyp
        SQL.Append("SELECT tblOrtstyp.ID_Ortstyp AS 'ID_Ortstyp',tblOrtstyp.Ortstyp AS 'Ortstyp',tblOrtstyp.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblOrtstyp.Ortstyp")
      Case clsEnums.eMasterData.Quartiertyp
        SQL.Append("SELECT tblQuartiertyp.ID_Quartiertyp AS 'ID_Quartiertyp',tblQuartiertyp.Quartiertyp AS 'Quartiertyp',tblQuartiertyp.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblQuartiertyp.Quartiertyp")
      Case clsEnums.eMasterData.Stadium
        SQL.Append("SELECT tblStadium.ID_Stadium AS 'ID_Stadium',tblStadium.Stadium AS 'Stadium',tblStadium.Stadium_Kurz AS 'Stadium (Kurz)',tblStadium.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblStadium.Stadium")
      Case clsEnums.eMasterData.Substrat
        SQL.Append("SELECT tblSubstrat.ID_Substrat AS 'ID_Substrat',tblSubstrat.Substrat AS 'Substrat',tblSubstrat.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblSubstrat.Substrat")
      Case clsEnums.eMasterData.Substratzustand
        SQL.Append("SELECT tblSubstratzustand.ID_Substratzustand AS 'ID_Substratzustand',tblSubstratzustand.Substratzustand AS 'Substratzustand',tblSubstratzustand.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblSubstratzustand.Substratzustand")
      Case clsEnums.eMasterData.Sprache
        SQL.Append("SELECT tblSprache.ID_Sprache AS 'ID_Sprache',tblSprache.Sprache AS 'Sprache',tblSprache.FieldSuffix AS 'FieldSuffix',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblSprache.Sprache")
      Case clsEnums.eMasterData.Wuchsstelle
        SQL.Append("SELECT tblWuchsstelle.ID_Wuchsstelle AS 'ID_Wuchsstelle',tblWuchsstelle.Wuchsstelle AS 'Wuchsstelle',tblWuchsstelle.Flag_Visible AS 'Sichtbar',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblWuchsstelle.Wuchsstelle")
      Case clsEnums.eMasterData.Alter
        SQL.Append("SELECT tblAlter.Flag_Visible AS 'Sichtbar', tblAlter.ID_Alter AS 'ID_Alter', tblAlter.Altersdefinition AS 'Altersdefinition', tblAlter.Kuerzel AS 'Kürzel', ")
        SQL.Append("tblAlter.Beschreibung AS 'Beschreibung',")
        SQL.Append("tblAlter.Flag_1 AS 'Amphibien/Reptilien',tblAlter.Flag_2 AS 'Fische',tblAlter.Flag_3 AS 'Säugetiere',")
        SQL.Append("tblAlter.Flag_4 AS 'Vögel',tblAlter.Flag_5 AS 'Wirbellose',tblAlter.Flag_6 AS 'Pflanzen',tblAlter.Flag_7 AS 'Pilze',")
        SQL.Append("tblAlter.Modul_13 AS 'BatBase',")
        SQL.Append("tblAlter.Modul_14 AS 'BirdBase',")
        SQL.Append("tblAlter.Alter_German AS 'Altersdefinition (Deutsch)',tblAlter.Alter_English AS 'Altersdefinition (Englisch)',")
        SQL.Append("tblAlter.Alter_French AS 'Altersdefinition (Französisch)',tblAlter.Alter_Spanish AS 'Altersdefinition (Spanisch)',")
        SQL.Append("tblAlter.Euring AS 'Euring',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY tblAlter.ID_Alter")
      Case clsEnums.eMasterData.Verletzung_Koerperseite
        ' The next list types select unqualified ID_URef, ItemValue and Description. Which list is
        ' meant has to be fixed by the filter text that GetSQLPart turns into the WHERE clause.
        SQL.Append("SELECT ID_URef, ItemValue AS 'Körperseite', Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
        SQL.Append("SELECT ID_URef,ItemValue AS 'Zustand',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.Verletzung_Art
        SQL.Append("SELECT ID_URef,ItemValue AS 'Verletzungsart',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BatBase_Beringungszentralen
        SQL.Append("SELECT ID_URef,ItemValue AS 'Beringungszentrale',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BatBase_Ringfarben
        SQL.Append("SELECT ID_URef,ItemValue AS 'Ringfarbe',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BatBase_Biotope
        SQL.Append("SELECT ID_URef,ItemValue AS 'Biotop',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")

      Case clsEnums.eMasterData.Habitat
        ' Habitat, like Biotoptyp, ends without a comma, so the cut is skipped. GetSQLPart's text
        ' follows the last column directly.
        SQL.Append("SELECT tblHabitat.Flag_Visible AS 'Sichtbar',tblHabitat.ID_Habitat AS 'ID_Habitat',tblHabitat.Habitat AS 'Habitat'")

        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblHabitat.ID_Habitat")

      Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
        SQL.Append("SELECT ID_URef,ItemValue AS 'Vorkommen',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.GenauigkeitAnzahl
        SQL.Append("SELECT ID_URef,ItemValue AS 'Genauigkeit',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.GenauigkeitDatum
        SQL.Append("SELECT ID_URef,ItemValue AS 'Genauigkeit',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")

      ' FundTyp also carries the four language versions and the Euring and BirdBase codes from
      ' tblUserRefList.
      Case clsEnums.eMasterData.FundTyp
        SQL.Append("SELECT ID_URef,ItemValue AS 'FundTyp',Description AS 'Beschreibung',")
        ' The language columns are qualified with tblUserRefList, while ID_URef, ItemValue and
        ' Description are not, so the FROM text has to contain tblUserRefList.
        SQL.Append("tblUserRefList.ItemValue_German AS 'FundTyp (Deutsch)',tblUserRefList.ItemValue_English AS 'FundTyp (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'FundTyp (Französisch)',tblUserRefList.ItemValue_Spanish AS 'FundTyp (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.Nachweissicherheit
        SQL.Append("SELECT ID_URef,ItemValue AS 'Nachweissicherheit',Description AS 'Beschreibung',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      ' The BirdBase list types from here to Verweistyp repeat the FundTyp layout with a different
      ' display alias. The shared sort on ItemValue orders each list by its main text.
      Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
        SQL.Append("SELECT ID_URef,ItemValue AS 'Ausgeschieden',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Ausgeschieden (Deutsch)',tblUserRefList.ItemValue_English AS 'Ausgeschieden (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Ausgeschieden (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Ausgeschieden (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_BeringerStatus
        SQL.Append("SELECT ID_URef,ItemValue AS 'BeringerStatus',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'BeringerStatus (Deutsch)',tblUserRefList.ItemValue_English AS 'BeringerStatus (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'BeringerStatus (Französisch)',tblUserRefList.ItemValue_Spanish AS 'BeringerStatus (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Brieftypen
        SQL.Append("SELECT ID_URef,ItemValue AS 'Brieftyp',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Brieftyp (Deutsch)',tblUserRefList.ItemValue_English AS 'Brieftyp (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Brieftyp (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Brieftyp (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Ringfarbe
        SQL.Append("SELECT ID_URef,ItemValue AS 'Ringfarbe',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Ringfarbe (Deutsch)',tblUserRefList.ItemValue_English AS 'Ringfarbe (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Ringfarbe (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Ringfarbe (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Fundursachen
        SQL.Append("SELECT ID_URef,ItemValue AS 'Fundursache',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Fundursache (Deutsch)',tblUserRefList.ItemValue_English AS 'Fundursache (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Fundursache (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Fundursache (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Fundzustand
        SQL.Append("SELECT ID_URef,ItemValue AS 'Fundzustand',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Fundzustand (Deutsch)',tblUserRefList.ItemValue_English AS 'Fundzustand (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Fundzustand (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Fundzustand (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Mitteilungen
        SQL.Append("SELECT ID_URef,ItemValue AS 'Mitteilung',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Mitteilung (Deutsch)',tblUserRefList.ItemValue_English AS 'Mitteilung (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Mitteilung (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Mitteilung (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Ringmaterial
        SQL.Append("SELECT ID_URef,ItemValue AS 'Ringmaterial',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Ringmaterial (Deutsch)',tblUserRefList.ItemValue_English AS 'Ringmaterial (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Ringmaterial (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Ringmaterial (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_AliasTyp
        SQL.Append("SELECT ID_URef,ItemValue AS 'Aliastyp',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Aliastyp (Deutsch)',tblUserRefList.ItemValue_English AS 'Aliastyp (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Aliastyp (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Aliastyp (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_BStatus_1
        SQL.Append("SELECT ID_URef,ItemValue AS 'B-Status 1',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'B-Status 1 (Deutsch)',tblUserRefList.ItemValue_English AS 'B-Status 1 (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'B-Status 1 (Französisch)',tblUserRefList.ItemValue_Spanish AS 'B-Status 1 (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_BStatus_2
        SQL.Append("SELECT ID_URef,ItemValue AS 'B-Status 2',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'B-Status 2 (Deutsch)',tblUserRefList.ItemValue_English AS 'B-Status 2 (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'B-Status 2 (Französisch)',tblUserRefList.ItemValue_Spanish AS 'B-Status 2 (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_BStatus_3
        SQL.Append("SELECT ID_URef,ItemValue AS 'B-Status 3',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'B-Status 3 (Deutsch)',tblUserRefList.ItemValue_English AS 'B-Status 3 (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'B-Status 3 (Französisch)',tblUserRefList.ItemValue_Spanish AS 'B-Status 3 (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_BStatus_4
        SQL.Append("SELECT ID_URef,ItemValue AS 'B-Status 4',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'B-Status 4 (Deutsch)',tblUserRefList.ItemValue_English AS 'B-Status 4 (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'B-Status 4 (Französisch)',tblUserRefList.ItemValue_Spanish AS 'B-Status 4 (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
        SQL.Append("SELECT ID_URef,ItemValue AS 'Sonderkennzeichen (Art)',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Sonderkennzeichen (Art) (Deutsch)',tblUserRefList.ItemValue_English AS 'Sonderkennzeichen (Art) (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Sonderkennzeichen (Art) (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Sonderkennzeichen (Art) (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")

      Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
        SQL.Append("SELECT ID_URef,ItemValue AS 'Sonderkennzeichen (Inhalt)',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Sonderkennzeichen (Inhalt) (Deutsch)',tblUserRefList.ItemValue_English AS 'Sonderkennzeichen (Inhalt) (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Sonderkennzeichen (Inhalt) (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Sonderkennzeichen (Inhalt) (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")

      Case clsEnums.eMasterData.BirdBase_Fundstatus
        SQL.Append("SELECT ID_URef,ItemValue AS 'Fundstatus',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Fundstatus (Deutsch)',tblUserRefList.ItemValue_English AS 'Fundstatus (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Fundstatus (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Fundstatus (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
        SQL.Append("SELECT ID_URef,ItemValue AS 'Verifikation (Ring)',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Verifikation (Ring) (Deutsch)',tblUserRefList.ItemValue_English AS 'Verifikation (Ring) (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Verifikation (Ring) (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Verifikation (Ring) (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      Case clsEnums.eMasterData.BirdBase_Verweistyp
        SQL.Append("SELECT ID_URef,ItemValue AS 'Verweistyp',Description AS 'Beschreibung',")
        SQL.Append("tblUserRefList.ItemValue_German AS 'Verweistyp (Deutsch)',tblUserRefList.ItemValue_English AS 'Verweistyp (Englisch)',")
        SQL.Append("tblUserRefList.ItemValue_French AS 'Verweistyp (Französisch)',tblUserRefList.ItemValue_Spanish AS 'Verweistyp (Spanisch)',")
        SQL.Append("tblUserRefList.Euring AS 'Euring',tblUserRefList.BirdBase AS 'BirdBase',")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY ItemValue")
      ' Ring series show their digit limits and size. The count columns below are added only on
      ' some systems.
      Case clsEnums.eMasterData.BirdBase_Ringserien
        SQL.Append("SELECT tblRingserien.GUID_Ringserie AS 'GUID_Ringserie',tblRingserien.Zentrale AS 'Zentrale',tblRingserien.Ringserie AS 'Ringserie',")
        SQL.Append("tblRingserien.Bemerkung AS 'Bemerkung',tblRingserien.MinDigits AS 'Stellen (Minimum)',tblRingserien.MaxDigits AS 'Stellen (Maximum)',")
        SQL.Append("tblRingserien.Durchmesser AS 'Durchmesser',tblRingserien.Hoehe AS 'Höhe',")

        ' The four counts are added for MySQL, SQLite and SQL Server. Access gets none, and its
        ' list then ends with the Höhe column before the cut.
        Select Case Me._App.Database.DBMS
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
            SQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie) AS 'Anzahl Ringe',")
            ' Used and lost counts filter tblRinge on one ID_Ringverwendung each. The issued count
            ' takes every ring that has an observer GUID.
            SQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie AND tblRinge.ID_Ringverwendung IN (522)) AS 'Anzahl verwendet',")
            SQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie AND tblRinge.ID_Ringverwendung IN (521)) AS 'Anzahl verloren',")
            SQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie AND NOT tblRinge.GUID_Beobachter IS NULL) AS 'Anzahl ausgegeben',")
        End Select
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY tblRingserien.Zentrale,tblRingserien.Ringserie")

        '*******************************************************************************************************
        '*******************************************************************************************************
      Case clsEnums.eMasterData.GeographischeEinheiten
        ' Geographic items are shown with the ItemValue of their group from tblUserRefList. The
        ' sort is by that group text and then by item name.
        SQL.Append("SELECT tblGeographicItems.ID_GeographicItem AS ID_GeographicItem, tblGeographicItems.ID_GeographicItemGroup AS ID_GeographicItemGroup,")
        SQL.Append("tblGeographicItems.GeographicItem AS GeographicItem, tblUserRefList.ItemValue AS ItemValue,")

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################

        SQL.Append(Me.GetSQLPart(Me._SQLFilter))

        SQL.Append(" ORDER BY tblUserRefList.ItemValue, tblGeographicItems.GeographicItem")


      ' WMS has a complete statement with its own FROM and WHERE 1=0. It returns no rows and only
      ' supplies the column schema, which the post-processing pass fills from the configured WMS
      ' services.
      Case clsEnums.eMasterData.WMS

        SQL.Append("SELECT tblConfigWMS.GUID_WMS AS GUID_WMS,tblConfigWMS.Bundesland AS ID_Bundesland,")
        SQL.Append("tblConfigWMS.BasisURL AS BasisURL,tblConfigWMS.SRS AS SRS,tblConfigWMS.Layer AS Layer,")
        SQL.Append("tblConfigWMS.Titel AS Titel,tblConfigWMS.Format AS Format,tblConfigWMS.ScaleHintMin AS ScaleHintMin,")
        SQL.Append("tblConfigWMS.ScaleHintMax AS ScaleHintMax,tblConfigWMS.UseTransparent AS UseTransparent,tblConfigWMS.Transparent AS Transparent,")
        SQL.Append("tblConfigWMS.Copyright AS Copyright,tblConfigWMS.Gruppe AS Gruppe,tblConfigWMS.Styles AS Styles,")
        SQL.Append("tblConfigWMS.Abstract AS Abstract,tblConfigWMS.Fees AS Fees,tblConfigWMS.AccessConstraints AS AccessConstraints,")
        SQL.Append("tblConfigWMS.xMinBBox AS xMinBBox,tblConfigWMS.xMaxBBox AS xMaxBBox,tblConfigWMS.yMinBBox AS yMinBBox,")
        SQL.Append("tblConfigWMS.yMaxBBox AS yMaxBBox,tblConfigWMS.Username AS Username,tblConfigWMS.Password AS Password,")
        SQL.Append("tblConfigWMS.ID_AuthType AS ID_AuthType,tblConfigWMS.MergeLayers AS MergeLayers,")
        SQL.Append("tblConfigWMS.MergeLayersTransparent AS MergeLayersTransparent,tblConfigWMS.ID_LayerType AS ID_LayerType,")
        ' Bundesland, LayerType, AuthType and ConfigFile are empty-string placeholders, so the
        ' table has string columns to receive the texts written per service. No trailing cut or
        ' GetSQLPart follows.
        SQL.Append("tblConfigWMS.ID_Sort AS ID_Sort,tblConfigWMS.Opacity AS Opacity,'' AS Bundesland, '' AS LayerType, '' AS AuthType, '' AS ConfigFile FROM tblConfigWMS WHERE 1=0")

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

      ' WMTS uses the same empty-schema technique. The rows come from the map providers in the
      ' post-processing pass, not from tblConfigWMTS.
      Case clsEnums.eMasterData.WMTS
        SQL.Append("SELECT tblConfigWMTS.GUID_WMTS AS GUID_WMTS,")
        SQL.Append("tblConfigWMTS.Caption AS Caption,tblConfigWMTS.UrlFormat AS UrlFormat,tblConfigWMTS.UrlFormatOverlay AS UrlFormatOverlay,tblConfigWMTS.OriginX AS OriginX,")
        SQL.Append("tblConfigWMTS.OriginY AS OriginY,tblConfigWMTS.MinLatitude AS MinLatitude,tblConfigWMTS.MaxLatitude AS MaxLatitude,")
        SQL.Append("tblConfigWMTS.MinLongitude AS MinLongitude,tblConfigWMTS.MaxLongitude AS MaxLongitude,tblConfigWMTS.ScaleDenominator AS ScaleDenominator,")
        SQL.Append("tblConfigWMTS.MatrixSize AS MatrixSize,tblConfigWMTS.TileSize AS TileSize,tblConfigWMTS.Proj4 AS Proj4,")
        SQL.Append("tblConfigWMTS.MinZoom AS MinZoom,tblConfigWMTS.MaxZoom AS MaxZoom,tblConfigWMTS.InvertedAxisY AS InvertedAxisY,")
        SQL.Append("tblConfigWMTS.Username AS Username,tblConfigWMTS.Password AS Password,tblConfigWMTS.Copyright AS Copyright,")
        SQL.Append("tblConfigWMTS.ID_AuthType AS ID_AuthType,'' AS AuthType FROM tblConfigWMTS WHERE 1=0")

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

      ' Worker items carry WorkerTyp and Status as empty placeholders, filled from their numeric
      ' ids after the query. They are sorted newest first by DateInsert.
      Case clsEnums.eMasterData.WorkerItems
        SQL.Append("SELECT tblWorkerItems.GUID_WorkerItem AS GUID_WorkerItem,")
        SQL.Append("tblWorkerItems.ID_WorkerTyp AS ID_WorkerTyp,'' AS WorkerTyp,tblWorkerItems.ID_Status AS ID_Status,'' AS Status,")
        SQL.Append("tblWorkerItems.FileName AS FileName,tblWorkerItems.GUID_User AS GUID_User,tblWorkerItems.GUID_Import AS GUID_Import,")
        SQL.Append("tblWorkerItems.GUID_Export AS GUID_Export,tblWorkerItems.DateInsert AS DateInsert,tblWorkerItems.DateStarted AS DateStarted,")
        SQL.Append("tblWorkerItems.DateFinished AS DateFinished,tblWorkerItems.ID_Storage AS ID_Storage,tblWorkerItems.Properties AS Properties,")
        SQL.Append("tblWorkerItems.Logs AS Logs,tblWorkerItems.LogsErrors AS LogsErrors,")

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY tblWorkerItems.DateInsert DESC")

      ' The habitat-type list is sorted by CodeFFH. The unqualified name works because the select
      ' aliases CodeFFH.
      Case clsEnums.eMasterData.FFHLRT
        SQL.Append("SELECT tblFFHLRT.ID_LRT AS ID_LRT,")
        SQL.Append("tblFFHLRT.Bezeichnung AS Bezeichnung,tblFFHLRT.CodeFFH AS CodeFFH,")

        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY CodeFFH")

      ' The assessment-criteria table joins tblArten for the species names and BfN code. The sort
      ' uses unqualified ID_Art, ID_KBSGruppe and ID_Sort.
      Case clsEnums.eMasterData.FFHKBS
        SQL.Append("SELECT tblFFHKBS.ID_KBS AS ID_KBS,tblFFHKBS.ID_Art AS ID_Art,tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe,")
        SQL.Append("tblFFHKBS.Kriterium AS Kriterium,tblFFHKBS.Kriterium_Info AS Kriterium_Info,")
        SQL.Append("tblFFHKBS.Einheit AS Einheit,tblFFHKBS.A AS A,tblFFHKBS.B AS B,")
        SQL.Append("tblFFHKBS.C AS C,tblFFHKBS.ID_Mapping AS ID_Mapping,tblFFHKBS.JahrVon AS JahrVon,tblFFHKBS.JahrBis AS JahrBis,")

        ' The loop adds seventeen flag columns, Flag_20001 to Flag_20017, each under its own name
        ' and each ending in a comma.
        For ijahr As Integer = 20001 To 20017
          SQL.Append("tblFFHKBS.Flag_" & ijahr & " AS Flag_" & ijahr & ",")
        Next

        SQL.Append("tblFFHKBS.ID_DataType AS ID_DataType,tblFFHKBS.Grenze_A AS Grenze_A,tblFFHKBS.Grenze_C AS Grenze_C,")
        SQL.Append("tblFFHKBS.IDs_Required AS IDs_Required,tblFFHKBS.Flag_Begruendung AS Flag_Begruendung,tblFFHKBS.ID_Sort AS ID_Sort,")
        SQL.Append("tblArten.Art_Deutsch AS Art_Deutsch,tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich,tblArten.BfN_Code AS BfN_Code,")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY ID_Art, ID_KBSGruppe, ID_Sort")

      ' The habitat-type criteria mirror the species criteria. They join tblFFHLRT instead of
      ' tblArten and add the same seventeen flag columns.
      Case clsEnums.eMasterData.FFHKBSLRT
        SQL.Append("SELECT tblFFHKBSLRT.ID_KBSLRT AS ID_KBSLRT,tblFFHKBSLRT.ID_LRT AS ID_LRT,tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe,")
        SQL.Append("tblFFHKBSLRT.Kriterium AS Kriterium,tblFFHKBSLRT.Kriterium_Info AS Kriterium_Info,")
        SQL.Append("tblFFHKBSLRT.Einheit AS Einheit,tblFFHKBSLRT.A AS A,tblFFHKBSLRT.B AS B,")
        SQL.Append("tblFFHKBSLRT.C AS C,tblFFHKBSLRT.ID_Mapping AS ID_Mapping,tblFFHKBSLRT.JahrVon AS JahrVon,tblFFHKBSLRT.JahrBis AS JahrBis,")

        For ijahr As Integer = 20001 To 20017
          SQL.Append("tblFFHKBSLRT.Flag_" & ijahr & " AS Flag_" & ijahr & ",")
        Next

        SQL.Append("tblFFHKBSLRT.ID_DataType AS ID_DataType,tblFFHKBSLRT.Grenze_A AS Grenze_A,tblFFHKBSLRT.Grenze_C AS Grenze_C,")
        SQL.Append("tblFFHKBSLRT.IDs_Required AS IDs_Required,tblFFHKBSLRT.Flag_Begruendung AS Flag_Begruendung,tblFFHKBSLRT.ID_Sort AS ID_Sort,")
        SQL.Append("tblFFHLRT.CodeFFH AS CodeFFH,tblFFHLRT.Bezeichnung AS Bezeichnung,")
        '#########################################################################################################################
        Global.NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Me._App.Database.OLEDBConnection)

        SQL.Remove(SQL.Length - 1, 1)

        '#########################################################################################################################
        SQL.Append(Me.GetSQLPart(Me._SQLFilter))
        SQL.Append(" ORDER BY ID_LRT, ID_KBSLRTGruppe, ID_Sort")

    End Select


    ' A type with no case leaves the builder empty and ends here with an exception. So does a
    ' missing connection, checked next, and then no query is run.
    If SQL.ToString <> "" Then
      If Me._App.Database.OLEDBConnection Is Nothing = False Then
        ' The query runs with the configured timeout and open transaction, capped at MaxRows. The
        ' result replaces _Dataset.
        Me._Dataset = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, SQL.ToString, Me._App.Database.CommandTimeOut, False, Me._App.Database.OLEDBTransaction, False, Me.MaxRows)
      Else
        Throw New Exception("Die Datenbankverbindung ist nicht gültig.")
      End If
    Else
      Throw New Exception("Die SQL-Abfrage ist leer.")
    End If

    ' All post-processing works on the first table of the result. If GetDataSet returns Nothing,
    ' every pass is skipped.
    If Me._Dataset Is Nothing = False Then

      ' For observers, the row whose GUID_Beobachter equals the fixed GUID below is removed from
      ' the table. GUID_Equal does the comparison, and a NULL GUID is read as an empty string.
      Select Case Me._Type
        Case clsEnums.eMasterData.Beobachter
          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows
            If Global.NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("GUID_Beobachter"), "").ToString, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
              Me._Dataset.Tables(0).Rows.Remove(rws)
              ' Leaving the loop right after Remove avoids going on with a For Each over a row
              ' collection that has just changed. It also means only the first matching row is
              ' removed.
              Exit For
            End If
          Next
      End Select

      Select Case Me._Type
        ' Both species queries get the same row pass: Red List stand merge, TaxaStatus text and
        ' the valid-name columns.
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.SpezielleArtengruppe_Arten, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten

          Dim SQLList As New System.Text.StringBuilder
          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows

            ' For each Red List column pair present, a non-empty stand is appended in brackets.
            ' For example, RL20016 "3" with RLStand20016 "x" becomes "3 (x)". An empty or NULL
            ' stand leaves the RL value unchanged.
            For ijahr As Integer = 20001 To 20017
              If rws.Table.Columns.Contains("RLStand" & ijahr) Then
                If Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("RLStand" & ijahr), "").ToString.Trim <> "" Then
                  rws.Item("RL" & ijahr) = rws.Item("RL" & ijahr) & " (" & Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("RLStand" & ijahr), "").ToString.Trim & ")"
                End If
              End If
            Next


            ' TaxaStatus gets the enum description of ID_TaxaStatus, with a NULL id read as 0
            ' before the enum cast.
            If rws.Table.Columns.Contains("TaxaStatus") Then
              rws.Item("TaxaStatus") = clsEnums.GetEnumDescription(CType(Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_TaxaStatus"), 0), clsEnums.eTaxaStatus))
            End If

            ' Art_Wissenschaftlich_Valid keeps the parent name for TaxaGueltig, is blanked for
            ' TaxaSynonym, and takes the row's own scientific name for any other status. A NULL
            ' status is read as 0 and follows whichever case 0 matches.
            If rws.Table.Columns.Contains("Art_Wissenschaftlich_Valid") Then
              Select Case Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_TaxaStatus"), 0)
                Case clsEnums.eTaxaStatus.TaxaGueltig
                Case clsEnums.eTaxaStatus.TaxaSynonym
                  rws.Item("Art_Wissenschaftlich_Valid") = ""
                Case Else
                  rws.Item("Art_Wissenschaftlich_Valid") = rws.Item("Art_Wissenschaftlich")
              End Select

            End If

            ' Autor_Valid follows the same three-way rule, using the row's own Autor as the
            ' fallback.
            If rws.Table.Columns.Contains("Autor_Valid") Then
              Select Case Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_TaxaStatus"), 0)
                Case clsEnums.eTaxaStatus.TaxaGueltig
                Case clsEnums.eTaxaStatus.TaxaSynonym
                  rws.Item("Autor_Valid") = ""
                Case Else
                  rws.Item("Autor_Valid") = rws.Item("Autor")
              End Select
            End If

          Next

        Case clsEnums.eMasterData.User
          ' btbuf is reused for every conversion. Stored rights are bytes turned into text through
          ' Array_To_String, and default values are sent through String_To_Array and back the same
          ' way.
          Dim VB6Functions As New NORNERIO.Standard.BaseClasses.clsVB6Compatibility
          Dim btbuf() As Byte

          'Das Datset erzeugen (Das ist notwendig, damit bei der Umwandlung keine Exception auftritt)
          Me._Dataset.Tables(0).Columns.Add("Export", System.Type.GetType("System.Boolean"))
          ' Twelve Boolean columns and one String column, DomainUser, receive the decoded values.
          ' A row whose value is not set keeps DBNull in that column.
          Me._Dataset.Tables(0).Columns.Add("ExportMBCS", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("Import", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("EditKorrekturItems", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("SQLSelect", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("SQLUpdate", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("FFHMonitoring", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("OnlyProtect", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("NoIntern", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("NoFalse", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("DomainUser", System.Type.GetType("System.String"))
          Me._Dataset.Tables(0).Columns.Add("DisableUserSQL", System.Type.GetType("System.Boolean"))
          Me._Dataset.Tables(0).Columns.Add("DisableHerausgabe", System.Type.GetType("System.Boolean"))


          ' Each user row is decoded independently. Conversion errors inside the Try blocks are
          ' swallowed, so a failing field leaves only that field's target unset.
          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows
            Dim strUserGroup As String = ""
            ' A NULL UserGroup is read as "0" and a failed conversion leaves the empty string, so
            ' both end in the Case Else branch below.
            Try
              If IsDBNull(rws.Item("UserGroup")) Then
                btbuf = VB6Functions.String_To_Array("0")
              Else
                btbuf = CType(rws.Item("UserGroup"), Byte())
              End If
              strUserGroup = VB6Functions.Array_To_String(btbuf)
            Catch ex As System.Exception
            End Try

            Dim UserGroup As clsEnums.eUserGroup = Nothing
            ' Stored groups are the strings "1" to "4". Any other value gives an empty
            ' Benutzergruppe, and UserGroup then keeps its default value for this row in the
            ' default-rights lookups below.
            Select Case strUserGroup
              Case "1"
                strUserGroup = "Gast"
                UserGroup = clsEnums.eUserGroup.Gast_1
              Case "2"
                strUserGroup = "Erfasser"
                UserGroup = clsEnums.eUserGroup.Erfasser_2
              Case "3"
                strUserGroup = "Administrator"
                UserGroup = clsEnums.eUserGroup.Admin_3
              Case "4"
                strUserGroup = "Datenbankadministrator"
                UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
              Case Else
                strUserGroup = ""
            End Select
            ' The group name is written before the rights are resolved. strUserGroup is then
            ' reused as a scratch text for every later field.
            rws.Item("Benutzergruppe") = strUserGroup
            strUserGroup = ""
            ' Listenbegrenzung receives the decoded MaxListe text, with NULL read as "0". It is
            ' stored as text, not converted to a number.
            Try
              If Not rws.Item("MaxListe") Is Nothing Then
                If IsDBNull(rws.Item("MaxListe")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("MaxListe"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("Listenbegrenzung") = strUserGroup
              End If
            Catch ex As System.Exception
            End Try
            strUserGroup = ""
            ' For each right that has a group default, a result above -1 from
            ' GetUserGroupDefaultRightsData wins over the user's stored value. Only -1 or lower
            ' falls back to the stored image.
            Dim I As Integer = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Export)
            If I > -1 Then
              ' The default is sent through the same byte round trip as stored values. For
              ' example, I = 1 becomes "1", and CBool("1") is True, while I = 0 gives False.
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("Export") = CBool(strUserGroup)
            Else
              ' The stored image is used only when the group has no default. A NULL image is read
              ' as "0", that is False.
              Try
                If Not rws.Item("ImgExport") Is Nothing Then
                  If IsDBNull(rws.Item("ImgExport")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgExport"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("Export") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If
            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.ExportMBCS)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("ExportMBCS") = CBool(strUserGroup)
            Else
              Try
                ' When ImgExportMBCS is NULL, the plain export image is used instead. The right
                ' then follows Export, and is False only when both are NULL.
                If Not rws.Item("ImgExportMBCS") Is Nothing Then
                  If IsDBNull(rws.Item("ImgExportMBCS")) Then
                    If IsDBNull(rws.Item("ImgExport")) Then
                      btbuf = VB6Functions.String_To_Array("0")
                    Else
                      btbuf = CType(rws.Item("ImgExport"), Byte())
                    End If
                  Else
                    btbuf = CType(rws.Item("ImgExportMBCS"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("ExportMBCS") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If
            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Import)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("Import") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgImport") Is Nothing Then
                  If IsDBNull(rws.Item("ImgImport")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgImport"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("Import") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.EditKorrekturItems)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("EditKorrekturItems") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgEditKorrekturItems") Is Nothing Then
                  If IsDBNull(rws.Item("ImgEditKorrekturItems")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgEditKorrekturItems"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("EditKorrekturItems") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            ' SQLSelect and SQLUpdate have no group-default lookup and always come from the stored
            ' images. NoFalse and DisableUserSQL below are handled the same way.
            strUserGroup = ""
            Try
              If Not rws.Item("ImgSQLSelect") Is Nothing Then
                If IsDBNull(rws.Item("ImgSQLSelect")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("ImgSQLSelect"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("SQLSelect") = CBool(strUserGroup)
              End If
            Catch ex As System.Exception
            End Try

            strUserGroup = ""
            Try
              If Not rws.Item("ImgSQLUpdate") Is Nothing Then
                If IsDBNull(rws.Item("ImgSQLUpdate")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("ImgSQLUpdate"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("SQLUpdate") = CBool(strUserGroup)
              End If
            Catch ex As System.Exception
            End Try


            strUserGroup = ""
            ' The source mode is shown as the enum description. A group default is converted
            ' directly, while a stored value is used only when it passes IsNumber, otherwise the
            ' placeholder stays empty.
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.UseHerkuenfte)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("Herkuenfte_Modus") = clsEnums.GetEnumDescription(CType(CInt(strUserGroup.Trim), clsEnums.eModeHerkunft))
            Else
              Try
                If Not rws.Item("ImgUseHerkuenfte") Is Nothing Then
                  If IsDBNull(rws.Item("ImgUseHerkuenfte")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgUseHerkuenfte"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strUserGroup.Trim) Then
                    rws.Item("Herkuenfte_Modus") = clsEnums.GetEnumDescription(CType(CInt(strUserGroup.Trim), clsEnums.eModeHerkunft))
                  End If
                End If
              Catch ex As System.Exception
              End Try
            End If

            strUserGroup = ""
            Try
              ' Herkuenfte_Anzahl counts the source GUIDs stored for the user. A NULL image or the
              ' text "0" gives 0.
              If Not rws.Item("ImgHerkuenfte") Is Nothing Then
                If IsDBNull(rws.Item("ImgHerkuenfte")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("ImgHerkuenfte"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                Dim IAnzahl As Integer = 0
                If Not strUserGroup.Trim = "0" Then
                  ' The stored text is split on "|", empty parts are skipped and only parts that
                  ' pass IsGUID are counted. For example, two GUIDs followed by a trailing "|"
                  ' give 2.
                  Dim lst() As String = strUserGroup.Split(New Char() {CChar("|")})
                  For Each item As String In lst
                    If item.Trim = "" Then
                      Continue For
                    End If
                    If Global.NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(item) Then
                      IAnzahl += 1
                    End If
                  Next
                End If
                rws.Item("Herkuenfte_Anzahl") = IAnzahl
              End If
            Catch ex As System.Exception
            End Try

            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.FFHMonitoring)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("FFHMonitoring") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgFFHMonitoring") Is Nothing Then
                  If IsDBNull(rws.Item("ImgFFHMonitoring")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgFFHMonitoring"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("FFHMonitoring") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.OnlyProtected)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("OnlyProtect") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgOnlyProtect") Is Nothing Then
                  If IsDBNull(rws.Item("ImgOnlyProtect")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgOnlyProtect"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("OnlyProtect") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            strUserGroup = ""
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.NoIntern)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("NoIntern") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgNoIntern") Is Nothing Then
                  If IsDBNull(rws.Item("ImgNoIntern")) Then
                    btbuf = VB6Functions.String_To_Array("0")
                  Else
                    btbuf = CType(rws.Item("ImgNoIntern"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("NoIntern") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            strUserGroup = ""
            Try
              If Not rws.Item("ImgNoFalse") Is Nothing Then
                If IsDBNull(rws.Item("ImgNoFalse")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("ImgNoFalse"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("NoFalse") = CBool(strUserGroup)
              End If
            Catch ex As System.Exception
            End Try


            strUserGroup = ""
            Try
              ' DomainUser is stored Base64-encoded. NULL becomes an empty buffer and text, and a
              ' decode failure is swallowed, leaving the column DBNull.
              If Not rws.Item("ImgDomainUser") Is Nothing Then
                If IsDBNull(rws.Item("ImgDomainUser")) Then
                  btbuf = VB6Functions.String_To_Array("")
                Else
                  btbuf = CType(rws.Item("ImgDomainUser"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("DomainUser") = Global.NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(strUserGroup.Trim).Trim
              End If
            Catch ex As System.Exception
            End Try

            strUserGroup = ""
            ' DisableHerausgabe is resolved like the other rights, but with a different default
            ' for missing data.
            I = Me._App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.DisableHerausgabe)
            If I > -1 Then
              btbuf = VB6Functions.String_To_Array(I.ToString.Trim)
              strUserGroup = VB6Functions.Array_To_String(btbuf)
              rws.Item("DisableHerausgabe") = CBool(strUserGroup)
            Else
              Try
                If Not rws.Item("ImgDisableHerausgabe") Is Nothing Then
                  If IsDBNull(rws.Item("ImgDisableHerausgabe")) Then
                    ' Unlike every other right, a NULL image here is read as "1", so a user with
                    ' nothing stored is shown with Herausgabe disabled.
                    btbuf = VB6Functions.String_To_Array("1")
                  Else
                    btbuf = CType(rws.Item("ImgDisableHerausgabe"), Byte())
                  End If
                  strUserGroup = VB6Functions.Array_To_String(btbuf)
                  rws.Item("DisableHerausgabe") = CBool(strUserGroup)
                End If
              Catch ex As System.Exception
              End Try
            End If

            ' DisableUserSQL has no group default and a NULL image reads as "0", so it shows False
            ' when nothing is stored.
            strUserGroup = ""
            Try
              If Not rws.Item("ImgDisableUserSQL") Is Nothing Then
                If IsDBNull(rws.Item("ImgDisableUserSQL")) Then
                  btbuf = VB6Functions.String_To_Array("0")
                Else
                  btbuf = CType(rws.Item("ImgDisableUserSQL"), Byte())
                End If
                strUserGroup = VB6Functions.Array_To_String(btbuf)
                rws.Item("DisableUserSQL") = CBool(strUserGroup)
              End If
            Catch ex As System.Exception
            End Try
          Next

          '##############################################################################################
          ' Die bereits umgewandelte Spalte wieder entfernen
          '##############################################################################################
          Me._Dataset.Tables(0).Columns.Remove("UserGroup")
          ' The raw columns can be removed only after the row loop has finished reading them. Each
          ' name must exist in the table, because DataColumnCollection.Remove throws for an
          ' unknown column name. The UserSQL column is not among them and stays as read.
          Me._Dataset.Tables(0).Columns.Remove("MaxListe")
          Me._Dataset.Tables(0).Columns.Remove("ImgExport")
          Me._Dataset.Tables(0).Columns.Remove("ImgExportMBCS")
          Me._Dataset.Tables(0).Columns.Remove("ImgImport")
          Me._Dataset.Tables(0).Columns.Remove("ImgSQLSelect")
          Me._Dataset.Tables(0).Columns.Remove("ImgEditKorrekturItems")
          Me._Dataset.Tables(0).Columns.Remove("ImgSQLUpdate")
          Me._Dataset.Tables(0).Columns.Remove("ImgFFHMonitoring")
          Me._Dataset.Tables(0).Columns.Remove("ImgOnlyProtect")
          Me._Dataset.Tables(0).Columns.Remove("ImgNoIntern")
          Me._Dataset.Tables(0).Columns.Remove("ImgNoFalse")
          Me._Dataset.Tables(0).Columns.Remove("ImgUseHerkuenfte")
          Me._Dataset.Tables(0).Columns.Remove("ImgHerkuenfte")
          Me._Dataset.Tables(0).Columns.Remove("ImgDisableHerausgabe")
          Me._Dataset.Tables(0).Columns.Remove("ImgDisableUserSQL")
          Me._Dataset.Tables(0).Columns.Remove("ImgDomainUser")

        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement

          ' Tabelle is added after the query and filled from ID_TableType for the three known
          ' values. Any other value leaves it DBNull.
          Me._Dataset.Tables(0).Columns.Add("Tabelle", System.Type.GetType("System.String"))
          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows
            ' A NULL ID_TableType defaults to "1", so such rows are shown as Beobachtungsdaten.
            Dim strTableType As String = Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_TableType"), "1").ToString
            Select Case strTableType
              Case "1"
                rws.Item("Tabelle") = "Beobachtungsdaten"
              Case "2"
                rws.Item("Tabelle") = "Stammdaten (Arten)"
              Case "3"
                rws.Item("Tabelle") = "Orte und Gebiete"
            End Select
          Next

        Case clsEnums.eMasterData.WorkerItems

          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows
            ' Both texts are enum descriptions, with NULL ids read as "0" before CInt and the enum
            ' cast.
            rws.Item("WorkerTyp") = clsEnums.GetEnumDescription(CType(CInt(Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_WorkerTyp"), "0")), clsEnums.eWorkerItemType))
            rws.Item("Status") = clsEnums.GetEnumDescription(CType(CInt(Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_Status"), "0")), clsEnums.eWorkerItemStatus))
          Next

        Case clsEnums.eMasterData.Beobachter
          For Each rws As System.Data.DataRow In Me._Dataset.Tables(0).Rows
            ' Personentyp fills the empty placeholder selected in the query from ID_Personentyp,
            ' with NULL read as 0.
            rws.Item("Personentyp") = clsEnums.GetEnumDescription(CType(CInt(Global.NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rws.Item("ID_Personentyp"), 0)), clsEnums.ePersonentyp))
          Next

        Case clsEnums.eMasterData.WMS

          ' WMS rows come from the service list held by the application, not from the database.
          ' They are appended to the empty, schema-only table returned by the WHERE 1=0 query.
          Dim WMSServices As NORNERIO.Standard.GIS.clsWMSServices = Application.NetObjects.GetWMSServices
          For i As Integer = 0 To WMSServices.Count - 1
            ' Only services whose Bundesland converts to a number of 0 or more are listed.
            ' Negative values are skipped.
            If CInt(WMSServices.Item(i).Bundesland) >= 0 Then
              Dim rwService As System.Data.DataRow = Me._Dataset.Tables(0).NewRow
              With rwService
                .Item("GUID_WMS") = WMSServices.Item(i).GUID_WMS
                .Item("ID_Bundesland") = WMSServices.Item(i).Bundesland
                .Item("Bundesland") = Global.NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(WMSServices.Item(i).Bundesland)
                .Item("BasisURL") = WMSServices.Item(i).BasisURL
                .Item("SRS") = WMSServices.Item(i).SRS
                .Item("Layer") = WMSServices.Item(i).Layer
                .Item("Titel") = WMSServices.Item(i).Titel
                .Item("Format") = WMSServices.Item(i).Format
                .Item("ScaleHintMin") = WMSServices.Item(i).ScaleHint_Min
                .Item("ScaleHintMax") = WMSServices.Item(i).ScaleHint_Max
                .Item("UseTransparent") = WMSServices.Item(i).UseTransparent
                .Item("Transparent") = WMSServices.Item(i).Transparent
                .Item("Copyright") = WMSServices.Item(i).Copyright
                .Item("Gruppe") = WMSServices.Item(i).Group
                .Item("Styles") = WMSServices.Item(i).Styles
                .Item("Abstract") = WMSServices.Item(i).Abstract
                .Item("AccessConstraints") = WMSServices.Item(i).AccessConstraints
                .Item("xMinBBox") = WMSServices.Item(i).xMinWGS84
                .Item("xMaxBBox") = WMSServices.Item(i).xMaxWGS84
                .Item("yMinBBox") = WMSServices.Item(i).yMinWGS84
                .Item("yMaxBBox") = WMSServices.Item(i).yMaxWGS84
                .Item("Username") = WMSServices.Item(i).UsernameIntern
                .Item("ConfigFile") = WMSServices.Item(i).ConfigFile
                ' The stored password is never copied into the table. A non-empty one is shown as
                ' "****", an empty one as "".
                If WMSServices.Item(i).PasswordIntern.Trim <> "" Then
                  .Item("Password") = "****"
                Else
                  .Item("Password") = ""
                End If
                .Item("ID_AuthType") = WMSServices.Item(i).AuthType
                Select Case WMSServices.Item(i).AuthType
                  Case Global.NORNERIO.Standard.GIS.clsWMSService.eAuthType.PasswordProtected
                    .Item("AuthType") = "Kennwortgeschützt"
                  Case Else
                    .Item("AuthType") = ""
                End Select
                .Item("MergeLayers") = WMSServices.Item(i).MergeLayers
                .Item("MergeLayersTransparent") = WMSServices.Item(i).MergeLayersTransparent
                .Item("ID_LayerType") = WMSServices.Item(i).LayerType
                ' Any layer type other than the two named ones is shown as "Hintergrundlayer". The
                ' raw enum value stays in ID_LayerType.
                Select Case WMSServices.Item(i).LayerType
                  Case Global.NORNERIO.Standard.GIS.clsWMSService.eLayerType.WebTileKarte_Layer
                    .Item("LayerType") = "WebTileKarte-Layer"
                  Case Global.NORNERIO.Standard.GIS.clsWMSService.eLayerType.Ueberlagerungslayer
                    .Item("LayerType") = "Überlagerungslayer"
                  Case Else
                    .Item("LayerType") = "Hintergrundlayer"
                End Select
                .Item("ID_Sort") = WMSServices.Item(i).ID_Sort
                .Item("Opacity") = WMSServices.Item(i).Opacity
              End With
              Me._Dataset.Tables(0).Rows.Add(rwService)
            End If
          Next

        Case clsEnums.eMasterData.WMTS

          Dim GMapCustomProvider As NORNERIO.Standard.GIS.clsGMapMaps = Application.NetObjects.GetWMTSProvider
          ' WMTS rows come from the sorted map providers, without those listed in
          ' Application.ExcludeGMapMaps. One row is added per provider.
          For Each m As KeyValuePair(Of String, GMapProvider) In GMapCustomProvider.GetMapProvidersSorted("", Application.ExcludeGMapMaps)
            Dim rnw As System.Data.DataRow = Me._Dataset.Tables(0).NewRow

            With rnw
              .Item("GUID_WMTS") = m.Value.Id.ToString
              .Item("Caption") = CStr(m.Value.Name)
              .Item("Copyright") = CStr(m.Value.Copyright)
              .Item("InvertedAxisY") = m.Value.InvertedAxisY
              ' MinZoom is copied directly, while a MaxZoom without a value is stored as DBNull.
              If m.Value.MaxZoom.HasValue = True Then
                .Item("MaxZoom") = m.Value.MaxZoom
              Else
                .Item("MaxZoom") = DBNull.Value
              End If
              .Item("MinZoom") = m.Value.MinZoom
              .Item("URLFormat") = CStr(m.Value.RefererUrl)
              .Item("UrlFormatOverlay") = ""
              .Item("ID_AuthType") = 0
              .Item("AuthType") = ""

              ' TileSize is stored as "width,height" text. For example, a 256 by 256 tile gives
              ' "256,256".
              .Item("TileSize") = m.Value.Projection.TileSize.Width & "," & m.Value.Projection.TileSize.Height

              ' When the provider has an area, the origin is its top-left corner and the latitude
              ' and longitude limits come from its edges. A WMTSProvider overwrites these with its
              ' own values below.
              If m.Value.Area.HasValue = True Then
                .Item("OriginX") = m.Value.Area.Value.Left
                .Item("OriginY") = m.Value.Area.Value.Top
                .Item("MinLatitude") = m.Value.Area.Value.Bottom
                .Item("MaxLatitude") = m.Value.Area.Value.Top
                .Item("MinLongitude") = m.Value.Area.Value.Left
                .Item("MaxLongitude") = m.Value.Area.Value.Right
              End If
            End With

            ' Only WMTSProvider instances carry credentials, the tile-matrix values and their own
            ' URL formats. Other providers keep the generic values set above.
            If TypeOf CType(m.Value, Object) Is Global.GMap.Net.MapProviders.WMTSProvider Then

              rnw.Item("Username") = CStr(CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).Username)
              If CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).Password.Trim <> "" Then
                rnw.Item("Password") = "****"
              Else
                rnw.Item("Password") = ""
              End If
              rnw.Item("OriginX") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).OriginX
              rnw.Item("OriginY") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).OriginY
              rnw.Item("MinLatitude") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).MinLatitude
              rnw.Item("MaxLatitude") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).MaxLatitude
              rnw.Item("MinLongitude") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).MinLongitude
              rnw.Item("MaxLongitude") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).MaxLongitude
              rnw.Item("ScaleDenominator") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).ScaleDenominator
              rnw.Item("MatrixSize") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).MatrixSize
              rnw.Item("Proj4") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).Proj4
              rnw.Item("URLFormat") = CStr(CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).UrlFormat)
              rnw.Item("UrlFormatOverlay") = CStr(CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).UrlFormatOverlay)
              rnw.Item("ID_AuthType") = CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).AuthType
              Select Case CType(m.Value, Global.GMap.Net.MapProviders.WMTSProvider).AuthType
                Case Global.GMap.NET.MapProviders.eAuthType.PasswordProtected
                  rnw.Item("AuthType") = "Kennwortgeschützt"
                Case Else
                  rnw.Item("AuthType") = ""
              End Select
            End If

            ' The URL columns are overwritten once more by the formats from
            ' GetMapProviderURLFormat, with the three "&APPTYPE=" parameters stripped.
            ' String.Replace is case-sensitive, so only those exact spellings are removed.
            Dim strURL As String = Global.NORNERIO.Standard.GIS.clsFunctions.GetMapProviderURLFormat(m.Value)
            strURL = strURL.Replace("&APPTYPE=400", "")
            strURL = strURL.Replace("&APPTYPE=300", "")
            strURL = strURL.Replace("&APPTYPE=200", "")

            ' "URLFormat" finds the column aliased UrlFormat because DataRow lookup by column name
            ' falls back to a case-insensitive match.
            rnw.Item("URLFormat") = strURL.Trim

            strURL = Global.NORNERIO.Standard.GIS.clsFunctions.GetMapProviderURLFormatOverlay(m.Value)
            strURL = strURL.Replace("&APPTYPE=400", "")
            strURL = strURL.Replace("&APPTYPE=300", "")
            strURL = strURL.Replace("&APPTYPE=200", "")

            rnw.Item("UrlFormatOverlay") = strURL.Trim

            ' Providers of type WMTSBKGTopPlusOpen get a fixed caption in place of the provider
            ' name.
            If TypeOf CType(m.Value, Object) Is Global.GMap.Net.MapProviders.WMTSBKGTopPlusOpen Then
              rnw.Item("Caption") = "BKG (TopPlusOpen)"
            End If

            Me._Dataset.Tables(0).Rows.Add(rnw)
          Next


      End Select

    End If


    '##############################################################################################
    Select Case DBMS()
      ' UpdateDataBaseFlagFields runs only on SQL Server and Access, with the no-display list
      ' built at the start. Other systems return the table without this step.
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me._App.NetObjects.Functions.UpdateDataBaseFlagFields(Me._Dataset, "", List_NoDisplayFields)
    End Select
    '##############################################################################################

  End Sub
#End Region


#End Region

End Class
