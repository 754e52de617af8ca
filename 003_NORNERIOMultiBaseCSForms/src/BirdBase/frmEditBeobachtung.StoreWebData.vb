' Saves the edited observation through a fixed series of checks, fills status combos from a short
' code the user types, sets a new location, and imports a ring report from a cloud service by its
' GUID. Store copies the form values into Beobachtung only after field validation has passed, and
' it stores them only when something changed. GetDataFromWeb reads the report GUID from the
' clipboard or from a dialog and checks the report's local status. It deletes a record being
' replaced only after the server has returned data. It then maps the first returned row onto the
' form controls.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports Microsoft
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors.Repository
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.Assistents

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits KryptonForm

    ''' <summary>
    ''' Returns True when the record was saved or needed no saving, and False when any stage stops
    ''' it. The order is fixed: field validation with DoCheckStoreData, the copy of form values into
    ''' Beobachtung with WriteDataToBeobachtung, a change check, DoCheckBeobachtung, then StoreData.
    ''' Each early return resets both wait-cursor settings, because they are set at entry and
    ''' nothing else here clears them.
    ''' </summary>
    Private Function Store() As Boolean
        Dim arrErrors As List(Of String)
        Dim strErrors As String
        Dim sbut As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.OK
        ' Used only when validation returns messages; the dialog's detail text is the joined error
        ' list.
        Dim strMainInstruction As String = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbCrLf & "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the checks below block the UI thread.
        System.Windows.Forms.Application.DoEvents()

        ClosePopup()

        ' Check data to be saved
        arrErrors = DoCheckStoreData()
        ' Any validation message stops the save before anything is copied into Beobachtung. The
        ' messages are joined one per line and shown twice: in txtStoreErrors, whose splitter
        ' panel is expanded, and in a warning task dialog.
        If arrErrors.Count > 0 Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            strErrors = clsGlobalFunctions.StringListToString(arrErrors, "", "", True, "", vbCrLf)

            txtStoreErrors.Value = strErrors
            SplitterBemerkungen.Panel2Collapsed = False

            ShowTaskDialog(_App.Version.AppTitle, "Die Daten konnten nicht gespeichert werden.", strErrors, sbut, Microsoft.Samples.TaskDialogIcon.Warning, 250, strMainInstruction, True)

            Return False
        Else
            ' On success the error panel is collapsed and cleared, so messages from an earlier
            ' failed attempt do not stay visible.
            SplitterBemerkungen.Panel2Collapsed = True
            txtStoreErrors.Value = ""
        End If

        ' ***********************************************************
        ' Zuerst Grunddaten speichern
        If WriteDataToBeobachtung() = False Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            ' Reached when copying the form values into Beobachtung fails; nothing has been stored
            ' yet.
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If
        ' ***********************************************************

        If Beobachtung.HasChanges = False And Beobachtung.HasChangesSonderkennzeichen = False Then
            ' With no change in either the main data or the special-mark data there is nothing to
            ' write, and this counts as success, so callers see an unchanged record like a saved
            ' one.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Return True
        End If

        ' Check Beobachtung
        If DoCheckBeobachtung() = False Then
            ' DoCheckBeobachtung runs after WriteDataToBeobachtung, so it sees the values just
            ' copied from the form; no message is shown here when it fails.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Return False
        End If

        ' StoreData does the actual write; its failure gets the same generic message as a failed
        ' copy.
        If StoreData() = False Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        Return True
    End Function

    ''' <summary>
    ''' Reads a typed code by position. Character 1 picks the Brutstatus entry, character 2 the
    ''' Fundstatus entry, character 3 the Fundzustand entry, and characters 4 to 5 the Fundursache
    ''' entry. Each part is matched against the BirdBase column of visible tblUserRefList rows
    ''' within one ID_UF group (80, 85, 73, 72), and the found ID_URef goes to the matching combo
    ''' through CheckCombo. Example: "ABC7" yields "A", "B", "C" and "07".
    ''' </summary>
    Public Sub SetFundStatusFromKuerzel()
        Dim frmCodes As New frmInputExt
        Dim strCodes As String = ""
        Dim strKuerzel As String = ""
        Dim lng_ID As Integer = 0

        With frmCodes
            .Width = 450
            .Height = 190
            .HeaderText = "Statusangaben aus Kürzel übernehmen"
            .Caption = "Bitte geben Sie hier den entsprechenden Kürzelwert ein."
            .Text = _App.Version.AppTitle
            .IsShowCaption = True
            .IsShowHeader = True
            .IsSelectOnShow = False
            .IsMultiLine = False
            .IsReadOnly = False

            ' The value is taken only on OK; Cancel leaves strCodes empty and the method ends
            ' below.
            If .ShowDialog(Me) = DialogResult.OK Then strCodes = .Value
        End With
        frmCodes.Dispose()
        frmCodes = Nothing

        ' Empty, whitespace-only or cancelled input ends here, so no combo is touched.
        If strCodes.Trim = "" Then Exit Sub

        ' Brutstatus
        If strCodes.Length > 0 Then
            ' Only the first character is used here, so the part-to-list mapping depends only on
            ' position.
            strKuerzel = strCodes.Substring(0, 1)

            ' For Access and SQL Server both sides are wrapped in UPPER, so a lower-case code
            ' matches; other systems compare BirdBase as stored. Single quotes are doubled before
            ' the code is embedded in the SQL literal. When no row matches, NZ turns the empty
            ' result into 0, and 0 is passed to CheckCombo.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess, eDBMS.eSQLServer
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=80 AND Flag_Visible=1 AND UPPER(BirdBase) LIKE UPPER('" & strKuerzel.Replace("'", "''") & "')", 0, Nothing, True), 0)

                Case Else
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=80 AND Flag_Visible=1 AND BirdBase LIKE '" & strKuerzel.Replace("'", "''") & "'", 0, Nothing, True), 0)

            End Select

            CheckCombo(txtBrutstatusW, lng_ID)
        End If

        ' Fundstatus
        If strCodes.Length > 1 Then
            ' Reached only when the input has at least two characters; the same lookup pattern as
            ' above is used with list 85.
            strKuerzel = strCodes.Substring(1, 1)

            Select Case _App.Database.DBMS
                Case eDBMS.eAccess, eDBMS.eSQLServer
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=85 AND Flag_Visible=1 AND UPPER(BirdBase) LIKE UPPER('" & strKuerzel.Replace("'", "''") & "')", 0, Nothing, True), 0)

                Case Else
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=85 AND Flag_Visible=1 AND BirdBase LIKE '" & strKuerzel.Replace("'", "''") & "'", 0, Nothing, True), 0)

            End Select

            CheckCombo(txtFundstatusW, lng_ID)
        End If

        ' Fundzustand
        If strCodes.Length > 2 Then
            strKuerzel = strCodes.Substring(2, 1)

            Select Case _App.Database.DBMS
                Case eDBMS.eAccess, eDBMS.eSQLServer
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=73 AND Flag_Visible=1 AND UPPER(BirdBase) LIKE UPPER('" & strKuerzel.Replace("'", "''") & "')", 0, Nothing, True), 0)

                Case Else
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=73 AND Flag_Visible=1 AND BirdBase LIKE '" & strKuerzel.Replace("'", "''") & "'", 0, Nothing, True), 0)

            End Select

            CheckCombo(txtFundzustandW, lng_ID)
        End If

        ' Reset so that inputs with fewer than four characters, or more than five, leave the
        ' Fundursache combo untouched.
        strKuerzel = ""

        ' Fundursache
        If strCodes.Length = 4 Then
            ' A single fourth character is padded with a leading zero, so "ABC7" looks up "07" and
            ' matches the same entry as "ABC07".
            strKuerzel = strCodes.Substring(3, 1)

            strKuerzel = "0" & strKuerzel
        ElseIf strCodes.Length = 5 Then
            ' With five characters, positions 4 and 5 form the two-character cause code.
            strKuerzel = strCodes.Substring(3, 2)
        End If

        If strKuerzel.Trim <> "" Then
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess, eDBMS.eSQLServer
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=72 AND Flag_Visible=1 AND UPPER(BirdBase) LIKE UPPER('" & strKuerzel.Replace("'", "''") & "')", 0, Nothing, True), 0)

                Case Else
                    lng_ID = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=72 AND Flag_Visible=1 AND BirdBase LIKE '" & strKuerzel.Replace("'", "''") & "'", 0, Nothing, True), 0)

            End Select

            CheckCombo(txtFundursacheW, lng_ID)
        End If

    End Sub

    ''' <summary>
    ''' Takes the given location GUID, or else a single selection made in the SearchOrte dialog
    ''' limited to location types 28 and 29. A chosen GUID goes into _NewGUID_Ort, the direction and
    ''' distance values are reset to 0, and the tolerance combo is set from Valid_Ort.ID_Toleranz.
    ''' The location display and the headers are refreshed whenever the method reaches its end.
    ''' </summary>
    Public Sub SetNewOrt(Optional ByVal sGUID_Ort As String = "")
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If clsGlobalFunctions.GUID_Empty(sGUID_Ort) = True Then
            ' Returns at once when the search dialog is already visible, so a second dialog is not
            ' opened.
            If SearchOrte.Visible = True Then Exit Sub

            With SearchOrte
                ' Types 28 and 29 are both the included set and the filter; the type filter is
                ' enabled and its single-type choice is reset to 0.
                .Include_ID_Ortstypen_Set("28,29")
                .Filter_ID_Ortstypen_Set("28,29")
                .Filter_Ortstyp_Enabled = True
                .Filter_ID_Ortstyp = 0

                If .ShowDialog() = DialogResult.OK Then
                    ' Only exactly one selected location is accepted; zero or several leave
                    ' sGUID_Ort empty, so no new location is set below.
                    If .Selected_GUIDs_Ort.Count = 1 Then
                        ' OK
                        sGUID_Ort = .Selected_GUIDs_Ort(0).ToString
                    End If
                End If
            End With
        End If

        If sGUID_Ort.Trim <> "" Then
            _NewGUID_Ort = sGUID_Ort

            ' Valid_Ort is read after _NewGUID_Ort has been set. Its WGS84 coordinates replace the
            ' pending point unless the lock button is unchecked; with it unchecked, _NewPoint_X
            ' and _NewPoint_Y keep their values.
            If cmdCoordsLocked.Checked <> ButtonCheckState.Unchecked Then
                _NewPoint_X = Valid_Ort.xWGS84
                _NewPoint_Y = Valid_Ort.yWGS84
            End If

            ' Direction and distance are cleared so the new location starts without an offset
            ' carried over from before.
            _NewVector_Grad = 0
            _NewVector_Meter = 0

            CheckCombo(txtToleranz, Valid_Ort.ID_Toleranz)
        End If

        ' Both refreshes also run when no location was chosen.
        RefreshDataOrt()
        RefreshHeaders()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Imports one report from the cloud service into the form. Apart from deleting a record that
    ''' is being replaced, it only sets form controls and two Beobachtung properties.
    ''' </summary>
    Private Sub GetDataFromWeb()
        Dim ds As DataSet = Nothing
        Dim bb As NORNERIO.MultiBaseCS.BaseClasses.clsCloudBirdBase
        Dim strGUID_Meldung As String = ""
        Dim frmGUID As New frmInputExt
        Dim r As DataRow = Nothing
        Dim dblXWGS84, dblYWGS84 As Double
        Dim sbOrtsbeschreibung As New System.Text.StringBuilder
        Dim blnDelete As Boolean = False
        Dim strValue As String = ""
        Dim lng_ID As Integer = 0

        ' Does nothing when the form is not editable.
        If CanEdit = False Then Exit Sub

        '*********************************************************
        bb = New clsCloudBirdBase
        bb.Proxy = _App.Proxy.Proxy
        '*********************************************************

        strGUID_Meldung = CStr(clsGlobalFunctions.NZ(Clipboard.GetText.Trim, ""))
        ' Clipboard text that is a GUID is used directly, and the clipboard is cleared so the next
        ' import does not pick it up again; any other clipboard text is ignored.
        If clsGlobalFunctions.IsGUID(strGUID_Meldung) = False Then
            strGUID_Meldung = ""
        Else
            Clipboard.Clear()
        End If

        If strGUID_Meldung.Trim = "" Then
            With frmGUID
                .Width = 450
                .Height = 190
                .HeaderText = "Daten aus Ringmeldung übernehmen"
                .Caption = "Bitte fügen Sie hier die GUID_Meldung der zu importierenden Daten ein."
                .Text = _App.Version.AppTitle
                .IsShowCaption = True
                .IsShowHeader = True
                .IsSelectOnShow = False
                .IsMultiLine = False
                .IsReadOnly = False

                If .ShowDialog(Me) = DialogResult.OK Then strGUID_Meldung = .Value
            End With
            frmGUID.Dispose()
            frmGUID = Nothing

            ' Tab, CR and LF characters are removed so that a pasted value containing them still
            ' passes the GUID check below.
            strGUID_Meldung = strGUID_Meldung.Replace(ChrW(9), "")
            strGUID_Meldung = strGUID_Meldung.Replace(ChrW(13), "")
            strGUID_Meldung = strGUID_Meldung.Replace(ChrW(10), "")
            strGUID_Meldung = strGUID_Meldung.Replace(vbCrLf, "")
            strGUID_Meldung = strGUID_Meldung.Trim
        End If

        ' An invalid or cancelled entry ends the import without a message.
        If clsGlobalFunctions.IsGUID(strGUID_Meldung) = False Then Exit Sub

        ' The local status of the report decides the next step. An existing or trashed record may
        ' be replaced after confirmation, a deleted one stops the import, and any other status
        ' goes straight on to the download.
        Select Case _App.NetObjects.Functions.GetStatus_Daten(strGUID_Meldung, _App)
            Case eDataStatus.InTable ' Daten in der Datenbank vorhanden
                If MessageBox.Show("Diese Meldung ist bereits in der Datenbank vorhanden." & vbCrLf & vbCrLf & "Möchten Sie den bestehenden Datensatz ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The existing record is deleted only after the server has returned the
                    ' report below.
                    blnDelete = True
                Else
                    Exit Sub
                End If

            Case eDataStatus.InTrash
                If MessageBox.Show("Diese Meldung ist bereits in der Datenbank (Papierkorb) vorhanden." & vbCrLf & vbCrLf & "Möchten Sie den bestehenden Datensatz ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    blnDelete = True
                Else
                    Exit Sub
                End If

            Case eDataStatus.Deleted
                MessageBox.Show("Diese Meldung wurde bereits gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

        End Select

        '*********************************************************
        bb.ResetLastException()
        '*********************************************************
        ds = bb.MeldungFromServer(strGUID_Meldung, Beobachtung.RingnummerText(False, False, ""))

        '*********************************************************
        If ds Is Nothing Then
            ' A null result is handled like an empty one: an exception recorded by the cloud
            ' client is only logged, and the user sees the generic not-found message.
            If bb.LastException IsNot Nothing Then
                _App.AddErrorLog(bb.LastException.Message, "NORNERIO.MultiBaseCS.BaseClasses", "clsCloudBirdBase", "MeldungFromServer", 0, 0, "", False)
            End If

            MessageBox.Show("Es konnten keine passenden Daten auf dem Server gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '*********************************************************
        If ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show("Es konnten keine passenden Daten auf dem Server gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' If the old record cannot be deleted, the import stops before any control is filled.
        If blnDelete = True Then
            With New BaseClasses.clsBeobachtung(_App, strGUID_Meldung)
                If .Delete(False) = False Then
                    MessageBox.Show("Die Beobachtung konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End With
        End If

        ' Only the first row of the first table is used; any further rows are ignored.
        r = ds.Tables(0).Rows(0)

        strValue = ""
        ' The observer is set only when the value is a GUID that also exists in tblBeobachter;
        ' otherwise the combo receives an empty string.
        If clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(r("GUID_Beobachter"), "").ToString) = True Then strValue = clsGlobalFunctions.NZ(r("GUID_Beobachter"), "").ToString
        If strValue.Trim <> "" Then
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(strValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then strValue = ""
        End If
        CheckCombo(txtBeringer, strValue)

        strValue = ""
        ' A valid date is shown as day.month.year followed by hours:minutes; a missing or invalid
        ' date clears the field.
        If IsDate(clsGlobalFunctions.NZ(r("Datum"), "")) = True Then strValue = clsGlobalFunctions.NZ(r("Datum"), "")
        If strValue.Trim = "" Then
            txtDatum.Value = ""
        Else
            txtDatum.Value = CDate(strValue).ToString("dd.MM.yyyy") & " " & CDate(strValue).ToString("HH:mm")
        End If

        ' Each ID column follows the same rule: a null or non-positive value becomes 0 before
        ' CheckCombo.
        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_GenauigkeitDatum"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_GenauigkeitDatum"), 0)
        CheckCombo(txtGenauigkeitDatum, lng_ID)

        txtOrtsbezeichnung.Value = clsGlobalFunctions.NZ(r("Ortsbezeichnung"), "").ToString.Trim

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_Art"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_Art"), 0)
        CheckCombo(txtArt, lng_ID)

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_Geschlecht"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_Geschlecht"), 0)
        CheckCombo(txtGeschlecht, lng_ID)

        lng_ID = 0
        If r.Table.Columns.Contains("ID_Alter") = True Then 'Compatible to Version < 3.2.367.0
            If CInt(clsGlobalFunctions.NZ(r("ID_Alter"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_Alter"), 0)
            CheckCombo(txtAlter, lng_ID)
        End If

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_Fundzustand"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_Fundzustand"), 0)
        ' Unlike the other IDs, a missing Fundzustand falls back to a fixed entry instead of 0;
        ' Fundursache below does the same.
        If lng_ID = 0 Then lng_ID = 397 'unbekannt
        CheckCombo(txtFundzustandW, lng_ID)

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_ArtSonderkennzeichen"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_ArtSonderkennzeichen"), 0)
        CheckCombo(txtSonderkennzeichenArt, lng_ID)

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_InhaltSonderkennzeichen"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_InhaltSonderkennzeichen"), 0)
        CheckCombo(txtSonderkennzeichenInhalt, lng_ID)

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_BStatus_2"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_BStatus_2"), 0)
        CheckCombo(txtBrutstatusW, lng_ID)

        lng_ID = 0
        If CInt(clsGlobalFunctions.NZ(r("ID_Fundursache"), 0)) > 0 Then lng_ID = clsGlobalFunctions.NZ(r("ID_Fundursache"), 0)
        If lng_ID = 0 Then lng_ID = 320 'ohne Ursache oder unbekannt
        CheckCombo(txtFundursacheW, lng_ID)

        txtSonderkennzeichen.Value = clsGlobalFunctions.NZ(r("Sonderkennzeichen"), "").ToString.Trim

        ' Bemerkung and Ortsbeschreibung are joined into the remark field with a line break only
        ' when both are present, and the second gets a label prefix.
        sbOrtsbeschreibung.Clear()
        If clsGlobalFunctions.NZ(r("Bemerkung"), "").ToString.Trim <> "" Then
            If sbOrtsbeschreibung.Length > 0 Then sbOrtsbeschreibung.Append(vbCrLf)
            sbOrtsbeschreibung.Append(clsGlobalFunctions.NZ(r("Bemerkung"), "").ToString.Trim)
        End If
        If clsGlobalFunctions.NZ(r("Ortsbeschreibung"), "").ToString.Trim <> "" Then
            If sbOrtsbeschreibung.Length > 0 Then sbOrtsbeschreibung.Append(vbCrLf)
            sbOrtsbeschreibung.Append("Ortsbeschreibung: " & clsGlobalFunctions.NZ(r("Ortsbeschreibung"), "").ToString.Trim)
        End If
        txtBemerkung.Value = sbOrtsbeschreibung.ToString

        ' Both coordinates are converted with CDbl_DE. A point with tolerance genau_bis_100_m is
        ' set only when at least one of them is non-zero, so a missing position keeps the current
        ' one.
        dblXWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(r("xWGS84"), 0))
        dblYWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(r("yWGS84"), 0))
        If dblXWGS84 <> 0.0# Or dblYWGS84 <> 0.0# Then
            Call SetKoordsInt(dblXWGS84, dblYWGS84, eToleranz.genau_bis_100_m)
        End If

        ' Both properties are set even when some fields above were left empty by missing server
        ' values.
        Beobachtung.GUID_Daten_Insert = strGUID_Meldung
        Beobachtung.GUID_Datenbankherkunft = "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}"

        ' The measurement columns are optional in the server data. Points are turned into commas
        ' before the IsNumber check, so "12.5" is written as "12,5", and a non-numeric value
        ' leaves the field unchanged.
        If r.Table.Columns.Contains("Masse") = True Then 'Gewicht
            strValue = clsGlobalFunctions.NZ(r("Masse"), "").ToString.Trim.Replace(".", ",")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) Then txtGewicht.Value = strValue
        End If

        If r.Table.Columns.Contains("LenFluegel") = True Then 'Fluegel
            strValue = clsGlobalFunctions.NZ(r("LenFluegel"), "").ToString.Trim.Replace(".", ",")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) Then txtFluegellaenge.Value = strValue
        End If

        If r.Table.Columns.Contains("LenTeilfeder") = True Then 'Teilfeder
            strValue = clsGlobalFunctions.NZ(r("LenTeilfeder"), "").ToString.Trim.Replace(".", ",")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) Then txtTeilfederlaenge.Value = strValue
        End If

        ' Button states are refreshed last, after all controls have been filled.
        RefreshButtons()
    End Sub

End Class
End Namespace
