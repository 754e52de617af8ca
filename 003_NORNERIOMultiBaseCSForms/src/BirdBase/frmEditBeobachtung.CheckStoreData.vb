' Checks, copies and saves the observation being edited in this form, and can then start a
' follow-up observation. DoCheckStoreData checks the input controls directly and returns German
' messages for missing or invalid required fields. WriteDataToBeobachtung copies the control
' values into the Beobachtung object. DoCheckBeobachtung runs the CheckBeobachtung rules on that
' object and reports any findings in a task dialog, so edits are only checked there after they
' have been written to the object. StoreData saves the object, and DoCarryOn saves it and then
' replaces Beobachtung with a new, pre-filled record.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits KryptonForm

#Region "Store Funktionen"

    ''' <summary>
    ''' Returns False when any correction item has CanStore False; the dialog then has only an OK
    ''' button and the user cannot override it. If every item is storable, the user is asked Yes/No,
    ''' and the result is True only on Yes. With no items at all it returns True. Example: given one
    ''' blocking item and one warning item, only the blocking description is listed, because the
    ''' warning pass is never reached.
    ''' </summary>
    Private Function DoCheckBeobachtung() As Boolean

        Dim sMain As String = "Bei der Prüfung der eingegebenen Daten wurden folgende Fehler festgestellt:"
        Dim sFoot As String = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbNewLine &
         "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."
        Dim CB As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Ok

        ' Reset runs before CheckBirdBaseBeobachtung, so the KorrekturData read below comes from
        ' this check of the current Beobachtung.
        CheckBeobachtung.Reset()
        CheckBeobachtung.CheckBirdBaseBeobachtung(Beobachtung, False)

        Dim sText As New Text.StringBuilder

        sText.Clear()
        ' The first pass collects only the blocking items (CanStore False), with one enum
        ' description per line and no leading newline.
        For Each be As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
            If be.CanStore = True Then Continue For
            If sText.Length > 0 Then sText.Append(vbNewLine)
            sText.Append(clsEnums.GetEnumDescription(be.ID_KorrekturTyp))
        Next

        ' Blocking errors are also shown in txtStoreErrors by expanding the splitter's second
        ' panel. The wait cursor is cleared and DoEvents runs so the form repaints with a normal
        ' cursor before the modal dialog opens. The result is False whatever the user clicks.
        If sText.Length > 0 Then
            txtStoreErrors.Value = sText.ToString
            SplitterBemerkungen.Panel2Collapsed = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            ShowTaskDialog(_App.Version.AppTitle, sMain, sText.ToString,
                  CB, Microsoft.Samples.TaskDialogIcon.Warning, 250, sFoot, True)
            Return False
        Else

            sText.Clear()

            ' This pass is reached only when the first pass found no blocking items, and it lists
            ' the remaining storable warnings.
            For Each be As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
                If be.CanStore = False Then Continue For
                If sText.Length > 0 Then sText.Append(vbNewLine)
                sText.Append(clsEnums.GetEnumDescription(be.ID_KorrekturTyp))
            Next

            If sText.Length > 0 Then
                txtStoreErrors.Value = sText.ToString
                SplitterBemerkungen.Panel2Collapsed = False
                ' The question is appended after txtStoreErrors has been assigned, so the panel
                ' shows only the list while the dialog also shows the question.
                sText.Append(vbNewLine & vbNewLine & "Möchten Sie diesen Datensatz trotzdem speichern?")
                CB = Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No
                sFoot = "Bei diesen Fehlern kann der Datensatz trotzdem gespeichert werden." & vbNewLine &
             "Der Datensatz wird jedoch ggf. als korrekturpflichtig markiert."
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                ' The returned integer is compared with DialogResult.Yes, so No or closing the
                ' dialog both give False.
                Dim res As Integer = ShowTaskDialog(_App.Version.AppTitle, sMain, sText.ToString,
                     CB, Microsoft.Samples.TaskDialogIcon.Warning, 250, sFoot, True)
                If res = DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            End If

            ' This is reached only when KorrekturData held no items at all; it hides and empties
            ' any error panel left from an earlier failed attempt.
            SplitterBemerkungen.Panel2Collapsed = True
            txtStoreErrors.Value = ""

        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds a task dialog owned by this form and returns the integer result of Show. The footer
    ''' is collapsible, starts collapsed and uses the information icon.
    ''' </summary>
    Private Function ShowTaskDialog(ByVal sWindowTitle As String, ByVal sMainInstruction As String, ByVal sContent As String,
     ByVal CommonButtons As Microsoft.Samples.TaskDialogCommonButtons,
     ByVal MainIcon As Microsoft.Samples.TaskDialogIcon,
     ByVal Width As Integer, ByVal Footer As String,
     ByVal ExpandFooterArea As Boolean) As Integer

        Dim dlg As New Microsoft.Samples.TaskDialog

        ' A blank or whitespace-only title falls back to the application title.
        If sWindowTitle.Trim = "" Then sWindowTitle = _App.Version.AppTitle

        With dlg
            .WindowTitle = sWindowTitle
            .MainInstruction = sMainInstruction
            .MainIcon = MainIcon
            .Content = sContent
            .CommonButtons = CommonButtons
            .Width = Width
            .Footer = Footer
            .ExpandFooterArea = ExpandFooterArea
            .ExpandedControlText = "Weniger Informationen"
            .CollapsedControlText = "Mehr Informationen"
            .ExpandedByDefault = False
            .FooterIcon = Microsoft.Samples.TaskDialogIcon.Information
        End With
        Return dlg.Show(Me)

    End Function

    ''' <summary>
    ''' prüft alle Daten vor dem Speichern
    ''' </summary>
    Private Function DoCheckStoreData() As List(Of String)

        ' Messages are collected rather than returned at the first error, so one call reports
        ' every problem. An empty list means the input passed. The wording switches between
        ' ringing and finding texts depending on _Beobachtung.ID_FundTyp.
        Dim Ret As New List(Of String)

        ' mbFirst makes sure that only the first failing control, in check order, receives focus.
        Dim mbFirst As Boolean = False

        Dim mbCheck As Boolean

        ' A blank value and the empty-GUID string are both treated as no person chosen.
        If txtBeringer.Value.Trim = "" Or
            NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, txtBeringer.Value.Trim) Then

            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    Ret.Add("Bitte geben Sie einen Beringer an.")
                Case Else
                    Ret.Add("Bitte geben Sie einen Finder an.")
            End Select

            If Not mbFirst Then
                txtBeringer.Focus()
                mbFirst = True
            End If
        End If

        ''Check Datum
        If (txtDatum.Value.Replace(".", "").Trim = "") Then mbCheck = False Else mbCheck = True
        ' mbCheck drops to False at the first failed step: blank after removing the dots, not
        ' parseable as a date, or later than now. Example: ".." becomes "" and fails; a date in
        ' the future parses but fails the last step.
        If mbCheck Then If IsDate(txtDatum.Value.Trim) = False Then mbCheck = False
        If mbCheck Then If CDate(txtDatum.Value.Trim) > Now Then mbCheck = False

        If mbCheck = False Then
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    Ret.Add("Bitte geben Sie ein gültiges Beringungsdatum an.")
                Case Else
                    Ret.Add("Bitte geben Sie ein gültiges Funddatum an.")
            End Select
            If Not mbFirst Then
                txtDatum.Focus()
                mbFirst = True
            End If
        End If

        ' The placeholder text "- keine Auswahl -" and an empty GUID both count as no place
        ' selected.
        If txtOrt.Value.Trim = "- keine Auswahl -" Or
            NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(txtOrt.Value.Trim) = True Then
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    Ret.Add("Bitte geben Sie einen Beringungsort an.")
                Case Else
                    Ret.Add("Bitte geben Sie einen Fundort an.")
            End Select
            If Not mbFirst Then
                txtOrt.Focus()
                mbFirst = True
            End If
        End If

        ' Only ringing records require species and age. "0" or blank means nothing was chosen.
        If Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
            If txtArt.Value.Trim = "0" Or txtArt.Value.Trim = "" Then
                Ret.Add("Bitte geben Sie eine Vogelart an.")
                If Not mbFirst Then
                    txtArt.Focus()
                    mbFirst = True
                End If
            End If
            If txtAlter.Value.Trim = "0" Or txtAlter.Value.Trim = "" Then
                Ret.Add("Bitte geben Sie ein Alter an.")
                If Not mbFirst Then
                    txtAlter.Focus()
                    mbFirst = True
                End If
            End If
        End If

        ' Every other type requires a find condition and a find cause instead.
        If Not Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
            If txtFundzustandW.Value.Trim = "0" Or txtFundzustandW.Value.Trim = "" Then
                Ret.Add("Bitte geben Sie einen Fundzustand an.")
                If Not mbFirst Then
                    txtFundzustandW.Focus()
                    mbFirst = True
                End If
            End If
            If txtFundursacheW.Value.Trim = "0" Or txtFundursacheW.Value.Trim = "" Then
                Ret.Add("Bitte geben Sie eine Fundursache an.")
                If Not mbFirst Then
                    txtFundursacheW.Focus()
                    mbFirst = True
                End If
            End If
        End If

        Return Ret

    End Function

    ''' <summary>
    ''' Writes control values into Beobachtung and always returns True. Dates and ID fields are only
    ''' overwritten when the text parses, so invalid input leaves the previous value. Measurement
    ''' fields are cleared to Nothing when the text is not numeric.
    ''' </summary>
    Private Function WriteDataToBeobachtung() As Boolean

        With Beobachtung

            ' An unparseable date leaves the existing Datum in place, so DoCheckStoreData should
            ' reject it beforehand.
            If IsDate(txtDatum.Value) = True Then .Datum = CDate(txtDatum.Value)

            ' A blank resubmission date clears the field, while a non-blank invalid one keeps the
            ' old value.
            If txtDatumWiedervorlage.Value.Trim = "" Then
                .DatumWiedervorlage = Nothing
            Else
                If IsDate(txtDatumWiedervorlage.Value) = True Then .DatumWiedervorlage = CDate(txtDatumWiedervorlage.Value)
            End If

            ' Points are replaced by commas before CDbl_DE, so "12.5" is converted as "12,5". Fett
            ' and Muskel below are stored as trimmed text without conversion.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGewicht.Value) = True Then .Gewicht = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtGewicht.Value.Trim.Replace(".", ",")) Else .Gewicht = Nothing
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtTeilfederlaenge.Value) = True Then .Teilfederlaenge = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtTeilfederlaenge.Value.Trim.Replace(".", ",")) Else .Teilfederlaenge = Nothing
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFluegellaenge.Value) = True Then .Fluegellaenge = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtFluegellaenge.Value.Trim.Replace(".", ",")) Else .Fluegellaenge = Nothing
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFett.Value) = True Then .Fett = txtFett.Value.Trim Else .Fett = Nothing
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMuskel.Value) = True Then .Muskel = txtMuskel.Value.Trim Else .Muskel = Nothing

            .Ortsbezeichnung = txtOrtsbezeichnung.Value.Trim
            .Bemerkung = txtBemerkung.Value.Trim
            .Sonderkennzeichen = txtSonderkennzeichen.Value.Trim

            .GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtBeringer.Value)
            .GUID_Herkunft = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtHerkunft.Value)

            ' The place is only replaced when a new place GUID was chosen in this session. The
            ' lock button state is passed through to SetOrt.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_NewGUID_Ort) = False Then
                If cmdCoordsLocked.Checked = ButtonCheckState.Checked Then
                    .SetOrt(_NewGUID_Ort, True)
                Else
                    .SetOrt(_NewGUID_Ort, False)
                End If
            End If

            ' An offset vector takes priority. Only without one are explicit coordinates applied,
            ' and only when X or Y is non-zero, so a point at (0,0) is never written. With neither
            ' set, the stored coordinates stay as they are.
            If _NewVector_Meter > 0 Then
                .SetVector(_NewVector_Grad, _NewVector_Meter)
            ElseIf _NewPoint_Y <> 0 Or _NewPoint_X <> 0 Then
                .SetKoords(_NewPoint_X, _NewPoint_Y, 0)
            End If

            If cmdCoordsLocked.Checked = ButtonCheckState.Checked Then
                .Flag_CoordsLocked = True
            Else
                .Flag_CoordsLocked = False
            End If

            ' Blank or non-numeric entries leave these IDs unchanged instead of clearing them.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtToleranz.Value) Then .ID_Toleranz = txtToleranz.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) = True Then .ID_Art = txtArt.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGeschlecht.Value) Then .ID_Geschlecht = txtGeschlecht.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAlter.Value) = True Then .ID_Alter = txtAlter.Value

            ' Unlike the IDs above, a non-numeric count clears AnzahlUnberingt to Nothing.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlUnberingt.Value) = True Then
                .AnzahlUnberingt = txtAnzahlUnberingt.Value
            Else
                .AnzahlUnberingt = Nothing
            End If

            ' Ringing records read the B-suffixed controls and all other types read the W-suffixed
            ' ones. Both branches write ID_BStatus_2 and ID_Qualitaet, so only the set matching
            ' the current type takes effect.
            Select Case .ID_FundTyp

                ''Bei Beringungen
                Case clsEnums.eFundTyp.Beringung
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBStatus1B.Value) = True Then .ID_BStatus_1 = txtBStatus1B.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBrutstatusB.Value) = True Then .ID_BStatus_2 = txtBrutstatusB.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBStatus3B.Value) = True Then .ID_BStatus_3 = txtBStatus3B.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBStatus4B.Value) = True Then .ID_BStatus_4 = txtBStatus4B.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtQualitaetB.Value) = True Then .ID_Qualitaet = txtQualitaetB.Value

                Case Else

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFundstatusW.Value) = True Then .ID_Fundstatus = txtFundstatusW.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBrutstatusW.Value) = True Then .ID_BStatus_2 = txtBrutstatusW.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFundursacheW.Value) = True Then .ID_Fundursache = txtFundursacheW.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFundzustandW.Value) = True Then .ID_Fundzustand = txtFundzustandW.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtQualitaetW.Value) = True Then .ID_Qualitaet = txtQualitaetW.Value
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerifikationRingnummer.Value) Then .ID_VerifikationRing = txtVerifikationRingnummer.Value

            End Select


            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGenauigkeitDatum.Value) = True Then .ID_GenauigkeitDatum = txtGenauigkeitDatum.Value

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtWirtsvogel.Value) = True Then .ID_Art_Wirtsvogel = txtWirtsvogel.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtSonderkennzeichenArt.Value) = True Then .ID_ArtSonderkennzeichen = txtSonderkennzeichenArt.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtSonderkennzeichenInhalt.Value) = True Then .ID_InhaltSonderkennzeichen = txtSonderkennzeichenInhalt.Value

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBearbeitungsstatus.Value) = True Then .ID_Bearbeitungsstatus = txtBearbeitungsstatus.Value

            ' This runs after the Select above, which therefore used the previous type. When
            ' HasUmberingung is true, the type is then forced to the code 541.
            If Beobachtung.HasUmberingung Then .ID_FundTyp = 541

        End With

        Return True

    End Function

    ''' <summary>
    ''' Returns False without saving when the form is not editable, or when Store reports failure.
    ''' </summary>
    Private Function StoreData() As Boolean

        If CanEdit = False Then Return False

        If Beobachtung.Store(True, True, True) = False Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Saves the current record first, so it stays saved even if this method later returns False
    ''' because the dialog was cancelled or returned no ring number. It then builds a new record,
    ''' either for a ring number chosen in frmCreateBeobachtung or for the same ring number. It
    ''' copies shared fields into that record and makes it the editable Beobachtung.
    ''' </summary>
    Private Function DoCarryOn(ByVal IsBeringung As Boolean, ByVal IsHomeZentrale As Boolean, ByVal IsSameRingnummer As Boolean) As Boolean

        If StoreData() = False Then Return False

        Dim mNewRingnummer As clsBirdBaseRingnummer
        Dim mRingnummern As clsBirdBaseBeobachtungen
        Dim mNewBeob As New clsBirdBaseBeobachtung(_App)

        If IsSameRingnummer = False Then

            ' The create form is created on first use and kept in _frmCreateBeobachtung for later
            ' calls.
            If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)

            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                .IsBeringung = IsBeringung

                ' Defaults are preset only when the current record's centre has the same home flag
                ' as the one requested. Otherwise no Init values are assigned here.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).IsHomeZentrale = IsHomeZentrale Then

                    .Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).GUID_Zentrale

                    If IsHomeZentrale Then
                        ' For the home centre, the UseHochzaehlen form setting (default "0")
                        ' decides the preset. When it is off, the current ring series and number
                        ' are preset; when it is on, both are cleared.
                        If CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Forms.BirdBase.frmCreateBeobachtung", "UseHochzaehlen", "0")) = False Then
                            Select Case _App.Database.DBMS
                                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                    ' Access and SQL Server compare centre and series
                                    ' case-insensitively through UPPER, while other DBMS use plain
                                    ' equality. Single quotes are doubled inside the literals, and
                                    ' NZ turns a missing row into "".
                                    .Init_GUID_Ringserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien", "UPPER(Zentrale)=UPPER('" & Replace(_Beobachtung.Zentrale, "'", "''") & "') AND UPPER(Ringserie)=UPPER('" & Replace(_Beobachtung.Ringserie, "'", "''") & "')", 0, Nothing, True), "").ToString
                                Case Else
                                    .Init_GUID_Ringserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien", "Zentrale='" & Replace(_Beobachtung.Zentrale, "'", "''") & "' AND Ringserie='" & Replace(_Beobachtung.Ringserie, "'", "''") & "'", 0, Nothing, True), "").ToString
                            End Select
                            .Init_Ringnummer = _Beobachtung.Ringnummer
                        Else
                            .Init_GUID_Ringserie = ""
                            .Init_Ringnummer = ""
                        End If
                    Else

                        ' For other centres, the option decides between looking up the current
                        ' series and using the fixed series GUID below. The ring number is preset
                        ' in both cases.
                        If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen = False Then

                            Select Case _App.Database.DBMS
                                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                    .Init_GUID_Ringserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien", "UPPER(Zentrale)=UPPER('" & Replace(_Beobachtung.Zentrale, "'", "''") & "') AND UPPER(Ringserie)=UPPER('" & Replace(_Beobachtung.Ringserie, "'", "''") & "')", 0, Nothing, True), "").ToString
                                Case Else
                                    .Init_GUID_Ringserie = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien", "Zentrale='" & Replace(_Beobachtung.Zentrale, "'", "''") & "' AND Ringserie='" & Replace(_Beobachtung.Ringserie, "'", "''") & "'", 0, Nothing, True), "").ToString
                            End Select

                        Else
                            .Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
                        End If

                        .Init_Ringnummer = _Beobachtung.Ringnummer
                    End If

                End If


                ' Anything other than OK stops here with the old record already saved.
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False

                mNewRingnummer = _frmCreateBeobachtung.RingnummerData
                If mNewRingnummer Is Nothing Then Return False

                mRingnummern = New clsBirdBaseBeobachtungen(_App)
                ' The new number is loaded into mRingnummern, whose first species, first sex and
                ' Beringung seed the new record and the form.
                mRingnummern.SetNewRingnummer(mNewRingnummer, True, "", True, False)

                With mNewBeob
                    .ID_Art = mRingnummern.First_ID_Art
                    .ID_Geschlecht = mRingnummern.First_ID_Geschlecht

                    .Zentrale = mNewRingnummer.Zentrale
                    .Ringserie = mNewRingnummer.Ringserie
                    .Ringnummer = mNewRingnummer.Ringnummer
                End With

                Beringung = mRingnummern.Beringung

            End With

        Else

            With mNewBeob
                .ID_Art = _Beobachtung.ID_Art
                .ID_Geschlecht = _Beobachtung.ID_Geschlecht
                .Zentrale = _Beobachtung.Zentrale
                .Ringserie = _Beobachtung.Ringserie
                .Ringnummer = _Beobachtung.Ringnummer
            End With

        End If

        ' The new record's type comes only from IsBeringung, not from the record just saved.
        If IsBeringung = True Then
            mNewBeob.ID_FundTyp = clsEnums.eFundTyp.Beringung
        Else
            mNewBeob.ID_FundTyp = clsEnums.eFundTyp.Wiederfund
        End If

        ' With the same ring number the date is not copied, but condition, cause and special
        ' marking are. With a new ring number the date is copied, and condition and cause only for
        ' a non-ringing record.
        If IsSameRingnummer Then
            With mNewBeob
                .GUID_Beobachter = _Beobachtung.GUID_Beobachter
                .GUID_Herkunft = _Beobachtung.GUID_Herkunft
                .ID_GenauigkeitDatum = _Beobachtung.ID_GenauigkeitDatum
                .ID_Toleranz = _Beobachtung.ID_Toleranz
                .GUID_Ort = _Beobachtung.GUID_Ort
                .xWGS84 = _Beobachtung.xWGS84
                .yWGS84 = _Beobachtung.yWGS84
                .Vector_Grad = _Beobachtung.Vector_Grad
                .Vector_Meter = _Beobachtung.Vector_Meter
                .Ortsbezeichnung = _Beobachtung.Ortsbezeichnung
                .ID_Fundzustand = _Beobachtung.ID_Fundzustand
                .ID_Fundursache = _Beobachtung.ID_Fundursache
                .ID_ArtSonderkennzeichen = _Beobachtung.ID_ArtSonderkennzeichen
                .ID_InhaltSonderkennzeichen = _Beobachtung.ID_InhaltSonderkennzeichen
                .Sonderkennzeichen = _Beobachtung.Sonderkennzeichen
            End With
        Else
            With mNewBeob
                .Datum = _Beobachtung.Datum
                .GUID_Beobachter = _Beobachtung.GUID_Beobachter
                .GUID_Herkunft = _Beobachtung.GUID_Herkunft
                .ID_GenauigkeitDatum = _Beobachtung.ID_GenauigkeitDatum
                .ID_Toleranz = _Beobachtung.ID_Toleranz
                .GUID_Ort = _Beobachtung.GUID_Ort
                .xWGS84 = _Beobachtung.xWGS84
                .yWGS84 = _Beobachtung.yWGS84
                .Vector_Grad = _Beobachtung.Vector_Grad
                .Vector_Meter = _Beobachtung.Vector_Meter
                .Ortsbezeichnung = _Beobachtung.Ortsbezeichnung

                If IsBeringung = False Then
                    .ID_Fundzustand = _Beobachtung.ID_Fundzustand
                    .ID_Fundursache = _Beobachtung.ID_Fundursache
                End If

            End With
        End If

        ' The new record replaces Beobachtung and write protection is lifted before RefreshForm,
        ' so the form shows it as editable.
        Beobachtung = mNewBeob
        IsWriteProtected = False

        RefreshForm(False)

        Return True

    End Function

#End Region

#Region "Steuerelement-Ereignisroutinen"

    ''' <summary>
    ''' CancelButton
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OKButton
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' If Store returns False, the form stays open and DialogResult is left unset.
        If Store() = False Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

End Class
End Namespace
