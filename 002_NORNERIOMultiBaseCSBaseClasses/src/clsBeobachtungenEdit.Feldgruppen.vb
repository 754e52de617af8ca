' Checks whether every record of a group observation matches the first record in its base fields,
' and resets the save counters. The check reads the first entry of the class-level GUID_Daten list
' as the reference row, then loads the remaining records from tblDaten in batched IN queries and
' compares each selected column. Progress events are raised while it runs, and the shared
' SaveDataCancelRequested flag can stop it early. The differing fields come back as a list of
' display labels, and the group GUID is returned through the ByRef parameter.
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBeobachtungenEdit

#Region "Feldgruppen"
    ''' <summary>
    ''' Prüft ob alle Datensätze einer Gruppenbeobachtung in den Basisinformationen
    ''' mit dem ersten Datensatz übereinstimmen
    ''' </summary>
    ''' <param name="GUID_Group">Referenzübergabe der GUID der Gruppe der Beobachtung (wird aus den Datensätzen gesetzt)</param>
    ''' <returns>Liste der Eigenschaften die nicht übereinstimmen</returns>
    Private Function CheckBeobachtungenForGroup(ByRef GUID_Group As String) As List(Of String)
        ' Holds the shared SELECT without a WHERE clause, so the reference query and every batch
        ' query return the same column set.
        Dim SQLQuery As New StringBuilder
        Dim SQLQueryCondition As New StringBuilder
        Dim DS_Base As DataSet
        Dim DS As DataSet
        Dim NotEqual As New List(Of String)


        ' Keeps each label only once, so xWGS84 and yWGS84 differing together still yield a single
        ' "Koordinaten" entry.
        Dim coll As New HashSet(Of String)


        ' With fewer than two records there is nothing to compare, so the list is empty and
        ' GUID_Group is left unchanged.
        If GUID_Daten.Count < 2 Then Return NotEqual
        RaiseEvent Progress_SetProgressData("Basisinformationen für Gruppenbeobachtung überprüfen", GUID_Daten.Count)
        SQLQuery.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, Datum AS Datum, GUID_Beobachter AS GUID_Beobachter, xWGS84 AS xWGS84, ")
        SQLQuery.Append("yWGS84 AS yWGS84, Biotop AS Biotop, MTB AS MTB, MTBQ AS MTBQ, ")
        SQLQuery.Append("ID_Toleranz AS ID_Toleranz, Monat AS Monat, Jahr AS Jahr, GUID_Herkunft AS GUID_Herkunft, ")
        SQLQuery.Append("ID_GenauigkeitDatum AS ID_GenauigkeitDatum, GUID_Ort AS GUID_Ort, Flag_Basisort AS Flag_Basisort, Hoehe AS Hoehe, ")
        SQLQuery.Append("Region AS Region, Quelle AS Quelle, Raster AS Raster, ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ")
        SQLQuery.Append("ID_Verwendung AS ID_Verwendung, GUID_Group AS GUID_Group FROM tblDaten ")
        DS_Base = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLQuery.ToString & "WHERE GUID_Daten=" & FormatGUID(GUID_Daten(0), Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If DS_Base.Tables(0) Is Nothing Then Return NotEqual
        If DS_Base.Tables(0).Rows.Count = 0 Then Return NotEqual
        ' A NULL group on the reference row becomes an empty string here and can be filled from a
        ' later row.
        GUID_Group = NZ(DS_Base.Tables(0).Rows(0)("GUID_Group"), "").ToString
        SQLQueryCondition.Clear()
        ' Starts at index 1 because index 0 is the reference record.
        For i As Integer = 1 To GUID_Daten.Count - 1
            ' On cancel the function still returns the differences found so far, so the list may
            ' be incomplete.
            If SaveDataCancelRequested Then
                Exit For
            End If
            ' Lets the UI process messages, which is also how a cancel request can be set while
            ' the loop runs.
            DoEvents()
            If SQLQueryCondition.Length = 0 Then
                SQLQueryCondition.Append(FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SQLQueryCondition.Append("," & FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If
            ' The length is checked after appending, so a batch can exceed MaxQueryLength by one
            ' GUID. The last index always flushes the remainder. For example, with five records
            ' and a large limit, a single query for indices 1 to 4 runs at i = 4.
            If SQLQueryCondition.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLQuery.ToString & "WHERE GUID_Daten IN (" & SQLQueryCondition.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SQLQueryCondition.Clear()
                ' An empty batch result still advances the progress once, because Continue For
                ' skips the step at the end of the loop.
                If DS.Tables(0) Is Nothing OrElse DS.Tables(0).Rows.Count = 0 Then
                    RaiseEvent Progress_PerformProgressStep()
                    Continue For
                End If
                For Each DRBeo As DataRow In DS.Tables(0).Rows
                    If SaveDataCancelRequested Then
                        Exit For
                    End If
                    DoEvents()
                    ' Takes the group from the first compared row while it is still empty. Later
                    ' rows cannot overwrite it once it is set.
                    If GUID_Empty(GUID_Group) Then
                        GUID_Group = NZ(DRBeo("GUID_Group"), "").ToString
                    End If

                    ' Loops over the reference row's columns, which works because both queries
                    ' share the same SELECT list.
                    For Each dcGruppe As DataColumn In DS_Base.Tables(0).Columns
                        ' The group GUID is not compared, so records with different groups are not
                        ' reported.
                        If dcGruppe.ColumnName.Trim.ToLower = "guid_group" Then
                        ElseIf NZ(DRBeo(dcGruppe.ColumnName), "").ToString.Trim.ToLower <> NZ(DS_Base.Tables(0).Rows(0)(dcGruppe.ColumnName), "").ToString.Trim.ToLower Then
                            Dim ColName As String
                            ' Column names match here exactly and case-sensitively. Unmapped
                            ' columns such as Ortsbezeichnung or Datum are reported under their
                            ' raw column name.
                            Select Case dcGruppe.ColumnName
                                Case "GUID_Beobachter"
                                    If coll.Add("Beobachter") Then
                                        NotEqual.Add("Beobachter")
                                    End If
                                Case "xWGS84", "yWGS84"
                                    If coll.Add("Koordinaten") Then
                                        NotEqual.Add("Koordinaten")
                                    End If
                                Case "ID_Toleranz"
                                    If coll.Add("Toleranz") Then
                                        NotEqual.Add("Toleranz")
                                    End If
                                Case "GUID_Herkunft"
                                    If coll.Add("Herkunft") Then
                                        NotEqual.Add("Herkunft")
                                    End If
                                Case "ID_GenauigkeitDatum"
                                    If coll.Add("Datumsgenauigkeit") Then
                                        NotEqual.Add("Datumsgenauigkeit")
                                    End If
                                Case "GUID_Ort"
                                    If coll.Add("Ortszuordnung") Then
                                        NotEqual.Add("Ortszuordnung")
                                    End If
                                Case "Flag_Basisort"
                                    If coll.Add("Basisort") Then
                                        NotEqual.Add("Basisort")
                                    End If
                                Case "Hoehe"
                                    If coll.Add("Höhe") Then
                                        NotEqual.Add("Höhe")
                                    End If
                                Case "ID_Herausgabegenauigkeit"
                                    If coll.Add("Herausgabegenauigkeit") Then
                                        NotEqual.Add("Herausgabegenauigkeit")
                                    End If
                                Case "ID_Verwendung"
                                    If coll.Add("Verwendung") Then
                                        NotEqual.Add("Verwendung")
                                    End If
                                Case Else
                                    ColName = dcGruppe.ColumnName
                                    If coll.Add(ColName) Then
                                        NotEqual.Add(ColName)
                                    End If
                            End Select
                        End If
                    Next
                Next
            End If
            ' Advances the progress once per record index after the first, whether or not a query
            ' ran.
            RaiseEvent Progress_PerformProgressStep()
        Next
        ' Labels appear in the order their differences were first found.
        Return NotEqual
    End Function
#End Region

#Region "Clearfunktionen"
    ''' <summary>
    ''' Sets all twelve result and exclusion counters back to zero.
    ''' </summary>
    Private Sub ClearCounters()
        Count_Error = 0
        Count_Updated = 0
        Count_Excluded = 0
        Count_Excluded_GUID_Daten_GUID_Group = 0
        Count_Excluded_GUID_Daten_GUID_Ort = 0
        Count_Excluded_GUID_Daten_InValid_ID_Art = 0
        Count_Excluded_GUID_Daten_InValid_ID_Ortstyp = 0
        Count_Excluded_GUID_Daten_In_Service = 0
        Count_Excluded_GUID_Daten_Locked = 0
        Count_Excluded_GUID_Daten_NoRight = 0
        Count_Excluded_GUID_Daten_No_GUID_Ort = 0
        Count_Excluded_GUID_Daten_Wrong_Kategorie = 0
    End Sub
#End Region

End Class
