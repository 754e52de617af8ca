' Checks the observation entry form before it is stored. CanStore reads the current control values
' and checks, in order, the date, the date precision, the species, the count precision and the
' counts, and then each required-field rule switched on in Optionen. For every rule that fails it
' appends a German message to Errors. It keeps going after a failure, so the caller gets all
' messages at once, and the result is False when any message was added. Most rules compare the
' control with the loaded record _Beobachtung, where an empty GUID_Daten marks the record as new.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Declarations..."

#End Region

#Region "Common functions and subroutines..."

    ''' <summary>
    ''' CanStore doubles as the result variable. It starts True and is only ever set to False, never
    ''' back. Errors is ByRef: when it is passed as Nothing or omitted, a new list is created and
    ''' assigned to the caller's variable, and existing entries are otherwise kept. The three
    ''' Exclude flags skip the Anzahl, GenauigkeitAnzahl and Einheit required-field rules only, not
    ''' the count checks.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing, Optional ByVal Exclude_RequiredFields_Anzahl As Boolean = False, Optional ByVal Exclude_RequiredFields_GenauigkeitAnzahl As Boolean = False, Optional ByVal Exclude_RequiredFields_Einheit As Boolean = False) As Boolean
        CanStore = True
        Dim IsModified As Boolean = False
        ' Integers initialised with Nothing start at 0, and the later checks treat a Monat or Jahr
        ' of 0 as not entered.
        Dim Monat As Integer = Nothing
        Dim Jahr As Integer = Nothing
        ' Anzahl is not a count here: it is reused as scratch space for each numeric ID parsed
        ' from a control and is reset to 0 before each use.
        Dim Anzahl As Integer = Nothing
        Dim Anzahl_Temp As Integer = Nothing

        If Errors Is Nothing Then
            Errors = New List(Of String)
        End If

        ' Month and year come ByRef from the free text in txtMonat. The date-precision rules and
        ' the Jahr required-field rule read Monat and Jahr, so this call has to run first.
        clsGlobalFunctions.GetMonatJahrFromText([txtMonat].Value.Trim, Monat, Jahr)

        '18.09.2006 Check Datum
        If IsDate([txtDatum].Value) Then
            ' A value whose text equals the minimum DateTime, in dotted day.month.year form, skips
            ' the future check only.
            If [txtDatum].Value.ToString <> "01.01.0001 00:00:00" Then
                If CDate([txtDatum].Value) > Now Then
                    Errors.Add("Das Beobachtungsdatum darf nicht in der Zukunft liegen.")
                    CanStore = False
                End If
            End If

            ' This bound applies to every parseable date, including the default value skipped
            ' above, so a value in year 1 fails here with the validity message.
            If CDate([txtDatum].Value).Year < 1753 Then
                Errors.Add("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                CanStore = False
            End If
        End If

        '08.11.2023 Check Genauigkeit des Datums
        If [txtDatumsgenauigkeit].Visible Then
            ' These rules run only while the precision control is visible. NZ turns an empty value
            ' into 0, which matches no case, so nothing is checked. Codes 297, 294/296 and 293/295
            ' forbid a concrete date and differ only in the month and year they accept; codes 288
            ' to 292 require a concrete date.
            Select Case CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ([txtDatumsgenauigkeit].Value, 0))
                ' Code 297 forbids both a date and a month. A year alone, or nothing at all,
                ' passes.
                Case 297
                    If IsDate([txtDatum].Value) Then
                        Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
                        CanStore = False
                    Else
                        If Monat > 0 Then
                            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangaben zu.")
                            CanStore = False
                        End If
                    End If
                ' Codes 294 and 296 forbid a month and require a year. With Monat 0 and Jahr 2010
                ' the entry passes, with Monat 5 the month message is added, and with both at 0
                ' the year message is added. ElseIf allows only one of these two messages.
                Case 294, 296
                    If IsDate([txtDatum].Value) Then
                        Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
                        CanStore = False
                    Else
                        If Monat > 0 Then
                            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben einen Monat angegeben. Die gewählte Genauigkeit des Datums lässt keine Monatsangabe zu.")
                            CanStore = False
                        ElseIf Jahr = 0 Then
                            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Jahres.")
                            CanStore = False
                        End If
                    End If
                Case 293, 295
                    If IsDate([txtDatum].Value) Then
                        Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben ein Datum angegeben. Die gewählte Genauigkeit des Datums lässt keine Angabe eines konkreten Datums zu.")
                        CanStore = False
                    Else
                        ' Because Or is used, one missing part is enough to fail: Monat 3 with
                        ' Jahr 0 is rejected just like both missing.
                        If Monat = 0 Or Jahr = 0 Then
                            Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben keinen Monat oder kein Jahr angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines Monats und eines Jahres.")
                            CanStore = False
                        End If
                    End If
                Case 288, 289, 290, 291, 292
                    If Not IsDate([txtDatum].Value) Then
                        Errors.Add("Bitte prüfen Sie Ihre Angabe zur Genauigkeit des Datums." & vbNewLine & "Hinweis: Sie haben kein Datum angegeben. Die gewählte Genauigkeit des Datums erfordert die Angabe eines konkreten Datums.")
                        CanStore = False
                    End If
            End Select
        End If


        ' The species must be numeric and not 0. Non-numeric text and 0 produce the same message.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtArt].Value) Then
            Errors.Add("Bitte geben Sie einen Artnamen an.")
            CanStore = False
        Else
            If CInt([txtArt].Value) = 0 Then
                Errors.Add("Bitte geben Sie einen Artnamen an.")
                CanStore = False
            End If
        End If

        ' The precision falls back to 256 when the control is not numeric, which sends it to the
        ' Case Else branch below.
        Dim GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl = CType(256, clsEnums.eGenauigkeit_Anzahl)

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGenauigkeitAnzahl.Value) Then
            GenauigkeitAnzahl = CInt(txtGenauigkeitAnzahl.Value)
        End If

        Select Case GenauigkeitAnzahl
            ' Code 319 expects a range: AnzahlMin and AnzahlMax must both be set, and Min may not
            ' exceed Max. Both failures block only new observations (Beobachtung_IsNew), so for
            ' example Min 10 with Max 5 is rejected on a new record but passes on an existing one.
            Case 319
                '12.02.2007 Anzahl min anzahl max check
                If (Me.Anzahl.AnzahlMin Is Nothing OrElse
                   Me.Anzahl.AnzahlMax Is Nothing) Then

                    If Beobachtung_IsNew Then
                        Errors.Add("Bitte geben Sie eine minimale und eine maximale Anzahl an.")
                        CanStore = False
                    End If
                Else
                    If Me.Anzahl.AnzahlMin > Me.Anzahl.AnzahlMax Then
                        If Beobachtung_IsNew Then
                            Errors.Add("Bitte geben Sie für die minimale Anzahl einen kleineren Wert als für die maximale Anzahl an.")
                            CanStore = False
                        End If
                    End If
                End If

            Case Else
                ' For every other precision, a count of exactly 0 is rejected on new observations,
                ' except for species that are a Negativnachweis or not mapped. A missing count is
                ' not caught here; the required-field rule below handles it.
                If Not Me.Anzahl.AnzahlMin Is Nothing Then
                    If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                        If Me.Anzahl.AnzahlMin = 0 Then
                            If Beobachtung_IsNew Then
                                Errors.Add("Bitte geben Sie eine Anzahl > 0 an." & vbNewLine & "Hinweis: Für nicht nachgewiesene Arten erfassen Sie bitte einen Negativnachweis.")
                                CanStore = False
                            End If
                        End If
                    End If
                End If
        End Select

        '12.02.2007 Required Fields - Anzahl
        If Optionen.RequiredFields.Anzahl Then
            If Not Exclude_RequiredFields_Anzahl Then
                If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                    ' On an existing record, a missing count is reported only when the entered
                    ' minimum differs from the stored one. A record stored without a count
                    ' therefore saves unchanged, while clearing a stored count fails.
                    If (_Beobachtung.GUID_Daten.Trim = "" Or Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlMin, Me.Anzahl.AnzahlMin)) Then
                        If Me.Anzahl.AnzahlMin Is Nothing Then
                            Errors.Add("Bitte geben Sie eine Anzahl an.")
                            CanStore = False
                        End If
                    End If
                End If
            End If
        End If

        '27.02.2023 - Prüfen, ob die Anzahl männlich + Anzahl weiblich <= Anzahl ist
        IsModified = False
        ' IsModified decides whether the sum check below runs. It is set for new records, and for
        ' existing records when any of the four count fields differs from _Beobachtung, so
        ' unchanged stored data is never blocked by it.
        If _Beobachtung.GUID_Daten.Trim = "" Then
            IsModified = True
        End If
        If Not IsModified Then
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlMin, Me.Anzahl.AnzahlMin) Then IsModified = True
        End If
        If Not IsModified Then
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlMax, Me.Anzahl.AnzahlMax) Then IsModified = True
        End If
        If Not IsModified Then
            ' The species category decides which stored fields the two controls are compared with:
            ' AnzahlMaennlich/AnzahlWeiblich for categories 6 and 7, and
            ' AnzahlBluehend/AnzahlNichtBluehend for all others. A non-numeric species is looked
            ' up with ID 0.
            Select Case Application.NetObjects.ArtData.ArtData(If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtArt].Value), CInt([txtArt].Value), 0)).ID_Kategorie
                Case 6, 7
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlMaennlich, [txtAnzahlMaennlich].Value) Then IsModified = True
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlWeiblich, [txtAnzahlWeiblich].Value) Then IsModified = True
                Case Else
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlBluehend, [txtAnzahlMaennlich].Value) Then IsModified = True
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(_Beobachtung.AnzahlNichtBluehend, [txtAnzahlWeiblich].Value) Then IsModified = True
            End Select
        End If

        If IsModified Then
            Dim Anzahl_SummeMannWeib As Integer = 0
            Dim Anzahl_VeglGewert As Integer = 0

            ' The reference value is AnzahlMax for precision 319 and AnzahlMin otherwise, and it
            ' stays 0 when that value is missing. This branch reads
            ' Me.Anzahl.ID_GenauigkeitAnzahl, not the GenauigkeitAnzahl parsed from the control
            ' above.
            Select Case Me.Anzahl.ID_GenauigkeitAnzahl
                Case 319
                    If Me.Anzahl.AnzahlMax Is Nothing = False Then Anzahl_VeglGewert = Me.Anzahl.AnzahlMax
                Case Else
                    If Me.Anzahl.AnzahlMin Is Nothing = False Then Anzahl_VeglGewert = Me.Anzahl.AnzahlMin
            End Select

            ' Non-numeric entries add nothing to the sum. For example, a count of 10 with entries
            ' of 6 and 5 gives a sum of 11, which exceeds 10 and fails. With no count at all, the
            ' reference is 0, so any positive entry fails.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtAnzahlMaennlich].Value) Then Anzahl_SummeMannWeib += CInt([txtAnzahlMaennlich].Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtAnzahlWeiblich].Value) Then Anzahl_SummeMannWeib += CInt([txtAnzahlWeiblich].Value)

            If Anzahl_SummeMannWeib > Anzahl_VeglGewert Then
                ' Unit codes 20 and 33 skip the comparison, so for them the sum may exceed the
                ' count. For all other units, the category picks the wording of the message.
                Select Case CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ([txtEinheit].Value.Trim, 0))
                    Case 20, 33
                    Case Else
                        Select Case Application.NetObjects.ArtData.ArtData(If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtArt].Value), CInt([txtArt].Value), 0)).ID_Kategorie
                            Case 6, 7
                                Errors.Add("Die Summe der Werte aus den Feldern Anzahl blühend und Anzahl nicht blühend übersteigt den Wert aus dem Feld Anzahl.")
                                CanStore = False
                            Case Else
                                Errors.Add("Die Summe der Werte aus den Feldern Anzahl männlich und Anzahl weiblich übersteigt den Wert aus dem Feld Anzahl.")
                                CanStore = False
                        End Select
                End Select
            End If
        End If

        '22.05.2009 Required Fields - Beobachter
        If Optionen.RequiredFields.Beobachter Then
            ' A GUID control counts as empty when it equals Guid.Empty. On an existing record, the
            ' error appears only if the stored GUID_Beobachter differs from the control, so a
            ' record already stored without an observer saves unchanged.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal([txtBeobachter].Value.Trim, System.Guid.Empty.ToString) AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Beobachter, [txtBeobachter].Value)) Then
                Errors.Add("Bitte geben Sie einen Beobachter an.")
                CanStore = False
            End If
        End If

        '22.05.2009 Required Fields - Bestimmer
        If Optionen.RequiredFields.Bestimmer Then
            ' Same rule as for Beobachter, compared with the stored GUID_Bestimmer.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal([txtBestimmer].Value.Trim, System.Guid.Empty.ToString) AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Bestimmer, [txtBestimmer].Value)) Then
                Errors.Add("Bitte geben Sie einen Bestimmer an.")
                CanStore = False
            End If
        End If

        '27.04.2009 Required Fields - Datum
        If Optionen.RequiredFields.Datum Then
            ' A new record always needs a date. An existing record fails only when a stored Datum
            ' was cleared; one that never had a date may stay undated.
            If Not IsDate([txtDatum].Value) Then
                If _Beobachtung.GUID_Daten.Trim = "" Then
                    Errors.Add("Bitte geben Sie ein Datum an.")
                    CanStore = False
                Else
                    If _Beobachtung.Datum IsNot Nothing Then
                        Errors.Add("Bitte geben Sie ein Datum an.")
                        CanStore = False
                    End If
                End If
            End If
        End If

        '27.04.2009 Required Fields - Genauigkeit
        If Optionen.RequiredFields.GenauigkeitAnzahl Then
            If Not Exclude_RequiredFields_GenauigkeitAnzahl Then
                Anzahl = 0

                ' The parsed ID is compared with the stored ID_GenauigkeitAnzahl, and both a blank
                ' value and "0" count as empty. For example, stored 0 with a blank control gives
                ' Anzahl 0, which is equal, so there is no error; stored 5 with the control
                ' cleared gives 0, which differs from 5, so the rule fails.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtGenauigkeitAnzahl].Value.Trim) Then
                    Anzahl = CInt([txtGenauigkeitAnzahl].Value.Trim)
                End If

                ' Species that are a Negativnachweis or not mapped are exempt from this rule, as
                ' they are from the Einheit, Verhalten, Nachweistyp, Qualitaet and Reproduktion
                ' rules.
                If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                    If ([txtGenauigkeitAnzahl].Value.Trim = "" Or [txtGenauigkeitAnzahl].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_GenauigkeitAnzahl = Anzahl) Then
                        Errors.Add("Bitte geben Sie eine Genauigkeit für das Feld Anzahl an.")
                        CanStore = False
                    End If
                End If
            End If
        End If

        '30.04.2009 Required Fields - Einheit
        If Optionen.RequiredFields.Einheit Then
            If Not Exclude_RequiredFields_Einheit Then
                Anzahl = 0

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtEinheit].Value.Trim) Then
                    ' Same parse-and-compare rule as the count precision, checked against the
                    ' stored ID_Einheit.
                    Anzahl = CInt([txtEinheit].Value.Trim)
                End If

                If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                    If ([txtEinheit].Value.Trim = "" Or [txtEinheit].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Einheit = Anzahl) Then
                        Errors.Add("Bitte geben Sie eine Einheit an.")
                        CanStore = False
                    End If
                End If
            End If
        End If

        '30.04.2009 Required Fields - Herausgabe
        If Optionen.RequiredFields.Herausgabe Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtHerausgabe].Value.Trim) Then
                Anzahl = CInt([txtHerausgabe].Value.Trim)
            End If

            ' No species exemption applies here: even a Negativnachweis needs a Herausgabe when
            ' this rule is on.
            If ([txtHerausgabe].Value.Trim = "" Or [txtHerausgabe].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Herausgabegenauigkeit = Anzahl) Then
                Errors.Add("Bitte geben Sie eine Herausgabe an.")
                CanStore = False
            End If
        End If

        '22.05.2009 Required Fields - Herkunft
        If Optionen.RequiredFields.Herkunft Then
            ' Same Guid.Empty rule as Beobachter, compared with the stored GUID_Herkunft.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal([txtHerkunft].Value.Trim, System.Guid.Empty.ToString) AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Herkunft, [txtHerkunft].Value)) Then
                Errors.Add("Bitte geben Sie eine Herkunft an.")
                CanStore = False
            End If
        End If

        '30.04.2009 Required Fields - Jahr
        If Optionen.RequiredFields.Jahr Then
            ' Jahr is the value parsed from txtMonat at the start. An existing record with a
            ' stored Jahr of 0 and no year entered passes, because the two are equal.
            If _Beobachtung.GUID_Daten.Trim = "" OrElse (_Beobachtung.Jahr <> Jahr) Then
                If Jahr = 0 Then
                    Errors.Add("Bitte geben Sie ein Jahr an.")
                    CanStore = False
                End If
            End If
        End If

        '30.04.2009 Required Fields - Koordinaten
        If Optionen.RequiredFields.Koordinaten Then
            ' Positions are compared after rounding to 4 decimals, so smaller changes count as
            ' unchanged. The error arises only when _Fundpunkt has no coordinates and the record
            ' is new or its stored WGS84 position differs.
            If Not _Fundpunkt.HasCoordinates And (_Beobachtung.GUID_Daten.Trim = "" OrElse Not Math.Round(_Beobachtung.xWGS84, 4) = Math.Round(_Fundpunkt.X, 4) OrElse Not Math.Round(_Beobachtung.yWGS84, 4) = Math.Round(_Fundpunkt.Y, 4)) Then
                Errors.Add("Bitte geben Sie einen Fundpunkt an.")
                CanStore = False
            End If
        End If

        '30.04.2009 Required Fields - Verhalten
        If Optionen.RequiredFields.Verhalten Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtVerhalten].Value.Trim) Then
                Anzahl = CInt([txtVerhalten].Value.Trim)
            End If

            If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                ' Same parse-and-compare rule, checked against the stored ID_Verhalten.
                If ([txtVerhalten].Value.Trim = "" Or [txtVerhalten].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Verhalten = Anzahl) Then
                    Errors.Add("Bitte geben Sie ein Verhalten an.")
                    CanStore = False
                End If
            End If
        End If

        '30.04.2009 Required Fields - Nachweistyp
        If Optionen.RequiredFields.Nachweistyp Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtNachweistyp].Value.Trim) Then
                Anzahl = CInt([txtNachweistyp].Value.Trim)
            End If

            If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                ' Same parse-and-compare rule, checked against the stored ID_Nachweistyp.
                If ([txtNachweistyp].Value.Trim = "" Or [txtNachweistyp].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Nachweistyp = Anzahl) Then
                    Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                    CanStore = False
                End If
            End If
        End If

        '30.04.2009 Required Fields - Ortsbezeichnung
        If Optionen.RequiredFields.Ortsbezeichnung Then
            ' Text rules compare the trimmed control text directly with the stored string, so an
            ' existing record already stored with an empty Ortsbezeichnung passes.
            If [txtOrtsbezeichnung].Value.Trim = "" AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse _Beobachtung.Ortsbezeichnung <> [txtOrtsbezeichnung].Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                CanStore = False
            End If
        End If

        '30.04.2009 Required Fields - Qualitaet
        If Optionen.RequiredFields.Qualitaet Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtQualitaet].Value.Trim) Then
                Anzahl = CInt([txtQualitaet].Value.Trim)
            End If

            If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                ' Same parse-and-compare rule, checked against the stored ID_Qualitaet.
                If ([txtQualitaet].Value.Trim = "" Or [txtQualitaet].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Qualitaet = Anzahl) Then
                    Errors.Add("Bitte geben Sie eine Qualität an.")
                    CanStore = False
                End If
            End If
        End If

        '30.04.2009 Required Fields - Quelle
        If Optionen.RequiredFields.Quelle Then
            ' Same text comparison as Ortsbezeichnung, against the stored Quelle.
            If [txtQuelle].Value.Trim = "" AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse _Beobachtung.Quelle <> [txtQuelle].Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Quelle an.")
                CanStore = False
            End If
        End If

        '30.04.2009 Required Fields - Reproduktion
        If Optionen.RequiredFields.Reproduktion Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtReproduktion].Value.Trim) Then
                Anzahl = CInt([txtReproduktion].Value.Trim)
            End If

            If Not _App.NetObjects.Functions.IsNegativNachweis([txtArt].Value) And Not _App.NetObjects.Functions.IsNichtKartiert([txtArt].Value) Then
                ' Same parse-and-compare rule, checked against the stored ID_Reproduktion.
                If ([txtReproduktion].Value.Trim = "" Or [txtReproduktion].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Reproduktion = Anzahl) Then
                    Errors.Add("Bitte geben Sie eine Reproduktion an.")
                    CanStore = False
                End If
            End If
        End If

        '30.04.2009 Required Fields - Toleranz
        If Optionen.RequiredFields.Toleranz Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtToleranz].Value.Trim) Then
                Anzahl = CInt([txtToleranz].Value.Trim)
            End If

            ' No species exemption applies here: the stored ID_Toleranz is the only thing that
            ' lets an empty value pass on an existing record.
            If ([txtToleranz].Value.Trim = "" Or [txtToleranz].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Toleranz = Anzahl) Then
                Errors.Add("Bitte geben Sie eine Toleranz an.")
                CanStore = False
            End If
        End If

        '30.04.2009 Required Fields - Verwendung
        If Optionen.RequiredFields.Verwendung Then
            Anzahl = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber([txtVerwendung].Value.Trim) Then
                Anzahl = CInt([txtVerwendung].Value.Trim)
            End If

            ' No species exemption applies here either; the empty value is compared with the
            ' stored ID_Verwendung.
            If ([txtVerwendung].Value.Trim = "" Or [txtVerwendung].Value.Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Verwendung = Anzahl) Then
                Errors.Add("Bitte geben Sie eine Verwendung an.")
                CanStore = False
            End If
        End If

        ' The result is False if any check above failed, and Errors then holds one message per
        ' failure, in the order the checks ran.
        Return CanStore
    End Function

#End Region
End Class
