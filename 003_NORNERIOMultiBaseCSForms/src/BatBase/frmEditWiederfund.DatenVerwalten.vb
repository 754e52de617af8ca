' Runs the edit dialog for a Wiederfund record held in _Beringung: it checks the ring number,
' switches the other input fields on or off, fills the date from a context menu or a picker, and
' saves. Control moves in this order: the ring number is confirmed by its button, Tab or Return
' through CheckRingnummer, then RefreshButtons enables the dependent fields once the ring field is
' non-blank. The OK button or Ctrl+O, Ctrl+S or Ctrl+Return calls Store, which runs
' CheckStoreData, a duplicate lookup, copies the control values into _Beringung, runs
' DoCheckBeobachtung and finally _Beringung.Store. Store sets the wait cursor at its start, and
' every failing exit has to reset it before a message appears.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports ComponentFactory.Krypton.Toolkit

Namespace BatBase
'#################################################################################################################################################################################################################################################################################################################################################################################
Partial Public Class frmEditWiederfund
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '#####=================================================================================================================================================================================================================================================================================================================================================================================
#Region "Declarations"
#Region "ENUM"
    ''' <summary>
    ''' Consecutive integer codes from 0 (unchecked) up to 5, one for each key value of a record
    ''' that can be reported as present.
    ''' </summary>
    Private Enum eCheckStatus
        Ungeprueft = 0
        Ringnummer_vorhanden = 1
        Beringer_vorhanden = 2
        Beringungsort_vorhanden = 3
        Beringungsdatum_vorhanden = 4
        Art_vorhanden = 5

    End Enum
#End Region

#Region "Properties"

#End Region

#Region "Controls"
#End Region
#End Region

#Region "Functions"

