' Tallies one observation row into running counters held in _CheckData, each a dictionary from a
' string key to a count. Every call bumps a combined usage/precision counter. It bumps a quality
' counter when the quality ID is numeric. It also bumps at most one species counter, chosen by the
' first test on ID_Art that matches: negative evidence, not mapped, dummy species, or
' disturbance-sensitive. The counts build up across calls, since nothing here clears them. For a
' dummy species, the key comes from the row's child detail rows, reached through the named DataSet
' relation.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions


Partial Public Class clsCheck_MBCS


#Region "Do_CheckBeobachtungen_AddToCheckData"
    Private Sub Do_CheckBeobachtungen_AddToCheckData(ByVal oRow As DataRow, ByVal GUID_Daten As String)

        Dim ID_String As String = ""
        Dim ID_Art As String = ""
        Dim ID_Art_neu As String = ""
        Dim oDetails() As DataRow
        ' Both stay 0 when their column is missing or its value is not numeric, so such rows still
        ' count, under key part 0.
        Dim ID_Verwendung As Integer = 0
        Dim ID_Herausgabe As Integer = 0

        If oRow.Table.Columns.Contains("ID_Verwendung") Then
            ID_String = NZ(oRow("ID_Verwendung"), "").ToString.Trim
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_String) Then ID_Verwendung = CType(ID_String, Integer)
        End If

        If oRow.Table.Columns.Contains("ID_Herausgabegenauigkeit") Then
            ID_String = NZ(oRow("ID_Herausgabegenauigkeit"), "").ToString.Trim
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_String) Then ID_Herausgabe = CType(ID_String, Integer)
        End If

        ' ID_String is reused as a scratch key. For example, usage 2 with no precision column
        ' gives the key "2|0".
        ID_String = ID_Verwendung & "|" & ID_Herausgabe


        ' Increment-or-add: the first occurrence of a key stores 1, and later ones add 1.
        If _CheckData.Beobachtungen_DataVerwendungHerausgabe.ContainsKey(ID_String) Then
            _CheckData.Beobachtungen_DataVerwendungHerausgabe(ID_String) = _CheckData.Beobachtungen_DataVerwendungHerausgabe.Item(ID_String) + 1
        Else
            _CheckData.Beobachtungen_DataVerwendungHerausgabe.Add(ID_String, 1)
        End If

        If oRow.Table.Columns.Contains("ID_Qualitaet") Then
            ID_String = NZ(oRow("ID_Qualitaet"), "").ToString.Trim
            ' Empty or non-numeric quality values are not counted at all.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_String) Then
                If _CheckData.Beobachtungen_DataQualitaet.ContainsKey(ID_String) Then
                    _CheckData.Beobachtungen_DataQualitaet(ID_String) = _CheckData.Beobachtungen_DataQualitaet.Item(ID_String) + 1
                Else
                    _CheckData.Beobachtungen_DataQualitaet.Add(ID_String, 1)
                End If
            End If
        End If

        If oRow.Table.Columns.Contains("ID_Art") Then
            ID_String = NZ(oRow("ID_Art"), "").ToString.Trim
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_String) Then
                ' Only the first matching branch runs, so a row is counted in at most one species
                ' category. A numeric species that matches none of them is counted nowhere.
                If Me.Application.NetObjects.Functions.IsNegativNachweis(ID_String) Then
                    'Negativnachweis
                    If oRow.Table.Columns.Contains("ID_Art_Negativnachweis") Then
                        ' A numeric replacement species replaces the key. Otherwise the counter is
                        ' keyed by the original ID_Art.
                        ID_Art_neu = NZ(oRow("ID_Art_Negativnachweis"), "").ToString.Trim
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_Art_neu) Then
                            ID_String = ID_Art_neu
                        End If
                    End If

                    If _CheckData.Beobachtungen_DataNegativnachweisArten.ContainsKey(ID_String) Then
                        _CheckData.Beobachtungen_DataNegativnachweisArten(ID_String) = _CheckData.Beobachtungen_DataNegativnachweisArten.Item(ID_String) + 1
                    Else
                        _CheckData.Beobachtungen_DataNegativnachweisArten.Add(ID_String, 1)
                    End If

                ElseIf Me.Application.NetObjects.Functions.IsNichtKartiert(ID_String) Then
                    'Nicht kartiert
                    If oRow.Table.Columns.Contains("ID_Art_NichtKartiert") Then
                        ' Same substitution as for negative evidence, using the not-mapped
                        ' replacement column.
                        ID_Art_neu = NZ(oRow("ID_Art_NichtKartiert"), "").ToString.Trim
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ID_Art_neu) Then
                            ID_String = ID_Art_neu
                        End If
                    End If

                    If _CheckData.Beobachtungen_DataNichtKartierteArten.ContainsKey(ID_String) Then
                        _CheckData.Beobachtungen_DataNichtKartierteArten(ID_String) = _CheckData.Beobachtungen_DataNichtKartierteArten.Item(ID_String) + 1
                    Else
                        _CheckData.Beobachtungen_DataNichtKartierteArten.Add(ID_String, 1)
                    End If

                ElseIf Me.Application.NetObjects.Functions.IsDummyArt(ID_String) Then
                    ' Fallback key used when no observer text is found, so all such rows share one
                    ' counter.
                    ID_Art_neu = "DummyArt"
                    If _Dataset.Tables.Contains("tblDetails") Then
                        'RelationName: "Relation_tblDaten_tblDetails"
                        oDetails = oRow.GetChildRows("Relation_tblDaten_tblDetails")
                        ' The loop never exits early, so the last non-empty ID_UF = 3 detail wins.
                        ' With texts "A" then "B", the key becomes "B".
                        For Each oDetail As DataRow In oDetails
                            'BEI EINER DUMMY ART SIND IN DEN DETAILS DIE BEOBACHTERTEXTE (ID_UF = 3) NUR IN DIESEM FALL
                            'NOTWENDIG, DA NICHTS ZUORDENBAR IST
                            If NZ(oDetail("ID_UF"), 0) = 3 Then
                                If NZ(oDetail("Wert"), "").ToString.Trim <> "" Then
                                    ID_Art_neu = NZ(oDetail("Wert"), "").ToString.Trim
                                End If
                            End If
                        Next
                    End If
                    ' This dictionary is keyed by free observer text, not a numeric ID, so
                    ' identical texts from different rows add to the same counter.
                    If _CheckData.Beobachtungen_DataNichtEingepflegteArten.ContainsKey(ID_Art_neu) Then
                        _CheckData.Beobachtungen_DataNichtEingepflegteArten(ID_Art_neu) = _CheckData.Beobachtungen_DataNichtEingepflegteArten.Item(ID_Art_neu) + 1
                    Else
                        _CheckData.Beobachtungen_DataNichtEingepflegteArten.Add(ID_Art_neu, 1)
                    End If

                ElseIf _IDs_Art_Stoerungsempfindlich.Contains(ID_String) Then
                    'STÖRUNGSEMPFINDLICHE ARTEN
                    If _CheckData.Beobachtungen_DataStoerungsempfindlicheArten.ContainsKey(ID_String) Then
                        ' Reached only for IDs in _IDs_Art_Stoerungsempfindlich that failed all
                        ' three earlier tests.
                        _CheckData.Beobachtungen_DataStoerungsempfindlicheArten(ID_String) = _CheckData.Beobachtungen_DataStoerungsempfindlicheArten.Item(ID_String) + 1
                    Else
                        _CheckData.Beobachtungen_DataStoerungsempfindlicheArten.Add(ID_String, 1)
                    End If

                End If
            End If
        End If


    End Sub
#End Region


End Class
