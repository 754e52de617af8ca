' Turns the filter fields of this control into one SQL condition string and passes it to whoever
' handles the SetFilter event. Either filter button calls DoSetFilter, which closes open combos
' and raises SetFilter with the result of GetFilter. GetFilter calls StoreData first, then visits
' each field whose entry in the control's default indexer (Me(eFilterFields.X)) is True and hands
' condition fragments to a clsQueryBuilder, whose QueryText becomes the result. Identifiers,
' numeric lookup IDs, counts with operators, LIKE texts, a region, dates and years each get their
' own formatting, and text matching depends on the active DBMS. GetRelation serves only the count
' fields.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.ctlRegion
Imports NORNERIO.MultiBaseCS.BaseClasses.modLanguageTools
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAppConfig
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.PropertyGrid.clsCustomPropertyGrid
Imports NORNERIO.Standard.PropertyGrid.Attributes

Partial Public Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Closes any open combo before the filter is built and raised. GetFilter is evaluated as the
    ''' event argument, so when no criterion is set the user sees GetFilter's warning and the
    ''' handlers still receive an empty string.
    ''' </summary>
    Private Sub DoSetFilter()

        CloseCombos()
        RaiseEvent SetFilter(GetFilter)

    End Sub

    ''' <summary>
    ''' One handler serves both filter buttons, so the two buttons always behave identically.
    ''' </summary>
    Private Sub cmdSetFilter_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetFilter.Click, cmdSetFilter2.Click

        DoSetFilter()

    End Sub

    ''' <summary>
    ''' Picks the comparison operator written in a count field's text. The checks run in order, and
    ''' each one fires only while no operator has been found yet. Two-character forms are therefore
    ''' tested before "&lt;", "&gt;" and "=". For example "&lt;=5" yields "&lt;=" rather than
    ''' "&lt;". Reversed spellings are normalised, so "=&lt;" gives "&lt;=" and "=&gt;" gives
    ''' "&gt;=".
    ''' </summary>
    Private Function GetRelation(value As String) As String

        GetRelation = ""

        If value.Contains("<>") And GetRelation = "" Then GetRelation = "<>"
        If value.Contains("<=") And GetRelation = "" Then GetRelation = "<="
        If value.Contains(">=") And GetRelation = "" Then GetRelation = ">="
        If value.Contains("=<") And GetRelation = "" Then GetRelation = "<="
        If value.Contains("=>") And GetRelation = "" Then GetRelation = ">="
        If value.Contains("<") And GetRelation = "" Then GetRelation = "<"
        If value.Contains(">") And GetRelation = "" Then GetRelation = ">"
        If value.Contains("=") And GetRelation = "" Then GetRelation = "="

        ' Text with no operator at all, such as "12", falls back to "=". The result is therefore
        ' never empty, and callers can always remove it from the text and append it to a column
        ' name.
        If GetRelation.Trim = "" Then GetRelation = "="

    End Function

    Private Function GetFilter() As String

        Dim oQuery As New clsQueryBuilder
        Dim oRegion As clsRegion
        Dim stText As String
        Dim stRel As String

        ' Runs before any field value or filter flag below is read.
        StoreData()

        ' Person and source fields add an equality on their GUID column, but only when the field
        ' holds a non-empty GUID. FormatGUID is given the OLE DB connection so that the literal is
        ' written in the form that connection expects.
        If Me(eFilterFields.Beobachter) Then
            If GUID_Empty(txtBeobachter.Value.Trim) = False Then oQuery.AddQuery("tblDaten.GUID_Beobachter=" & FormatGUID(txtBeobachter.Value, Me.Application.Database.OLEDBConnection, , True))
        End If

        If Me(eFilterFields.Bestimmer) Then
            If GUID_Empty(txtBestimmer.Value.Trim) = False Then oQuery.AddQuery("tblDaten.GUID_Bestimmer=" & FormatGUID(txtBestimmer.Value, Me.Application.Database.OLEDBConnection, , True))
        End If

        If Me(eFilterFields.GeprueftVon) Then
            If GUID_Empty(txtGeprueftVon.Value.Trim) = False Then oQuery.AddQuery("tblDaten.GUID_GeprueftVon=" & FormatGUID(txtGeprueftVon.Value, Me.Application.Database.OLEDBConnection, , True))
        End If

        If Me(eFilterFields.Herkunft) Then
            If GUID_Empty(txtHerkunft.Value.Trim) = False Then oQuery.AddQuery("tblDaten.GUID_Herkunft=" & FormatGUID(txtHerkunft.Value, Me.Application.Database.OLEDBConnection, , True))
        End If

        If Me(eFilterFields.Sammlung) Then
            If GUID_Empty(txtSammlung.Value.Trim) = False Then oQuery.AddQuery("tblDaten.GUID_Sammlung=" & FormatGUID(txtSammlung.Value, Me.Application.Database.OLEDBConnection, , True))
        End If

        ' For Art, Gruppe and Ortszuordnung the Tag already holds a complete condition, which is
        ' added unchanged. NZ turns a Tag of Nothing into "", so an unset Tag adds no condition.
        If Me(eFilterFields.Art) Then
            If NZ(Me.txtArt.Tag, "").Trim <> "" Then oQuery.AddQuery(Me.txtArt.Tag)
        End If

        If Me(eFilterFields.Gruppe) Then
            If NZ(Me.txtGruppe.Tag, "").Trim <> "" Then oQuery.AddQuery(Me.txtGruppe.Tag)
        End If

        If Me(eFilterFields.Ortszuordnung) Then
            If NZ(Me.txtOrtszuordnung.Tag, "").Trim <> "" Then oQuery.AddQuery(Me.txtOrtszuordnung.Tag)
        End If

        ' Lookup-ID fields add "column=value" only when the trimmed value is numeric and not "0".
        ' Zero means nothing was chosen. For example "3" adds "tblDaten.ID_Nachweistyp=3", while
        ' "0" or a blank field adds nothing.
        If Me(eFilterFields.Nachweistyp) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtNachweisTyp.Value.Trim) = True Then
                If txtNachweisTyp.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Nachweistyp=" & txtNachweisTyp.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Reproduktion) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtReproduktion.Value.Trim) = True Then
                If txtReproduktion.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Reproduktion=" & txtReproduktion.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Verhalten) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtVerhalten.Value.Trim) = True Then
                If txtVerhalten.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Verhalten=" & txtVerhalten.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Herausgabe) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtHerausgabe.Value.Trim) = True Then
                If txtHerausgabe.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Herausgabegenauigkeit=" & txtHerausgabe.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Verwendung) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtVerwendung.Value.Trim) = True Then
                If txtVerwendung.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Verwendung=" & txtVerwendung.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.MTB) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtMTB.Value.Trim) = True Then
                If txtMTB.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.MTB=" & txtMTB.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Toleranz) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtToleranz.Value.Trim) = True Then
                If txtToleranz.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Toleranz=" & txtToleranz.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Qualitaet) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtQualitaet.Value.Trim) = True Then
                If txtQualitaet.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Qualitaet=" & txtQualitaet.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Einheit) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtEinheit.Value.Trim) = True Then
                If txtEinheit.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Einheit=" & txtEinheit.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Zusatzmodul) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtZusatzmodul.Value.Trim) = True Then
                If txtZusatzmodul.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_AddIn=" & txtZusatzmodul.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Quartier) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtQuartier.Value.Trim) = True Then
                If txtQuartier.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Quartiertyp=" & txtQuartier.Value.Trim)
                End If
            End If
        End If

        If Me(eFilterFields.Fundtyp) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtFundtyp.Value.Trim) = True Then
                If txtFundtyp.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDaten.ID_Fundtyp=" & txtFundtyp.Value.Trim)
                End If
            End If
        End If

        ' Unlike the other ID fields, Geschlecht is filtered on tblDatenZusatz rather than
        ' tblDaten.
        If Me(eFilterFields.Geschlecht) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtGeschlecht.Value.Trim) = True Then
                If txtGeschlecht.Value.Trim <> "0" Then
                    oQuery.AddQuery("tblDatenZusatz.ID_Geschlecht=" & txtGeschlecht.Value.Trim)
                End If
            End If
        End If

        'Filtermarkierung
        If Me(eFilterFields.Filtermarkierung) Then
            ' Only the value 1 ("marked records") produces a condition; every other number adds
            ' nothing. For Access, MySQL, SQL Server and PostgreSQL the flag is read from the
            ' database's FilterTable. Every other DBMS uses tblDaten.Flag_Filter.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtFlagFilter.Value.Trim) = True Then
                Select Case CInt(txtFlagFilter.Value.Trim)
                    Case 1      'markierte Datensätze
                        Select Case Me.Application.Database.DBMS
                            Case eDBMS.eAccess, eDBMS.eMySQL, eDBMS.eSQLServer, eDBMS.ePostGreSQL
                                oQuery.AddQuery(Me.Application.Database.FilterTable & ".Flag_Filter=1")
                            Case Else
                                oQuery.AddQuery("tblDaten.Flag_Filter=1")
                        End Select

                End Select
            End If
        End If


        'Anzahl Minimum
        If Me(eFilterFields.Anzahl_Min) Then
            ' Count fields accept an optional operator in front of the number. The reversed
            ' spellings are normalised first so that removing stRel also removes them. For
            ' example, "=<3" gives stRel "<=", the text becomes "<=3" and then "3", and the
            ' fragment is "tblDaten.Anzahl_Min<=3". Plain "7" gives "=7". If the text left over is
            ' not numeric, nothing is added.
            stText = txtAnzahl_Min.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.Anzahl_Min" & stRel & stText)
            End If
        End If

        'Anzahl Maximum
        If Me(eFilterFields.Anzahl_Max) Then
            ' Same operator parsing as Anzahl_Min, for the maximum count. For example ">10" adds
            ' "tblDaten.Anzahl_Max>10".
            stText = txtAnzahl_Max.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.Anzahl_Max" & stRel & stText)
            End If
        End If

        'Anzahl männlich
        If Me(eFilterFields.Anzahl_Maennlich) Then
            ' Same operator parsing as Anzahl_Min; the column here is AnzahlMaennl.
            stText = txtAnzahl_Maennlich.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.AnzahlMaennl" & stRel & stText)
            End If
        End If

        'Anzahl weiblich
        If Me(eFilterFields.Anzahl_Weiblich) Then
            ' Same operator parsing as Anzahl_Min; the column here is AnzahlWeibl.
            stText = txtAnzahl_Weiblich.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.AnzahlWeibl" & stRel & stText)
            End If
        End If

        'Anzahl bluehend
        If Me(eFilterFields.Anzahl_Bluehend) Then
            ' Same operator parsing as Anzahl_Min; the column here is AnzahlBluehend.
            stText = txtAnzahl_Bluehend.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.AnzahlBluehend" & stRel & stText)
            End If
        End If

        'Anzahl nicht bluehend
        If Me(eFilterFields.Anzahl_NichtBluehend) Then
            ' Same operator parsing as Anzahl_Min; the column here is AnzahlNichtBluehend.
            stText = txtAnzahl_NichtBluehend.Value.Trim
            stRel = GetRelation(stText)
            stText = stText.Trim.Replace("=<", "<=").Replace("=>", ">=").Replace(stRel, "")

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(stText) = True Then
                oQuery.AddQuery("tblDaten.AnzahlNichtBluehend" & stRel & stText)
            End If
        End If

        ' Text fields become LIKE conditions built from the text exactly as typed. No wildcards
        ' are added, so only wildcards the user types make the match partial. Single quotes are
        ' doubled so the value stays inside the SQL string literal. For SQL Server and PostgreSQL
        ' both sides are wrapped in UPPER so the match ignores case; all other DBMS get a plain
        ' LIKE.
        If Me(eFilterFields.Ortsbezeichnung) Then
            If txtOrtsbezeichnung.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Ortsbezeichnung) LIKE UPPER('" & txtOrtsbezeichnung.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Ortsbezeichnung LIKE '" & txtOrtsbezeichnung.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern as Ortsbezeichnung, applied to the Quelle column.
        If Me(eFilterFields.Quelle) Then
            If txtQuelle.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Quelle) LIKE UPPER('" & txtQuelle.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Quelle LIKE '" & txtQuelle.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern as Ortsbezeichnung, applied to the Biotop column.
        If Me(eFilterFields.Biotop) Then
            If txtBiotop.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Biotop) LIKE UPPER('" & txtBiotop.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Biotop LIKE '" & txtBiotop.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern as Ortsbezeichnung, applied to the Region text column. This is
        ' separate from the administrative-unit filter further down.
        If Me(eFilterFields.Region) Then
            If txtRegion.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Region) LIKE UPPER('" & txtRegion.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Region LIKE '" & txtRegion.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern, but this column lives in tblDatenZusatz.
        If Me(eFilterFields.WeitereBeobachter) Then
            If txtWeitereBeobachter.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDatenZusatz.WeitereBeobachter) LIKE UPPER('" & txtWeitereBeobachter.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDatenZusatz.WeitereBeobachter LIKE '" & txtWeitereBeobachter.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern as Ortsbezeichnung, applied to the Bemerkung column.
        If Me(eFilterFields.Bemerkung) Then
            If txtBemerkung.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Bemerkung) LIKE UPPER('" & txtBemerkung.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Bemerkung LIKE '" & txtBemerkung.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        ' Same LIKE pattern as Ortsbezeichnung, applied to the Geprueft_Info column.
        If Me(eFilterFields.GeprueftInfo) Then
            If txtGeprueftInfo.Value.Trim <> "" Then
                Select Case Me.Application.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                        oQuery.AddQuery("UPPER(tblDaten.Geprueft_Info) LIKE UPPER('" & txtGeprueftInfo.Value.Trim.Replace("'", "''") & "')")
                    Case Else
                        oQuery.AddQuery("tblDaten.Geprueft_Info LIKE '" & txtGeprueftInfo.Value.Trim.Replace("'", "''") & "'")
                End Select
            End If
        End If

        If Me(eFilterFields.RaeumlicheEinheit) Then
            ' The Tag is checked for Nothing before ToString is called, and an empty GUID skips
            ' the filter.
            If Me.txtAdministrativeEinheit.Tag IsNot Nothing Then
                If GUID_Empty(Me.txtAdministrativeEinheit.Tag.ToString.Trim) = False Then

                    ' The region is built from the GUID in the Tag. Its AllOrteAllChildRegionen
                    ' value is formatted into the list used in an IN clause on GUID_Ort.
                    oRegion = New clsRegion(Me.Application, Me.txtAdministrativeEinheit.Tag.ToString)

                    stText = FormatGUID(oRegion.AllOrteAllChildRegionen, Me.Application.Database.OLEDBConnection, , True)

                    ' An empty list adds no condition, so "IN ()" is never produced.
                    If stText.Trim <> "" Then
                        oQuery.AddQuery("tblDaten.GUID_Ort IN (" & stText & ")")
                    End If
                End If
            End If
        End If

        ' A single valid date matches the whole day as a half-open range, from that date inclusive
        ' to the next day exclusive. Records with a time of day still match, and the next midnight
        ' does not.
        If Me(eFilterFields.Datum) Then
            If txtDatum.Value.Trim <> "" Then
                If IsDate(txtDatum.Value) = True Then
                    oQuery.AddQuery(
                         "(tblDaten.Datum >= " & FormatDate(CDate(txtDatum.Value), Me.Application.Database.OLEDBConnection) & " AND " &
                         "tblDaten.Datum < " & FormatDate(CDate(txtDatum.Value).AddDays(1), Me.Application.Database.OLEDBConnection) & ")")
                Else
                    ' Text that is not one date is read as a range "from-to" split on "-". With
                    ' two parts, the upper bound becomes "before the day after 'to'", so 'to' is
                    ' included. Either side may be left blank or invalid and is then skipped, so
                    ' "-to" limits only the upper end. Three or more parts add nothing.
                    Dim Datum = txtDatum.Value.Trim.Split("-")

                    Select Case Datum.Length
                        Case 1
                            If IsDate(Datum(0).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum >= " & FormatDate(CDate(Datum(0).Trim), Me.Application.Database.OLEDBConnection))
                            End If
                        Case 2
                            If IsDate(Datum(1).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum < " & FormatDate(CDate(Datum(1).Trim).AddDays(1), Me.Application.Database.OLEDBConnection))
                            End If
                            If IsDate(Datum(0).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum >= " & FormatDate(CDate(Datum(0).Trim), Me.Application.Database.OLEDBConnection))
                            End If
                    End Select
                End If
            End If
        End If

        ' Same date and date-range rules as Datum, applied to Datum_GeprueftAm.
        If Me(eFilterFields.GeprueftAm) Then
            If txtGeprueftAm.Value.Trim <> "" Then
                If IsDate(txtGeprueftAm.Value) = True Then
                    oQuery.AddQuery("(tblDaten.Datum_GeprueftAm >= " & FormatDate(CDate(txtGeprueftAm.Value), Me.Application.Database.OLEDBConnection) & " AND " &
                                    "tblDaten.Datum_GeprueftAm < " & FormatDate(CDate(txtGeprueftAm.Value).AddDays(1), Me.Application.Database.OLEDBConnection) & ")")
                Else
                    ' Split into "from" and "to" as for Datum. Each valid side adds its own bound,
                    ' and 'to' is included by comparing against the following day.
                    Dim Datum = txtGeprueftAm.Value.Trim.Split("-")

                    Select Case Datum.Length
                        Case 1
                            If IsDate(Datum(0).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum_GeprueftAm >= " & FormatDate(CDate(Datum(0).Trim), Me.Application.Database.OLEDBConnection))
                            End If
                        Case 2
                            If IsDate(Datum(1).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum_GeprueftAm < " & FormatDate(CDate(Datum(1).Trim).AddDays(1), Me.Application.Database.OLEDBConnection))
                            End If
                            If IsDate(Datum(0).Trim) = True Then
                                oQuery.AddQuery("tblDaten.Datum_GeprueftAm >= " & FormatDate(CDate(Datum(0).Trim), Me.Application.Database.OLEDBConnection))
                            End If
                    End Select
                End If
            End If
        End If


        ' Only years from 1753 to 9999 are used, because the checks are strict: greater than 1752
        ' and less than 10000. A single number adds an equality. For example "1990" adds
        ' "tblDaten.Jahr=1990".
        If Me(eFilterFields.Jahr) Then
            If txtJahr.Value.Trim <> "" Then
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(txtJahr.Value) = True Then
                    If CInt(txtJahr.Value) > 1752 And CInt(txtJahr.Value) < 10000 Then
                        oQuery.AddQuery("tblDaten.Jahr=" & CInt(txtJahr.Value))
                    End If
                Else
                    ' A year range "a-b" uses two inclusive bounds, >= a and <= b, unlike the date
                    ' range, which compares against the following day. Each side is checked and
                    ' added on its own, so "2000-" adds only "Jahr >= 2000". An out-of-range side
                    ' is silently dropped.
                    Dim Jahr = txtJahr.Value.Trim.Split("-")

                    Select Case Jahr.Length
                        Case 1
                            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Jahr(0).Trim) = True Then
                                If CInt(Jahr(0).Trim) > 1752 And CInt(Jahr(0).Trim) < 10000 Then
                                    oQuery.AddQuery("tblDaten.Jahr >= " & CInt(Jahr(0).Trim))
                                End If
                            End If
                        Case 2
                            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Jahr(0).Trim) = True Then
                                If CInt(Jahr(0).Trim) > 1752 And CInt(Jahr(0).Trim) < 10000 Then
                                    oQuery.AddQuery("tblDaten.Jahr >= " & CInt(Jahr(0).Trim))
                                End If
                            End If
                            If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Jahr(1).Trim) = True Then
                                If CInt(Jahr(1).Trim) > 1752 And CInt(Jahr(1).Trim) < 10000 Then
                                    oQuery.AddQuery("tblDaten.Jahr <= " & CInt(Jahr(1).Trim))
                                End If
                            End If
                    End Select
                End If
            End If
        End If

        ' No fragment at all means nothing usable was entered. The user is warned and "" is
        ' returned, and DoSetFilter still raises SetFilter with that empty string.
        If oQuery.CountQuerys = 0 Then
            MessageBox.Show("Bitte wählen Sie die Suchkriterien für Ihre Suche aus.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GetFilter = ""
        Else
            GetFilter = oQuery.QueryText
        End If

    End Function

#Region "Click from Buttons"

    ''' <summary>
    ''' The button on each lookup field only starts its search routine; the resulting Tag is read
    ''' later by GetFilter.
    ''' </summary>
    Private Sub txtArt_ButtonClick(Sender As Object) Handles txtArt.ButtonClick

        SearchArt()

    End Sub

    Private Sub txtGruppe_ButtonClick(Sender As Object) Handles txtGruppe.ButtonClick

        SearchGruppe()

    End Sub

    Private Sub txtOrtszuordnung_ButtonClick(Sender As Object) Handles txtOrtszuordnung.ButtonClick

        SearchOrt()

    End Sub

    Private Sub txtAdministrativeEinheit_ButtonClick(Sender As Object) Handles txtAdministrativeEinheit.ButtonClick

        SearchRegion()

    End Sub

#End Region

End Class
