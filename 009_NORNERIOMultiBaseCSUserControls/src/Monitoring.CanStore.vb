' Checks the observation form before it is stored and reports each problem as a German message.
' ID_AddIn picks the control panel: the otter panel for Fischotter_Monitoring, and the wolf panel
' plus the wolf count control for every other value. Only fields that Optionen.RequiredFields
' marks as required are checked. A new record (blank GUID_Daten) is checked in full, while a
' stored record is checked only where the control's value differs from the one held in
' _Beobachtung, so a value left as it was stored passes. _Beobachtung and _Fundpunkt are read
' without a Nothing check and must be set before this runs.
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class Monitoring
    Inherits UserControl

#Region "Frmls-Prozeduren"

#Region "Formularprozeduren"

#End Region
#Region "User-Control Prozeduren"


#End Region

#End Region

    ''' <summary>
    ''' Returns False if any check fails. A failed check does not stop validation; each one adds
    ''' a German message to Errors. A caller must pass a list variable to see the messages; if
    ''' Errors is omitted, they are discarded.
    ''' </summary>
    Private Function CanStore(
    Optional ByRef Errors As List(Of String) = Nothing
    ) As Boolean

        ' Erg starts True and is only ever set to False, so once any check fails, no later check
        ' can make the result True again.
        Dim Erg = True
        ' Because Errors is ByRef, a caller's variable that is Nothing receives this new list.
        If Errors Is Nothing Then Errors = New List(Of String)
        ' ID_AddIn decides which panel's controls are read. The coordinate check after this Select
        ' is the only check shared by both branches.
        Select Case ID_AddIn
            Case eAddInType.Fischotter_Monitoring
                Select Case Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.Value
                Case eArtBeobachtung.Negativnachweis
                    ' CanStore also changes _Beobachtung. Before any check runs, the otter
                    ' branch writes the category, species 158 and the add-in type, whether or
                    ' not CanStore returns True. Negativnachweis and Nichtkartiert go through
                    ' their own setters; any other value only sets ID_Art.
                    _Beobachtung.Set_Negativnachweis(eKategorie.Saeugetiere, 158)
                    _Beobachtung.ID_AddIn = eAddInType.Fischotter_Monitoring
                Case eArtBeobachtung.NichtKartierteArt
                    _Beobachtung.Set_NichtKartiert(eKategorie.Saeugetiere, 158)
                    _Beobachtung.ID_AddIn = eAddInType.Fischotter_Monitoring
                Case Else
                    _Beobachtung.ID_Art = 158
                    _Beobachtung.ID_AddIn = eAddInType.Fischotter_Monitoring
                End Select

                ' This branch runs only when Datum is required and the field holds no date. The
                ' Else branch runs both for a valid date and for any field when Datum is not
                ' required. So a non-required date field that is empty or holds text still reaches
                ' GetMonatJahrFromText below, and whether a new record then passes depends on what
                ' that function returns.
                If Optionen.RequiredFields.Datum And Not IsDate(Monitoring_Fischotter_Allgemein.txtDatum.Value) Then
                    'Prüfen
                    If Not IsDate(Monitoring_Fischotter_Allgemein.txtDatum.Value) And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue) Then
                        ' Both branches add the same message, and the outer condition
                        ' guarantees that one of them applies.
                        If _Beobachtung.GUID_Daten.Trim = "" Then
                            ' A new record with a required date fails whenever the field is not a
                            ' date.
                            Errors.Add("Bitte geben Sie ein Datum an.")
                            Erg = False
                        ElseIf _Beobachtung.Datum.HasValue Then
                            ' A stored record fails here only if it had a date and the field has
                            ' been cleared. A stored record that never had a date passes with the
                            ' field empty.
                            Errors.Add("Bitte geben Sie ein Datum an.")
                            Erg = False
                        End If
                    End If
                Else
                    'Prüfen
                    If IsDate(Monitoring_Fischotter_Allgemein.txtDatum.Value) Then
                        ' A value rendered as 01.01.0001 00:00:00 skips the future check. It
                        ' still fails the year check below, because year 1 is before 1753.
                        If Monitoring_Fischotter_Allgemein.txtDatum.Value.ToString <> "01.01.0001 00:00:00" Then
                            ' The comparison is with Now, including the time of day. A date of
                            ' today entered with 23:59 at noon fails, while today at 00:00 passes.
                            If CDate(Monitoring_Fischotter_Allgemein.txtDatum.Value) > Now Then
                                Errors.Add("Das Erfassungsdatum darf nicht in der Zukunft liegen.")
                                Erg = False
                            End If
                        End If
                        ' This uses the same bound that the message itself states: year 1752 fails
                        ' and year 1753 passes. It runs even when the future check above was
                        ' skipped.
                        If CDate(Monitoring_Fischotter_Allgemein.txtDatum.Value).Year < 1753 Then
                            Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens ein Jahr) an." & vbNewLine &
                                       "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                            Erg = False
                        End If
                    Else
                        Dim JahrVon, MonatVon As Integer
                        ' Text that is not a full date still passes if GetMonatJahrFromText
                        ' can read a month and year from it. MonatVon and JahrVon are not used
                        ' afterwards.
                        If Not NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(Monitoring_Fischotter_Allgemein.txtDatum.Value.ToString, MonatVon, JahrVon) Then
                            ' On a stored record without a date, unreadable text is accepted.
                            If _Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue Then
                                Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens ein Jahr) an.")
                                Erg = False
                            End If
                        End If
                    End If
                End If

                ' All picker fields follow the same rule. A blank GUID_Daten forces the check;
                ' otherwise it runs only when the selection differs from the value stored in
                ' _Beobachtung. An unchanged value on a stored record is never flagged again.
                If Optionen.RequiredFields.Beobachter And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Beobachter, Monitoring_Fischotter_Allgemein.txtBeobachter.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Fischotter_Allgemein.txtBeobachter.Value.Trim, Guid.Empty.ToString) Then
                        ' The picker counts as empty only when its trimmed value equals Guid.Empty
                        ' by GUID_Equal. The message is added only in that case, after the outer
                        ' condition has found the record new or the value changed.
                        Errors.Add("Bitte geben Sie einen Beobachter an.")
                        Erg = False
                    End If
                End If
                ' Example: a stored record with a Bestimmer whose picker is cleared differs from
                ' GUID_Bestimmer, so it is checked and fails. A stored record whose Bestimmer was
                ' already empty and stays empty matches and is not checked.
                If Optionen.RequiredFields.Bestimmer And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Bestimmer, Monitoring_Fischotter_Allgemein.txtBestimmer.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Fischotter_Allgemein.txtBestimmer.Value.Trim, Guid.Empty.ToString) Then
                        Errors.Add("Bitte geben Sie einen Bestimmer an.")
                        Erg = False
                    End If
                End If

                ' For text fields, the required flag alone opens the check. Blankness and change
                ' are tested together inside. The stored Quelle is compared untrimmed against the
                ' trimmed field text.
                If Optionen.RequiredFields.Quelle Then
                    'Prüfen
                    If Monitoring_Fischotter_Allgemein.txtQuelle.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Quelle <> Monitoring_Fischotter_Allgemein.txtQuelle.Value.Trim) Then
                        ' Example: a stored record with Quelle "A" whose field is cleared gives ""
                        ' <> "A" and fails. A stored record with Quelle "" and an empty field
                        ' passes.
                        Errors.Add("Bitte geben Sie eine Quelle an.")
                        Erg = False
                    End If
                End If

                If Optionen.RequiredFields.Herkunft And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Herkunft, Monitoring_Fischotter_Allgemein.txtHerkunft.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Fischotter_Allgemein.txtHerkunft.Value.Trim, Guid.Empty.ToString) Then
                        Errors.Add("Bitte geben Sie eine Herkunft an.")
                        Erg = False
                    End If
                End If

                ' Both an empty field and "0" count as no selection. Val("") is 0, so both compare
                ' as 0 against the stored ID.
                If Optionen.RequiredFields.Qualitaet Then
                    'Prüfen
                    If (Monitoring_Fischotter_Allgemein.txtQualitaet.Value.Trim = "" Or Monitoring_Fischotter_Allgemein.txtQualitaet.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Qualitaet <> CInt(Val(Monitoring_Fischotter_Allgemein.txtQualitaet.Value))) Then
                        ' Example: a stored record with ID_Qualitaet 3 whose field is cleared
                        ' gives 3 <> 0 and fails. A stored record with ID_Qualitaet 0 and an empty
                        ' field gives 0 = 0 and passes.
                        Errors.Add("Bitte geben Sie eine Qualität an.")
                        Erg = False
                    End If
                End If

                ' This follows the same rule as Qualitaet, compared against
                ' ID_Herausgabegenauigkeit.
                If Optionen.RequiredFields.Herausgabe Then
                    'Prüfen
                    If (Monitoring_Fischotter_Allgemein.txtHerausgabe.Value.Trim = "" Or Monitoring_Fischotter_Allgemein.txtHerausgabe.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Herausgabegenauigkeit <> CInt(Val(Monitoring_Fischotter_Allgemein.txtHerausgabe.Value))) Then
                        Errors.Add("Bitte geben Sie eine Herausgabe an.")
                        Erg = False
                    End If
                End If

                ' This follows the same rule as Qualitaet, compared against ID_Verwendung.
                If Optionen.RequiredFields.Verwendung Then
                    'Prüfen
                    If (Monitoring_Fischotter_Allgemein.txtVerwendung.Value.Trim = "" Or Monitoring_Fischotter_Allgemein.txtVerwendung.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verwendung <> CInt(Val(Monitoring_Fischotter_Allgemein.txtVerwendung.Value))) Then
                        Errors.Add("Bitte geben Sie eine Verwendung an.")
                        Erg = False
                    End If
                End If

                ' This follows the same rule as Quelle: blank trimmed text fails on a new record
                ' or where it differs from the stored Ortsbezeichnung.
                If Optionen.RequiredFields.Ortsbezeichnung Then
                    'Prüfen
                    If Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Ortsbezeichnung <> Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value.Trim) Then
                        Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                        Erg = False
                    End If
                End If

                ' This follows the same rule as Qualitaet, compared against ID_Toleranz, where ""
                ' and "0" both mean no tolerance chosen.
                If Optionen.RequiredFields.Toleranz Then
                    'Prüfen
                    If (Monitoring_Fischotter_Allgemein.txtToleranz.Value.Trim = "" Or Monitoring_Fischotter_Allgemein.txtToleranz.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Toleranz <> CInt(Val(Monitoring_Fischotter_Allgemein.txtToleranz.Value))) Then
                        Errors.Add("Bitte geben Sie eine Toleranz an.")
                        Erg = False
                    End If
                End If

            ' Every add-in type other than Monitoring_Fischotter is validated against the wolf
            ' controls. This branch writes no species or add-in type to _Beobachtung.
            Case Else
                ' The wolf branch repeats the otter checks field by field but reads
                ' Monitoring_Wolf_Allgemein. Unlike the otter branch, it leaves ID_Art and
                ' ID_AddIn on _Beobachtung as they are.
                If Optionen.RequiredFields.Datum And Not IsDate(Monitoring_Wolf_Allgemein.txtDatum.Value) Then
                    'Prüfen
                    If Not IsDate(Monitoring_Wolf_Allgemein.txtDatum.Value) And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue) Then
                        If _Beobachtung.GUID_Daten.Trim = "" Then
                            Errors.Add("Bitte geben Sie ein Datum an.")
                            Erg = False
                        ElseIf _Beobachtung.Datum.HasValue Then
                            Errors.Add("Bitte geben Sie ein Datum an.")
                            Erg = False
                        End If
                    End If
                Else
                    'Prüfen
                    If IsDate(Monitoring_Wolf_Allgemein.txtDatum.Value) Then
                        ' The date string is compared as rendered by ToString, so this exclusion
                        ' depends on the current culture formatting the minimum date exactly this
                        ' way.
                        If Monitoring_Wolf_Allgemein.txtDatum.Value.ToString <> "01.01.0001 00:00:00" Then
                            If CDate(Monitoring_Wolf_Allgemein.txtDatum.Value) > Now Then
                                Errors.Add("Das Erfassungsdatum darf nicht in der Zukunft liegen.")
                                Erg = False
                            End If
                        End If
                        If CDate(Monitoring_Wolf_Allgemein.txtDatum.Value).Year < 1753 Then
                            Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens eine Jahr) an." & vbNewLine &
                                       "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                            Erg = False
                        End If
                    Else
                        Dim JahrVon, MonatVon As Integer
                        ' JahrVon and MonatVon are passed only so the call can fill them. Only its
                        ' Boolean result decides here.
                        If Not NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(Monitoring_Wolf_Allgemein.txtDatum.Value.ToString, MonatVon, JahrVon) Then
                            If _Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue Then
                                Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens eine Jahr) an.")
                                Erg = False
                            End If
                        End If
                    End If
                End If

                ' The same picker rule as in the otter branch applies, read from the wolf panel.
                If Optionen.RequiredFields.Beobachter And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Beobachter, Monitoring_Wolf_Allgemein.txtBeobachter.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Wolf_Allgemein.txtBeobachter.Value.Trim, Guid.Empty.ToString) Then
                        Errors.Add("Bitte geben Sie einen Beobachter an.")
                        Erg = False
                    End If
                End If
                If Optionen.RequiredFields.Bestimmer And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Bestimmer, Monitoring_Wolf_Allgemein.txtBestimmer.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Wolf_Allgemein.txtBestimmer.Value.Trim, Guid.Empty.ToString) Then
                        Errors.Add("Bitte geben Sie einen Bestimmer an.")
                        Erg = False
                    End If
                End If

                ' As in the otter branch, the stored Quelle is compared untrimmed with the trimmed
                ' field text.
                If Optionen.RequiredFields.Quelle Then
                    'Prüfen
                    If Monitoring_Wolf_Allgemein.txtQuelle.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Quelle <> Monitoring_Wolf_Allgemein.txtQuelle.Value.Trim) Then
                        Errors.Add("Bitte geben Sie eine Quelle an.")
                        Erg = False
                    End If
                End If

                If Optionen.RequiredFields.Herkunft And (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Herkunft, Monitoring_Wolf_Allgemein.txtHerkunft.Value)) Then
                    'Prüfen
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Monitoring_Wolf_Allgemein.txtHerkunft.Value.Trim, Guid.Empty.ToString) Then
                        Errors.Add("Bitte geben Sie eine Herkunft an.")
                        Erg = False
                    End If
                End If

                ' "" and "0" both compare as 0 through CInt(Val(...)) against the stored ID, so an
                ' unchanged empty selection on a stored record passes.
                If Optionen.RequiredFields.Qualitaet Then
                    'Prüfen
                    If (Monitoring_Wolf_Allgemein.txtQualitaet.Value.Trim = "" Or Monitoring_Wolf_Allgemein.txtQualitaet.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Qualitaet <> CInt(Val(Monitoring_Wolf_Allgemein.txtQualitaet.Value))) Then
                        Errors.Add("Bitte geben Sie eine Qualität an.")
                        Erg = False
                    End If
                End If

                If Optionen.RequiredFields.Herausgabe Then
                    'Prüfen
                    If (Monitoring_Wolf_Allgemein.txtHerausgabe.Value.Trim = "" Or Monitoring_Wolf_Allgemein.txtHerausgabe.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Herausgabegenauigkeit <> CInt(Val(Monitoring_Wolf_Allgemein.txtHerausgabe.Value))) Then
                        Errors.Add("Bitte geben Sie eine Herausgabe an.")
                        Erg = False
                    End If
                End If

                If Optionen.RequiredFields.Verwendung Then
                    'Prüfen
                    If (Monitoring_Wolf_Allgemein.txtVerwendung.Value.Trim = "" Or Monitoring_Wolf_Allgemein.txtVerwendung.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verwendung <> CInt(Val(Monitoring_Wolf_Allgemein.txtVerwendung.Value))) Then
                        Errors.Add("Bitte geben Sie eine Verwendung an.")
                        Erg = False
                    End If
                End If

                ' As in the otter branch, blank text is flagged on a new record or when the stored
                ' Ortsbezeichnung was not blank.
                If Optionen.RequiredFields.Ortsbezeichnung Then
                    'Prüfen
                    If Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Ortsbezeichnung <> Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value.Trim) Then
                        Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                        Erg = False
                    End If
                End If

                ' This is the last field check before the count control. Toleranz follows the same
                ' ""/"0" rule as the other ID fields.
                If Optionen.RequiredFields.Toleranz Then
                    'Prüfen
                    If (Monitoring_Wolf_Allgemein.txtToleranz.Value.Trim = "" Or Monitoring_Wolf_Allgemein.txtToleranz.Value.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Toleranz <> CInt(Val(Monitoring_Wolf_Allgemein.txtToleranz.Value))) Then
                        Errors.Add("Bitte geben Sie eine Toleranz an.")
                        Erg = False
                    End If
                End If

                ' Plain And evaluates both sides, so the count control's messages are still
                ' collected after an earlier check has failed. AndAlso would silently drop
                ' them.
                Erg = Erg And Monitoring_Wolf_Anzahl.CanStore(Errors)

        End Select

        ' The coordinate check applies to every add-in type and runs after the
        ' species-specific checks.
        If Optionen.RequiredFields.Koordinaten Then
            'Prüfen
            If Not _Fundpunkt.HasCoordinates And (_Beobachtung.GUID_Daten.Trim = "" Or Math.Round(_Beobachtung.xWGS84, 4) <> Math.Round(_Fundpunkt.X, 4) Or Math.Round(_Beobachtung.yWGS84, 4) <> Math.Round(_Fundpunkt.Y, 4)) Then
                ' This is added only when _Fundpunkt has no coordinates and the record is new, or
                ' its stored xWGS84 or yWGS84 differs from _Fundpunkt's X or Y after rounding both
                ' to four decimals. Example: stored 13.40501 and point 13.40504 both round to
                ' 13.405, so they count as unchanged.
                Errors.Add("Bitte geben Sie einen Fundpunkt an.")
                Erg = False
            End If
        End If

        ' Errors is only appended to and never cleared, so a caller passing a list that already
        ' holds items gets the new messages after its own. The result is False if any field check,
        ' the coordinate check or the wolf count control failed.
        Return Erg

    End Function

End Class