#Region "Private"

    '#############################################################################################################################################################################################################################################################################################################################################################
    Private Function CheckRingnummer(ShowOKMessage As Boolean) As Boolean

        ' The trimmed text is used for the blank test and the database lookup, while the
        ' upper-casing further down works on the control's untrimmed value.
        Dim mRingnummer As String = txtRingnummer.Value.Trim

        ' A blank ring number fails with no message, so both callers put focus back into the ring
        ' field.
        If mRingnummer = "" Then
            Return False
        ElseIf _Init_Ringnummer.Trim = "" And _Beringung.Ringnummer.Trim = "" Then
            ' Reached only when the initial ring number and the record's ring number are both
            ' blank, which means a new record. `And` does not short-circuit, so both strings must
            ' be non-Nothing.
            If Not BatBaseFunctions.ExistBeringung(mRingnummer) Then
                ' If no Beringung exists, the user may still accept the number. Answering No
                ' clears the field, and the next RefreshButtons then disables every dependent
                ' field.
                If MessageBox.Show("Für die eingegebene Ringnummer ist in der Datenbank keine Beringung vorhanden." & vbCrLf & "Möchten Sie die eingegebene Ringnummer trotzdem verwenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    txtRingnummer.Value = ""
                    Return False
                Else
                    ' The untrimmed control value is upper-cased, so any surrounding blanks stay
                    ' in the control; Store trims the value before it uses it.
                    txtRingnummer.Value = txtRingnummer.Value.ToUpper
                    Return True
                End If
            Else
                ' ShowOKMessage only decides whether the success message appears. Both handlers in
                ' this class pass True.
                If ShowOKMessage Then MessageBox.Show("Die eingegebene Ringnummer ist in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtRingnummer.Value = txtRingnummer.Value.ToUpper
                Return True
            End If
        Else
            ' A ring number that is already fixed by the initial value or by the loaded record is
            ' accepted with no lookup. RefreshButtons also makes the field read-only in that case.
            Return True
        End If

    End Function

    '#############################################################################################################################################################################################################################################################################################################################################################
    Private Sub CreateContextMenu()

        Dim mGlobalFunctions As New clsControls
        ' The context menu for the date field lays out its items as a table.
        _ContextMenu_Beringungsdatum.LayoutStyle = ToolStripLayoutStyle.Table

        ' Menu_Clicked reads the clicked item's Tag and compares it with cMenu_Datum_Heute or
        ' cMenu_Datum_Calender. Both items share that handler, so each constant passed here has to
        ' arrive in the item's Tag.
        mGlobalFunctions.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        mGlobalFunctions.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

    End Sub

    '#############################################################################################################################################################################################################################################################################################################################################################
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        ' Starts as Nothing, so a sender that is not a ToolStripMenuItem fails the IsNumber test
        ' below and the method exits.
        Dim mAction As Object = Nothing
        Dim mToolStripMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If Not mToolStripMenuItem Is Nothing Then mAction = mToolStripMenuItem.Tag
        ' Items with a missing or non-numeric Tag are ignored.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(mAction) Then Exit Sub

        Select Case CInt(mAction)
            Case cMenu_Datum_Heute
                ' Uses the same dd.MM.yyyy format as ShowDatePicker. Setting Text raises
                ' TextChanged, which runs txtBeringungsdatum_ValueChanged and so RefreshButtons.
                txtBeringungsdatum.Text = Now.ToString("dd.MM.yyyy")
            Case cMenu_Datum_Calender
                ShowDatePicker()
        End Select

    End Sub

#End Region

#Region "Public"
    '#################################################################################################################################################################################################################################################################################################################################################################################
    Public Sub RefreshButtons()

        ' Until a record is attached, no control state is changed at all.
        If _Beringung Is Nothing Then Exit Sub

        ' The ring number can be edited only for a new record (both values blank). Example: a
        ' loaded record with ring number "X1" makes the field read-only and hides its lookup
        ' button, whatever CanEdit is.
        If _Beringung.Ringnummer.Trim = "" And _Init_Ringnummer.Trim = "" Then
            txtRingnummer.IsReadOnly = Not CanEdit
            txtRingnummer.IsButtonVisible = CanEdit
        Else
            txtRingnummer.IsReadOnly = True
            txtRingnummer.IsButtonVisible = False
        End If

        ' Every dependent field is enabled only while the ring field holds non-blank text, so with
        ' a blank ring number all of them are disabled regardless of CanEdit.
        txtBeringer.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtOrt.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtArt.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtAktuellerZustand.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtBemerkung.Enabled = Not (txtRingnummer.Value.Trim = "")

        txtBeringungsdatum.Enabled = Not (txtRingnummer.Value.Trim = "")
        cmdBeringungsdatum.Enabled = Not (txtRingnummer.Value.Trim = "")
        lblBeringungsdatum.Enabled = Not (txtRingnummer.Value.Trim = "")

        txtHabitat.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtKoerperseite.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtMasse.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtQuartier.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtReproduktion.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtNachweistyp.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtUnklareMeldung.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtUnterarmlaenge.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtLaenge5Finger.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtVerletzung.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtBiotop.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtZustand.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtGeschlecht.Enabled = Not (txtRingnummer.Value.Trim = "")
        txtAlter.Enabled = Not (txtRingnummer.Value.Trim = "")
        chkKarteSended.Enabled = Not (txtRingnummer.Value.Trim = "")

        ' Read-only follows CanEdit alone and is separate from Enabled, so a field can be enabled
        ' yet read-only when CanEdit is False.
        txtBeringer.IsReadOnly = Not CanEdit
        txtOrt.IsReadOnly = Not CanEdit
        txtArt.IsReadOnly = Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
        txtHabitat.IsReadOnly = Not CanEdit
        txtMasse.IsReadOnly = Not CanEdit
        txtQuartier.IsReadOnly = Not CanEdit
        txtReproduktion.IsReadOnly = Not CanEdit
        txtNachweistyp.IsReadOnly = Not CanEdit
        txtUnterarmlaenge.IsReadOnly = Not CanEdit
        txtLaenge5Finger.IsReadOnly = Not CanEdit
        txtZustand.IsReadOnly = Not CanEdit
        txtBiotop.IsReadOnly = Not CanEdit
        txtGeschlecht.IsReadOnly = Not CanEdit
        txtAlter.IsReadOnly = Not CanEdit
        txtVerletzung.IsReadOnly = Not CanEdit
        txtKoerperseite.IsReadOnly = Not CanEdit
        txtAktuellerZustand.IsReadOnly = Not CanEdit
        txtUnklareMeldung.IsReadOnly = Not CanEdit
        ' Replaces the value set earlier for chkKarteSended; this later line wins, so the checkbox
        ' needs both CanEdit and a ring number. Example: CanEdit False with ring "A1" leaves it
        ' disabled.
        chkKarteSended.Enabled = CanEdit And Not (txtRingnummer.Value.Trim = "")

        ' Button enabling depends only on CanEdit and not on the ring number, so a disabled field
        ' can still have its button flagged as enabled.
        txtRingnummer.IsButtonEnabled = CanEdit
        txtBeringer.IsButtonEnabled = CanEdit
        txtOrt.IsButtonEnabled = CanEdit
        ' Like the checkbox, this replaces the earlier assignment for cmdBeringungsdatum, so the
        ' date button needs both CanEdit and a ring number.
        cmdBeringungsdatum.Enabled = CanEdit And Not (txtRingnummer.Value.Trim = "")
        txtArt.IsButtonEnabled = CanEdit
        txtBemerkung.IsButtonEnabled = CanEdit
        txtHabitat.IsButtonEnabled = CanEdit
        txtMasse.IsButtonEnabled = CanEdit
        txtQuartier.IsButtonEnabled = CanEdit
        txtReproduktion.IsButtonEnabled = CanEdit
        txtNachweistyp.IsButtonEnabled = CanEdit
        txtUnterarmlaenge.IsButtonEnabled = CanEdit
        txtLaenge5Finger.IsButtonEnabled = CanEdit
        txtZustand.IsButtonEnabled = CanEdit
        txtBiotop.IsButtonEnabled = CanEdit
        txtGeschlecht.IsButtonEnabled = CanEdit
        txtAlter.IsButtonEnabled = CanEdit
        txtVerletzung.IsButtonEnabled = CanEdit
        txtKoerperseite.IsButtonEnabled = CanEdit
        txtAktuellerZustand.IsButtonEnabled = CanEdit
        txtUnklareMeldung.IsButtonEnabled = CanEdit

    End Sub

    '#################################################################################################################################################################################################################################################################################################################################################################################
    Private Sub ShowDatePicker()

        ' A new picker is created on each call and disposed at the end of the method.
        Dim mfrmDatePicker As New frmDatePicker
        ' Converts the date field's location to screen coordinates. The offset moves the picker 3
        ' pixels right and the field's height plus 25 pixels down, so it opens below the field.
        Dim mPoint As Point = Me.PointToScreen(txtBeringungsdatum.Location)
        mPoint.Offset(3, txtBeringungsdatum.Height + 25)
        With mfrmDatePicker
            .Location = mPoint
            ' Preselects the current entry only when it parses as a date; otherwise the picker
            ' keeps its own default.
            If IsDate(txtBeringungsdatum.Text) Then .Datum = CDate(txtBeringungsdatum.Text)
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Only OK writes the date back, in dd.MM.yyyy format; Cancel leaves the text
                ' unchanged.
                txtBeringungsdatum.Text = mfrmDatePicker.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        mfrmDatePicker.Dispose()

    End Sub

#End Region

#End Region

#Region "Daten verwalten"

#Region "Private"

    '#################################################################################################################################################################################################################################################################################################################################################################################
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        ' On this path no control value is copied into _Beringung; the copying happens only in
        ' Store.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    '######################################################################################################################################################################
    Private Sub ClosePopup()

        '========================================================================================================================================
        txtAktuellerZustand.ClosePopup(False)
        ' Store calls this first, before any message box or task dialog can appear, so that no
        ' lookup popup stays open over them.
        txtAlter.ClosePopup(False)
        txtArt.ClosePopup(False)
        txtBeringer.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtGeschlecht.ClosePopup(False)
        txtHabitat.ClosePopup(False)
        txtKoerperseite.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtOrt.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtUnklareMeldung.ClosePopup(False)
        txtVerletzung.ClosePopup(False)
        txtZustand.ClosePopup(False)
        '========================================================================================================================================

    End Sub

    '######################################################################################################################################################################
    Private Function ShowTaskDialog(ByVal sWindowTitle As String, ByVal sMainInstruction As String, ByVal sContent As String, ByVal CommonButtons As Microsoft.Samples.TaskDialogCommonButtons, ByVal MainIcon As Microsoft.Samples.TaskDialogIcon, ByVal Width As Integer, ByVal Footer As String, ByVal ExpandFooterArea As Boolean) As Integer

        ' A new task dialog is built for each call and shown modally over this form.
        Dim mTaskDialog As New Microsoft.Samples.TaskDialog

        ' A blank title falls back to the application title. Trim requires a non-Nothing argument.
        If sWindowTitle.Trim = "" Then sWindowTitle = _App.Version.AppTitle

        With mTaskDialog
            .WindowTitle = sWindowTitle
            .MainInstruction = sMainInstruction
            .MainIcon = MainIcon
            .Content = sContent
            .CommonButtons = CommonButtons
            .Width = Width
            .Footer = Footer
            .ExpandFooterArea = ExpandFooterArea
            ' Sets the German labels for the expand control. ExpandedByDefault False makes the
            ' dialog open collapsed.
            .ExpandedControlText = "Weniger Informationen"
            .CollapsedControlText = "Mehr Informationen"
            .ExpandedByDefault = False
            .FooterIcon = Microsoft.Samples.TaskDialogIcon.Information
        End With

        ' Returns the pressed button's ID as an Integer. DoCheckBeobachtung converts it to a
        ' DialogResult to test for Yes.
        Return mTaskDialog.Show(Me)

    End Function

    '#############################################################################################################################################################################################################################################################################################################################################################
    Private Function DoCheckBeobachtung() As Boolean

        Dim mStr As New Text.StringBuilder
        Dim M1 As String = "Bei der Prüfung der eingegebenen Daten wurden folgende Fehler festgestellt:"
        Dim M2 As String = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbCrLf & "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."
        Dim CommonButtons As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Ok

        ' Called before every check, so each save attempt is checked against the data just copied
        ' in, not against earlier attempts.
        CheckBeobachtung.Reset()
        ' The check reads _Beringung, so Store must copy the control values into it before calling
        ' this method.
        CheckBeobachtung.CheckBatBaseBeobachtung(_Beringung, False)

        mStr.Clear()
        ' The first pass collects only items whose CanStore is False, meaning errors that block
        ' saving. Each adds its correction-type description on its own line.
        For Each mKorrekturItem In CheckBeobachtung.KorrekturData
            With mKorrekturItem
                If .CanStore Then
                Else
                    If mStr.Length > 0 Then mStr.Append(vbCrLf)
                    mStr.Append(clsEnums.GetEnumDescription(mKorrekturItem.ID_KorrekturTyp))
                End If
            End With
        Next

        ' Any blocking item produces a warning with OK only and a False result, and storable items
        ' are not listed. The cursor is reset first because Store set the wait cursor, and
        ' DoEvents lets the cursor change show before the modal dialog opens.
        If mStr.Length > 0 Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            ShowTaskDialog(_App.Version.AppTitle, M1, mStr.ToString, CommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, M2, True)
            Return False
        Else
            mStr.Clear()
            ' The second pass runs only when nothing blocks, and it collects the items that can
            ' still be stored.
            For Each mKorrekturItem In CheckBeobachtung.KorrekturData
                With mKorrekturItem
                    If .CanStore Then
                        If mStr.Length > 0 Then mStr.Append(vbCrLf)
                        mStr.Append(clsEnums.GetEnumDescription(mKorrekturItem.ID_KorrekturTyp))
                    Else
                    End If
                End With
            Next

            ' When there are only storable warnings, the user is asked Yes/No and the footer text
            ' changes to say the record may be marked for correction. Example: one storable item
            ' gives True on Yes and False on No.
            If mStr.Length > 0 Then
                mStr.Append(vbCrLf & vbCrLf & "Möchten Sie diesen Datensatz trotzdem speichern?")
                CommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No
                M2 = "Bei diesen Fehlern kann der Datensatz trotzdem gespeichert werden." & vbCrLf & "Der Datensatz wird jedoch ggf. als korrekturpflichtig markiert."

                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Windows.Forms.Application.DoEvents()
                ' The Integer from ShowTaskDialog is converted implicitly to DialogResult here.
                Dim mResult As DialogResult = ShowTaskDialog(_App.Version.AppTitle, M1, mStr.ToString, CommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, M2, True)
                If mResult = Windows.Forms.DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' No correction items at all means True with no dialog shown.
                Return True
            End If
        End If

    End Function

    '#############################################################################################################################################################################################################################################################################################################################################################
    Private Function Store() As Boolean

        Dim mOK As Boolean

        ' Turns on the wait cursor for the whole save. Each failing exit below resets it; on
        ' success it stays on because the OK handler closes the form right after.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        ClosePopup()

        ' Runs first, while _Beringung still holds its old values; a False result aborts before
        ' anything is copied into it.
        mOK = CheckStoreData(True)

        If Not mOK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            Return False
        End If

        ' Precondition: the date text must parse and txtArt.Value must be numeric, or CDate and
        ' CInt throw here. The record's own GUID_Daten and the fixed Wiederfund type are passed
        ' along with the key fields.
        If BatBaseFunctions.ExistOtherBeobachtung(txtRingnummer.Value.Trim, CDate(txtBeringungsdatum.Text), NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtOrt.Value), NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtBeringer.Value), CInt(txtArt.Value), clsEnums.eFundTyp.Wiederfund, _Beringung.GUID_Daten) Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            MessageBox.Show("Dieser Wiederfund ist bereits vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        With _Beringung
            ' From here on the form values overwrite _Beringung. Even if a later check fails, the
            ' record keeps these values, and the next attempt copies them again.
            .SetNewRingnummer(txtRingnummer.Value.Trim)
            If (IsDate(txtBeringungsdatum.Text)) Then .Datum = CDate(txtBeringungsdatum.Text) Else .Datum = Nothing 'date
            ' Dots become commas before CDbl_DE, so "7.5" and "7,5" both reach it as "7,5". A
            ' non-numeric entry sets the measurement to Nothing.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMasse.Value) Then .Masse = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtMasse.Value.Trim.Replace(".", ",")) Else .Masse = Nothing 'Double
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnterarmlaenge.Value) Then .LenUnterarm = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtUnterarmlaenge.Value.Trim.Replace(".", ",")) Else .LenUnterarm = Nothing 'Double
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtLaenge5Finger.Value) Then .Len5Finger = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtLaenge5Finger.Value.Trim.Replace(".", ",")) Else .Len5Finger = Nothing 'Double

            .Bemerkung = txtBemerkung.Value.Trim
            .GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtBeringer.Value)
            .GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtOrt.Value)

            ' Unlike the measurements, an ID field is set only when its value is numeric. A
            ' non-numeric or empty selection leaves the previous ID in the record.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then .ID_Art = CInt(txtArt.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = CInt(txtReproduktion.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = CInt(txtNachweistyp.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtQuartier.Value) Then .ID_Quartiertyp = CInt(txtQuartier.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHabitat.Value) Then .ID_Habitat = CInt(txtHabitat.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtZustand.Value) Then .ID_Verhalten = CInt(txtZustand.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBiotop.Value) Then .Zusatz.ID_Biotop = CInt(txtBiotop.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtKoerperseite.Value) Then .Zusatz.ID_Koerperseite = CInt(txtKoerperseite.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerletzung.Value) Then .Zusatz.ID_Verletzung = CInt(txtVerletzung.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAktuellerZustand.Value) Then .Zusatz.ID_AktuellerZustand = CInt(txtAktuellerZustand.Value)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAlter.Value) Then .ID_Alter = CInt(txtAlter.Value)

            ' The notification flag is always overwritten from the checkbox, whether it is checked
            ' or not.
            .Zusatz.Flag_Benachrichtigt = chkKarteSended.Checked
            ' The integer is cast straight to the enum with no range check, so any number passes
            ' through.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGeschlecht.Value) Then .Zusatz.Geschlecht = CType(CInt(txtGeschlecht.Value), clsEnums.eGeschlecht)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnklareMeldung.Value) Then .Zusatz.ID_UnklareMeldung = CType(CInt(txtUnklareMeldung.Value), clsEnums.eUnklareMeldung)
            ' The find type is fixed to Wiederfund, matching the type used in the duplicate check
            ' above.
            .ID_FundTyp = clsEnums.eFundTyp.Wiederfund
        End With

        ' The plausibility check runs on the filled record. False means the user saw the blocking
        ' list or answered No.
        If Not DoCheckBeobachtung() Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            Return False
        End If

        ' On success, the record's GUID is kept in _GUID_Daten for the caller; on failure, a
        ' message is shown and the form stays open.
        If _Beringung.Store(True) Then
            _GUID_Daten = _Beringung.GUID_Daten
            Return True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

    End Function

    '#################################################################################################################################################################################################################################################################################################################################################################################
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' A failed save keeps the dialog open so the user can correct the input.
        If Not Store() Then Exit Sub

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

