' Merges a synonym species record into its valid taxon. In tblArten it picks one value per field,
' preferring the synonym's, and writes it to both rows. It then moves the synonym's detail,
' phenogram and region rows to the valid ID, first removing the valid taxon's rows whose composite
' key collides with one of them. It copies differing memo texts from the synonym to the valid
' taxon and blanks the synonym's memos. Every statement resets Flag_Sync to 0 on the rows it
' changes, and the collision removal must run before each move.
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums.eTableFields
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports System.Web.HttpUtility
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsReferenzEditor

    ''' <summary>
    ''' Gleicht Rote Liste, Schutz und Memos zwischen Synonym und gültigem Taxon ab (vorhandene Werte des Synonyms haben Vorrang) und hängt Details, Phänogramm und Regionen vom Synonym auf das gültige Taxon um
    ''' </summary>
    Public Sub Arten_CheckDetails(ID_Art_Synonym As Integer, ID_Art_Valid As Integer)
        ' *******************************************************************************************************
        ' Arten aktualisieren
        ' *******************************************************************************************************
        Dim SQLString As New StringBuilder
        ' Both datasets are reused: first they hold the two tblArten rows, and from the memo
        ' section on they hold the two tblArtenMemos rows.
        Dim RL_Synonym As DataSet
        Dim RL_Valid As DataSet
        Dim ValueSynonym As String = ""
        Dim ValueValid As String = ""
        Dim FinalValue As String = ""
        Dim Fieldnames As New List(Of String)

        ' A zero ID on either side stops the method before any query runs, so nothing is
        ' half-merged.
        If ID_Art_Synonym = 0 Then Exit Sub
        If ID_Art_Valid = 0 Then Exit Sub

        ' Rote Liste
        Fieldnames.Clear()
        ' FFH and BNatSchG follow the same text merge rule as the RL columns in the numbered loop
        ' further down.
        Fieldnames.Add("FFH")
        Fieldnames.Add("BNatSchG")

        ' Both rows are read once, before any UPDATE, so every field below is decided from this
        ' snapshot rather than from values already rewritten. Only row 0 of each result is used,
        ' and a missing row leaves that side's value empty.
        RL_Valid = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArten WHERE ID_Art=" & ID_Art_Valid)
        RL_Synonym = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArten WHERE ID_Art=" & ID_Art_Synonym)

        ' Each field name is put straight into the UPDATE text, so the list must hold only real
        ' tblArten column names.
        For Each Fieldname In Fieldnames

            ' Values auslesen
            ValueSynonym = ""
            ValueValid = ""
            FinalValue = ""

            ' Rote Liste von Valid auslesen
            If RL_Valid.Tables(0).Rows.Count > 0 Then
                ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item(Fieldname), "")
            End If

            ' Rote Liste von Synonym auslesen
            If RL_Synonym.Tables(0).Rows.Count > 0 Then
                ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item(Fieldname), "")
            End If

            ' Wert
            If ValueValid.Trim <> "" Then
                ' Valid gefüllt --> Wert von Valid nehmen
                FinalValue = ValueValid.Trim
            End If

            ' The synonym is checked last and overwrites the valid value whenever it is non-empty.
            ' For example, valid "V" and synonym "2" gives "2", valid "V" and synonym empty gives
            ' "V", and both empty gives an empty string.
            If ValueSynonym.Trim <> "" Then
                ' Synonym gefüllt --> Wert von Synonym nehmen
                FinalValue = ValueSynonym.Trim
            End If

            ' Sync Flag anpassen
            SQLString.Clear()
            ' The chosen value is written to both the synonym and the valid row, so the two
            ' records agree afterwards.
            SQLString.Append("UPDATE tblArten SET " & Fieldname & "=" & FormatValue(FinalValue, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            ' The inequality filter skips rows that already hold the final value, so Flag_Sync is
            ' reset only where the field really changes.
            SQLString.Append("ID_Art IN (" & ID_Art_Valid & "," & ID_Art_Synonym & ") AND " & Fieldname & " <> " & FormatValue(FinalValue, True, True))
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        Next


        ' The loop covers 17 suffixes, and each suffix names a column pair: RLnnnnn (merged as
        ' text) and BLnnnnn (merged as a 0/1 flag), for example RL20001 and BL20001.
        For n = 20001 To 20017
            ' *******************************************************************************************************
            ' Tabelle Arten
            ' *******************************************************************************************************
            ' Values auslesen
            ValueSynonym = ""
            ValueValid = ""
            FinalValue = ""

            ' Rote Liste von Valid auslesen
            If RL_Valid.Tables(0).Rows.Count > 0 Then
                ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("RL" & n), "")
            End If

            ' Rote Liste von Synonym auslesen
            If RL_Synonym.Tables(0).Rows.Count > 0 Then
                ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("RL" & n), "")
            End If

            ' Wert
            If ValueValid.Trim <> "" Then
                ' Valid gefüllt --> Wert von Valid nehmen
                FinalValue = ValueValid.Trim
            End If

            If ValueSynonym.Trim <> "" Then
                ' Synonym gefüllt --> Wert von Synonym nehmen
                FinalValue = ValueSynonym.Trim
            End If

            ' Sync Flag anpassen
            SQLString.Clear()
            ' This uses the same both-rows write and the same inequality filter as the
            ' FFH/BNatSchG loop, applied to the RL column of this suffix.
            SQLString.Append("UPDATE tblArten SET RL" & n & "=" & FormatValue(FinalValue, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art IN (" & ID_Art_Valid & "," & ID_Art_Synonym & ") AND RL" & n & " <> " & FormatValue(FinalValue, True, True))
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

            ' *******************************************************************************************************
            ' Schutz
            ' *******************************************************************************************************
            ' Values auslesen
            ValueSynonym = "0"
            ' The "0" defaults hold only when the row is missing. When a row exists, the read
            ' below replaces them with the stored text.
            ValueValid = "0"
            FinalValue = "0"

            ' Schutz von Valid auslesen
            If RL_Valid.Tables(0).Rows.Count > 0 Then
                ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("BL" & n), "")
            End If

            ' Schutz von Synonym auslesen
            If RL_Synonym.Tables(0).Rows.Count > 0 Then
                ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("BL" & n), "")
            End If

            ' Werte normalisieren (nur 1 oder 0)

            ' ValueValid
            If ValueValid.Trim <> "" Then
                ' Matching is done after trimming and lowercasing, so "WAHR " or "True" becomes
                ' "1". Any other non-empty text, such as "nein" or "2", becomes "0".
                Select Case ValueValid.Trim.ToLower
                    Case "1", "ja", "true", "wahr"
                        ValueValid = "1"
                    Case Else
                        ValueValid = "0"
                End Select
            End If

            ' ValueSynonym
            If ValueSynonym.Trim <> "" Then
                Select Case ValueSynonym.Trim.ToLower
                    Case "1", "ja", "true", "wahr"
                        ValueSynonym = "1"
                    Case Else
                        ValueSynonym = "0"
                End Select
            End If

            ' Wert
            If ValueValid.Trim <> "0" Then
                ' Valid <> 0 --> Wert von Valid nehmen
                FinalValue = ValueValid.Trim
            End If

            ' Because any "1" replaces the default and the synonym is checked last, the result is
            ' effectively an OR. Valid "1" with synonym "0" gives "1", valid "0" with synonym "1"
            ' gives "1", and both "0" gives "0".
            If ValueSynonym.Trim <> "0" Then
                ' Synonym <> 0 --> Wert von Synonym nehmen
                FinalValue = ValueSynonym.Trim
            End If

            ' Sync Flag anpassen
            SQLString.Clear()
            ' FinalValue is put in unquoted as a numeric literal, which relies on the
            ' normalization above having reduced it to 1 or 0.
            SQLString.Append("UPDATE tblArten SET BL" & n & "=" & FinalValue & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art IN (" & ID_Art_Valid & "," & ID_Art_Synonym & ") AND BL" & n & " <> " & FinalValue)
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        Next


        ' *******************************************************************************************************
        ' Tabelle Details
        ' *******************************************************************************************************
        SQLString.Clear()
        ' This step hard-deletes the valid taxon's non-deleted detail rows with a negative ID
        ' whose key also occurs among the synonym's live detail rows. The key folds two columns
        ' into one number: Bundesland 3 with Referenz 12 gives 3 + 1200000 = 1200003. Distinct
        ' pairs give distinct keys only while ID_Bundesland stays between 0 and 99999.
        SQLString.Append("DELETE FROM tblArtenDetails ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_ArtenDetails < 0 AND ")
        SQLString.Append("ID_Bundesland + ID_Referenz * 100000 IN (SELECT ID_Bundesland + ID_Referenz * 100000 FROM tblArtenDetails WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        ' The same collision test applies to rows with a positive ID, but these are only flagged
        ' as deleted and marked for sync instead of being removed.
        SQLString.Append("UPDATE tblArtenDetails SET Flag_Deleted = 1, Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_ArtenDetails > 0 AND ")
        SQLString.Append("ID_Bundesland + ID_Referenz * 100000 IN (SELECT ID_Bundesland + ID_Referenz * 100000 FROM tblArtenDetails WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        ' The move runs last. If it ran first, the subqueries above would find no synonym rows any
        ' more, and the valid taxon would keep both copies of every colliding key. Rows the
        ' synonym has already flagged as deleted stay with the synonym.
        SQLString.Append("UPDATE tblArtenDetails SET ID_Art = " & ID_Art_Valid & ", Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Synonym & " AND Flag_Deleted=0")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)


        ' *******************************************************************************************************
        ' Tabelle Phänogramm
        ' *******************************************************************************************************
        SQLString.Clear()
        SQLString.Append("DELETE FROM tblArtenPhaenogramm ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_Phaenogramm < 0 AND ")
        ' Phenogram rows collide on start, end and type folded into one number. For example, start
        ' 5, end 9 and type 2 give 5 + 9000 + 2000000 = 2009005. The key is unambiguous only while
        ' start and end stay below 1000.
        SQLString.Append("Zeitraum_Beginn + Zeitraum_Ende * 1000 + ID_Phaenogrammtyp * 1000000 IN (SELECT Zeitraum_Beginn + Zeitraum_Ende * 1000 + ID_Phaenogrammtyp * 1000000 FROM tblArtenPhaenogramm WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        ' As with details, colliding valid rows with a negative ID were hard-deleted just above,
        ' and rows with a positive ID are flagged here.
        SQLString.Append("UPDATE tblArtenPhaenogramm SET Flag_Deleted = 1, Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_Phaenogramm > 0 AND ")
        SQLString.Append("Zeitraum_Beginn + Zeitraum_Ende * 1000 + ID_Phaenogrammtyp * 1000000 IN (SELECT Zeitraum_Beginn + Zeitraum_Ende * 1000 + ID_Phaenogrammtyp * 1000000 FROM tblArtenPhaenogramm WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        ' Re-pointing comes after both removal steps, for the same reason as in the details table.
        SQLString.Append("UPDATE tblArtenPhaenogramm SET ID_Art = " & ID_Art_Valid & ", Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Synonym & " AND Flag_Deleted=0")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)


        ' *******************************************************************************************************
        ' Tabelle Regionen
        ' *******************************************************************************************************
        SQLString.Clear()
        SQLString.Append("DELETE FROM tblArtenRegionMapping ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_Mapping < 0 AND ")
        ' Region mappings collide on region type plus region times 100. For example, type 4 and
        ' region 37 give 3704. The key is unambiguous only while the type value stays below 100.
        SQLString.Append("ID_ArtenRegionTyp + ID_ArtenRegion * 100 IN (SELECT ID_ArtenRegionTyp + ID_ArtenRegion * 100 FROM tblArtenRegionMapping WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        SQLString.Append("UPDATE tblArtenRegionMapping SET Flag_Deleted = 1, Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Valid & " AND Flag_Deleted = 0 AND ID_Mapping > 0 AND ")
        SQLString.Append("ID_ArtenRegionTyp + ID_ArtenRegion * 100 IN (SELECT ID_ArtenRegionTyp + ID_ArtenRegion * 100 FROM tblArtenRegionMapping WHERE ID_Art=" & ID_Art_Synonym & " AND Flag_Deleted=0)")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

        SQLString.Clear()
        ' Only the synonym's live mappings move. Mappings it has flagged as deleted keep the
        ' synonym ID.
        SQLString.Append("UPDATE tblArtenRegionMapping SET ID_Art = " & ID_Art_Valid & ", Flag_Sync = 0 ")
        SQLString.Append("WHERE ")
        SQLString.Append("ID_Art = " & ID_Art_Synonym & " AND Flag_Deleted=0")
        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)


        ' *******************************************************************************************************
        ' Tabelle Memo
        ' *******************************************************************************************************
        Application.NetObjects.Functions.OracleUpdateCLOB_Clear()

        ' Loading the memo rows into the same two datasets replaces the tblArten snapshot, which
        ' is no longer needed at this point. The CLOB queue was cleared just before, so only the
        ' entries added below are handled by the DoWork call after the four memo fields.
        RL_Valid = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenMemos WHERE ID_Art=" & ID_Art_Valid)
        RL_Synonym = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenMemos WHERE ID_Art=" & ID_Art_Synonym)

        ' *******************************************************************************************************
        ' BemerkungTaxonomie
        ' *******************************************************************************************************
        ' Values auslesen
        ValueSynonym = ""
        ValueValid = ""

        ' BemerkungTaxonomie von Valid auslesen
        If RL_Valid.Tables(0).Rows.Count > 0 Then
            ' This memo field is copied only when the synonym's trimmed text is non-empty and
            ' differs from the valid one. Even then it replaces a valid text that is already
            ' filled, so the synonym always takes precedence here.
            ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("BemerkungTaxonomie"), "")
        End If

        ' BemerkungTaxonomie von Synonym auslesen
        If RL_Synonym.Tables(0).Rows.Count > 0 Then
            ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("BemerkungTaxonomie"), "")
        End If

        ' Wert
        If ValueValid.Trim <> ValueSynonym.Trim And ValueSynonym.Trim <> "" Then
            ' Sync Flag anpassen
            If ValueSynonym.Length > 4000 Then
                ' Length is checked on the untrimmed text. A 5000-character memo is passed in full
                ' (trimmed) to the CLOB queue for the valid row, while the plain UPDATE below
                ' carries only its first 4000 characters.
                Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblArtenMemos", "BemerkungTaxonomie", ValueSynonym.Trim, "ID_Art=" & ID_Art_Valid)
                ValueSynonym = ValueSynonym.Substring(0, 4000)
            End If

            SQLString.Clear()
            ' The UPDATE targets only an existing memo row of the valid taxon. If the valid taxon
            ' has no tblArtenMemos row, nothing is written.
            SQLString.Append("UPDATE tblArtenMemos SET BemerkungTaxonomie=" & FormatValue(ValueSynonym, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art=" & ID_Art_Valid)
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)
        End If

        ' *******************************************************************************************************
        ' Erscheinung
        ' *******************************************************************************************************
        ' Values auslesen
        ValueSynonym = ""
        ValueValid = ""

        ' Erscheinung von Valid auslesen
        If RL_Valid.Tables(0).Rows.Count > 0 Then
            ' Erscheinung follows the same copy rule and the same 4000-character split as
            ' BemerkungTaxonomie.
            ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("Erscheinung"), "")
        End If

        ' Erscheinung von Synonym auslesen
        If RL_Synonym.Tables(0).Rows.Count > 0 Then
            ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("Erscheinung"), "")
        End If

        ' Wert
        If ValueValid.Trim <> ValueSynonym.Trim And ValueSynonym.Trim <> "" Then
            ' Sync Flag anpassen
            If ValueSynonym.Length > 4000 Then
                ' The same CLOB queue is used, so all long texts are written together by the
                ' single DoWork call.
                Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblArtenMemos", "Erscheinung", ValueSynonym.Trim, "ID_Art=" & ID_Art_Valid)
                ValueSynonym = ValueSynonym.Substring(0, 4000)
            End If

            SQLString.Clear()
            SQLString.Append("UPDATE tblArtenMemos SET Erscheinung=" & FormatValue(ValueSynonym, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art=" & ID_Art_Valid)
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)
        End If

        ' *******************************************************************************************************
        ' BiologieOekologie
        ' *******************************************************************************************************
        ' Values auslesen
        ValueSynonym = ""
        ValueValid = ""

        ' BiologieOekologie von Valid auslesen
        If RL_Valid.Tables(0).Rows.Count > 0 Then
            ' BiologieOekologie follows the same copy rule and the same 4000-character split.
            ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("BiologieOekologie"), "")
        End If

        ' BiologieOekologie von Synonym auslesen
        If RL_Synonym.Tables(0).Rows.Count > 0 Then
            ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("BiologieOekologie"), "")
        End If

        ' Wert
        If ValueValid.Trim <> ValueSynonym.Trim And ValueSynonym.Trim <> "" Then
            ' Sync Flag anpassen
            If ValueSynonym.Length > 4000 Then
                Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblArtenMemos", "BiologieOekologie", ValueSynonym.Trim, "ID_Art=" & ID_Art_Valid)
                ValueSynonym = ValueSynonym.Substring(0, 4000)
            End If
            SQLString.Clear()
            SQLString.Append("UPDATE tblArtenMemos SET BiologieOekologie=" & FormatValue(ValueSynonym, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art=" & ID_Art_Valid)
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)
        End If

        ' *******************************************************************************************************
        ' VerbreitungHerkunft
        ' *******************************************************************************************************
        ' Values auslesen
        ValueSynonym = ""
        ValueValid = ""

        ' VerbreitungHerkunft von Valid auslesen
        If RL_Valid.Tables(0).Rows.Count > 0 Then
            ' VerbreitungHerkunft follows the same copy rule and the same 4000-character split.
            ValueValid = NZ(RL_Valid.Tables(0).Rows(0).Item("VerbreitungHerkunft"), "")
        End If

        ' VerbreitungHerkunft von Synonym auslesen
        If RL_Synonym.Tables(0).Rows.Count > 0 Then
            ValueSynonym = NZ(RL_Synonym.Tables(0).Rows(0).Item("VerbreitungHerkunft"), "")
        End If

        ' Wert
        If ValueValid.Trim <> ValueSynonym.Trim And ValueSynonym.Trim <> "" Then
            ' Sync Flag anpassen
            If ValueSynonym.Length > 4000 Then
                Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblArtenMemos", "VerbreitungHerkunft", ValueSynonym.Trim, "ID_Art=" & ID_Art_Valid)
                ValueSynonym = ValueSynonym.Substring(0, 4000)
            End If
            SQLString.Clear()
            SQLString.Append("UPDATE tblArtenMemos SET VerbreitungHerkunft=" & FormatValue(ValueSynonym, True, True) & ", Flag_Sync=0 ")
            SQLString.Append("WHERE ")
            SQLString.Append("ID_Art=" & ID_Art_Valid)
            Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)
        End If

        ' The queue is processed after all four fields have been queued and before the synonym's
        ' memos are blanked below.
        Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(DataBase.Connection, 0, Nothing)

        SQLString.Clear()
        ' The synonym's memo texts have by now been carried over wherever they were non-empty and
        ' differed, so all four fields are emptied on the synonym row.
        SQLString.Append("UPDATE tblArtenMemos SET BemerkungTaxonomie='', Erscheinung='', BiologieOekologie='', VerbreitungHerkunft='', Flag_Sync=0 ")
        SQLString.Append("WHERE ")
        ' The filter limits the blanking to rows that still hold some memo text, so Flag_Sync is
        ' not reset on an already empty row. The Oracle and Access branches build the same
        ' condition.
        Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
            Case eDBMS.eOracle
                SQLString.Append("ID_Art=" & ID_Art_Synonym & " AND (BemerkungTaxonomie <> '' OR Erscheinung <> '' OR BiologieOekologie <> '' OR VerbreitungHerkunft <> '')")
            Case eDBMS.eAccess
                SQLString.Append("ID_Art=" & ID_Art_Synonym & " AND (BemerkungTaxonomie <> '' OR Erscheinung <> '' OR BiologieOekologie <> '' OR VerbreitungHerkunft <> '')")
            Case Else
                ' For any other DBMS, each column is cast to varchar(MAX) before the comparison
                ' with an empty string, because large-object text column types do not accept <>
                ' directly.
                SQLString.Append("ID_Art=" & ID_Art_Synonym & " AND (CAST(BemerkungTaxonomie AS varchar(MAX)) <> '' OR CAST(Erscheinung AS varchar(MAX)) <> '' OR CAST(BiologieOekologie AS varchar(MAX)) <> '' OR CAST(VerbreitungHerkunft AS varchar(MAX)) <> '')")
        End Select

        Application.NetObjects.Access.Execute(DataBase.Connection, SQLString.ToString)

    End Sub


End Class