#Region "Eingabe"

    '########################################################################################################################################################################
    Private Sub txtArt_ValueChanged() Handles txtArt.ValueChanged

        ' Focus jumps to txtMasse only if it was disabled before the refresh and enabled after it,
        ' which moves input forward once fields become available; otherwise focus stays put.
        If Not txtMasse.Enabled Then
            RefreshButtons()
            If txtMasse.Enabled Then txtMasse.Focus()
        Else
            RefreshButtons()
        End If

    End Sub

    '########################################################################################################################################################################
    Private Sub txtBeringer_ValueChanged() Handles txtBeringer.ValueChanged

        ' Same pattern as above: focus moves on to txtOrt only when this refresh has just enabled
        ' it.
        If Not txtOrt.Enabled Then
            RefreshButtons()
            If txtOrt.Enabled Then txtOrt.Focus()
        Else
            RefreshButtons()
        End If

    End Sub

    '########################################################################################################################################################################
    Private Sub txtOrt_ValueChanged() Handles txtOrt.ValueChanged

        ' Focus moves on to the date field only when this refresh has just enabled it.
        If Not txtBeringungsdatum.Enabled Then
            RefreshButtons()
            If txtBeringungsdatum.Enabled Then txtBeringungsdatum.Focus()
        Else
            RefreshButtons()
        End If

    End Sub

    '########################################################################################################################################################################
    Private Sub txtBeringungsdatum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBeringungsdatum.GotFocus

        ' Selecting everything on focus lets a new date typed by the user replace the old one
        ' completely.
        txtBeringungsdatum.SelectAll()

    End Sub

    '########################################################################################################################################################################
    Private Sub txtBeringungsdatum_ValueChanged() Handles txtBeringungsdatum.TextChanged

        ' Wired to TextChanged, so it runs on every keystroke and also when Menu_Clicked or
        ' ShowDatePicker write the date.
        If Not txtArt.Enabled Then
            RefreshButtons()
            If txtArt.Enabled Then txtArt.Focus()
        Else
            RefreshButtons()
        End If

    End Sub

    '########################################################################################################################################################################
    Private Sub cmdBeringungsdatum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBeringungsdatum.Click

        ' Opens the same picker that the context menu's Kalender item opens.
        ShowDatePicker()

    End Sub

    '########################################################################################################################################################################
    Private Sub txtRingnummer_ButtonClick() Handles txtRingnummer.ButtonClick

        ' Both branches refresh first so that the dependent fields follow the result. A rejected
        ' number keeps focus in the ring field, and an accepted one moves focus to txtBeringer.
        If Not CheckRingnummer(True) Then
            RefreshButtons()
            txtRingnummer.Focus()
        Else
            RefreshButtons()
            txtBeringer.Focus()
        End If

    End Sub

    '########################################################################################################################################################################
    Private Sub txtRingnummer_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRingnummer.ControlKeyDown

        ' Tab and Return run the same check as the field's button; all other keys are ignored.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Tab, Windows.Forms.Keys.Return
                If Not CheckRingnummer(True) Then
                    RefreshButtons()
                    txtRingnummer.Focus()
                Else
                    RefreshButtons()
                    txtBeringer.Focus()
                End If
        End Select

    End Sub

    '########################################################################################################################################################################
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click

        ' Reloads the lookup lists through RefreshCombos, passing True.
        RefreshCombos(True)

    End Sub

    '########################################################################################################################################################################
    Private Sub frmEditBatBaseWiederfund_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl+O, Ctrl+S and Ctrl+Return all act like the OK button, and the same keys without
        ' Ctrl do nothing. Keys typed inside child controls reach this form-level handler only
        ' when the form's KeyPreview is on.
        Select Case e.KeyCode
            Case Keys.O, Keys.S, Keys.Return
                If e.Control Then Call FormFooter_OKButtonClick()
        End Select

    End Sub

#End Region

#End Region

#End Region

End Class
'#################################################################################################################################################################################################################################################################################################################################################################################
End Namespace
