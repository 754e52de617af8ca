' Covers adding, validating, storing and cancelling a ring record on the ctlBatBase control, plus
' the literature dialog and form reset. Beringung_Add checks rights, saves any pending edit
' through Beringung_Store, picks the next ring number from the notice values, loads it into
' _Beringungen, copies the remembered field values and refreshes the view. Beringung_Store decides
' whether anything needs saving, runs CheckStoreData and then StoreData, and reloads the record by
' ring number after a new one is saved. _IsNewBeringung, _HasChanged and _Beringungen are the
' state these methods share, so the order of setting the flag and loading matters.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.BatBase
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace BatBase.DevEx
Partial Public Class ctlBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ' *** Eine Instanz der Application

    Public Sub Beringung_Add()

        ' Notice supplies the last ring number, its successor and the remembered field values read
        ' further down.
        Dim Notice As New clsBatBaseDataNotice(_App)

        Dim Ringnummer As String = ""
        Dim strMessage As String = ""

        ' HasRights may fill strMessage with a reason; if it stays blank, a default German text is
        ' shown instead.
        If _App.User.HasRights(clsEnums.eUserRights.UserCanEditBeringung, , strMessage, _App.Version.ModulShort) = False Then
            If strMessage.Trim = "" Then
                strMessage = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Keine Berechtigung",
                                                   strMessage,
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The current record is stored first; if validation or saving fails, the add stops so the
        ' unsaved input on the form is not replaced.
        If Beringung_Store() = False Then
            Exit Sub
        End If

        ' Set before loading so the next save is treated as a new record; CheckStoreData only runs
        ' its duplicate checks while this flag is True.
        _IsNewBeringung = True

        If _App.Optionen.BatBaseSettings.IsRingnummerHochzaehlen Then
            ' Ring number continuation is optional; with the setting off the new record starts
            ' with an empty ring number.
            Ringnummer = Notice.Beringung_Ringnummer

            If Ringnummer.Trim <> "" Then
                ' Only the numeric part of the last ring number is kept for the end-digit check
                ' below.
                Ringnummer = NORNERIO.Standard.Components.clsGlobalFunctions.NumberFromString(Ringnummer)
            End If
            If Ringnummer.Trim = "-1" Then 'no Number (maybe blank or invalid data)
                Ringnummer = ""
            End If

            If Ringnummer.Trim <> "" Then
                ' The length guard is needed because Substring(Length - 2, 2) would throw on a
                ' single character; a one-digit number takes the successor directly.
                If Ringnummer.Length > 1 Then
                    Ringnummer = Ringnummer.Substring(Ringnummer.Length - 2, 2)

                    ' The last two digits decide whether the user must confirm: "4700" or "4750"
                    ' give "00" or "50" and trigger the question, while "4713" gives "13" and
                    ' takes the successor without asking.
                    Select Case Ringnummer
                        Case "00", "50"

                            If MsgBox("Sind Sie sicher, dass die Ringnummer >" & Notice.Beringung_Ringnummer_Next & "< noch zu der Ihnen ausgegebenen Ringserie gehört?",
                                      MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                      _App.Version.AppTitle) = MsgBoxResult.Yes Then
                                Ringnummer = Notice.Beringung_Ringnummer_Next
                            Else
                                ' Declining leaves the ring number empty, so the new record starts
                                ' blank and the user types the number.
                                Ringnummer = ""
                            End If
                        Case Else
                            Ringnummer = Notice.Beringung_Ringnummer_Next
                    End Select
                Else
                    Ringnummer = Notice.Beringung_Ringnummer_Next
                End If
            End If

            If Ringnummer.Trim <> "" Then
                ' The proposed number already exists in the database and is not the record
                ' currently loaded, so the user may switch to it instead of creating a duplicate.
                If BatBaseFunctions.ExistRingnummer(Ringnummer) And _Beringungen.Ringnummer.Trim <> Ringnummer Then
                    'ringnummer already exist: change to and exit
                    If MsgBox("Die Ringnummer >" & Ringnummer & "< ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              _App.Version.AppTitle) = MsgBoxResult.Yes Then

                        ' On switching, the notice remembers this number, the existing record is
                        ' loaded and shown, and the new-record flag is cleared before leaving,
                        ' since nothing new is created.
                        Notice.Beringung_Ringnummer = Ringnummer
                        _Beringungen.Load_Ringnummer(Ringnummer)
                        ReloadData(False)
                        RefreshDetails(False)
                        RefreshButtons()
                        txtRingnummer.Focus()
                        _IsNewBeringung = False
                        Exit Sub
                    Else
                        ' When the user declines, the notice still moves to the taken number while
                        ' the form starts with an empty ring number.
                        Notice.Beringung_Ringnummer = Ringnummer
                        Ringnummer = ""
                    End If
                End If
            End If
        End If

        ' Loading by the chosen ring number, which may be empty, prepares _Beringungen for the new
        ' record before the remembered values are written into its Beringung_Data.
        _Beringungen.Load_Ringnummer(Ringnummer)

        txtRingnummer.Value = Ringnummer

        ' Each option copies one remembered value into the new record; a disabled option leaves
        ' the value that Load_Ringnummer put there.
        If _App.Optionen.BatBaseSettings.IsBeringungRememAlter Then
            _Beringungen.Beringung_Data.ID_Alter = Notice.Beringung_ID_Alter
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememArt Then
            _Beringungen.Beringung_Data.ID_Art = Notice.Beringung_ID_Art
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememBeringer Then
            _Beringungen.Beringung_Data.GUID_Beobachter = Notice.Beringung_GUID_Beobachter
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememDatum Then
            ' The remembered date may be Nothing, so CDate is only applied when a value exists.
            If IsNothing(Notice.Beringung_Datum) Then
                _Beringungen.Beringung_Data.Datum = Nothing
            Else
                _Beringungen.Beringung_Data.Datum = CDate(Notice.Beringung_Datum)
            End If
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememOrt Then
            _Beringungen.Beringung_Data.GUID_Ort = Notice.Beringung_GUID_Ort
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememGeschlecht Then
            _Beringungen.Beringung_Data.Zusatz.Geschlecht = Notice.Beringung_ID_Geschlecht
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememZustand Then
            _Beringungen.Beringung_Data.ID_Verhalten = Notice.Beringung_ID_AktuellerZustand
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememBiotop Then
            _Beringungen.Beringung_Data.Zusatz.ID_Biotop = Notice.Beringung_ID_Biotop
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememHabitat Then
            _Beringungen.Beringung_Data.ID_Habitat = Notice.Beringung_ID_Habitat
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememQuartiertyp Then
            _Beringungen.Beringung_Data.ID_Quartiertyp = Notice.Beringung_ID_Quartiertyp
        End If
        If _App.Optionen.BatBaseSettings.IsBeringungRememReproduktion Then
            _Beringungen.Beringung_Data.ID_Reproduktion = Notice.Beringung_ID_Reproduktion
        End If

        ' Blank owner and place editors get the formatted empty GUID, which Beringung_Store and
        ' CheckStoreData treat the same as no value.
        If txtBeringer.Text.Trim = "" Then
            txtBeringer.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        End If
        If txtOrt.Text.Trim = "" Then
            txtOrt.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        End If

        ' The form is refreshed from the freshly loaded record before the events fire, so
        ' listeners see the new ring number.
        ReloadData(False)
        RefreshDetails(False)
        RefreshButtons()
        RaiseEvent RingnummerChanged()
        RaiseEvent MustRefreshButtons()
        txtRingnummer.Focus()

    End Sub

    ''' <summary>
    ''' Opens the literature mapping dialog in one of two modes: for the whole ring record
    ''' collection, or for a single observation given by GUID_Daten. The Using block disposes the
    ''' form on every path, the early Exit Sub included.
    ''' </summary>
    Public Sub ShowLiteraturzitate(Optional GUID_Daten As String = "",
                                   Optional IsShowForRingnummer As Boolean = False)

        Using frmNew As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditLiteraturMapping

            If IsShowForRingnummer Then
                With frmNew
                    .Application = _App
                    .BatBaseBeringungen = _Beringungen
                    .ShowDialog(Me)
                End With
            Else


                ' Without an explicit GUID the current record's data GUID is used; if that is
                ' blank as well, no dialog opens.
                If GUID_Daten.Trim = "" Then
                    GUID_Daten = _Beringungen.Beringung_GUID_Daten
                End If

                If GUID_Daten.Trim = "" Then
                    Exit Sub
                End If

                Dim Beob As New clsBeobachtung(_App, GUID_Daten)

                With frmNew
                    .Application = _App
                    .Beobachtung = Beob
                    .ShowDialog(Me)
                End With

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Drops a pending new record and shows the first stored record; when there is none, an empty
    ''' collection replaces _Beringungen so the form shows no data.
    ''' </summary>
    Public Sub Beringung_CancelEdit()

        _IsNewBeringung = False

        If _Beringungen.Load_First Then
            RefreshForm(False)
            RefreshDetails(False)
        Else
            _Beringungen = New clsBatBaseBeobachtungen(_App)
            RefreshForm(False)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when nothing needs storing or storing succeeded, and False only when validation
    ''' or StoreData fails; Beringung_Add relies on this to stop before losing input.
    ''' </summary>
    Public Function Beringung_Store(Optional ReloadData As Boolean = False) As Boolean

        Dim Ist_Erforderlich As Boolean = False

        ' A control that cannot edit ring records has nothing to store, so callers may go on.
        If CanEditBeringung = False Then
            Beringung_Store = True
            Exit Function
        End If

        ' Neither edited nor new means nothing to save.
        If _HasChanged = False And _IsNewBeringung = False Then
            'anything to store?
            Beringung_Store = True
            Exit Function
        End If

        ' With no record loaded, saving is only required if a key field holds a real value.
        ' Example: a blank form with empty GUIDs, no date and art "0" leaves Ist_Erforderlich
        ' False and returns True without storing.
        If _Beringungen.HasBeringung = False Then
            'check for changes
            If Wert(txtBeringer).Trim <> "" And
               NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, Wert(txtBeringer).Trim) = False Then
                Ist_Erforderlich = True
            End If
            If Wert(txtOrt).Trim <> "" And
               NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, Wert(txtOrt).Trim) = False Then
                Ist_Erforderlich = True
            End If
            If HatDatum = True Then
                Ist_Erforderlich = True
            End If
            If Wert(txtArt).Trim <> "0" And Wert(txtArt).Trim <> "" Then
                Ist_Erforderlich = True
            End If
        Else
            Ist_Erforderlich = True
        End If

        If Ist_Erforderlich = False Then
            Beringung_Store = True
            Exit Function
        End If

        ' Validation shows its own messages and focuses the failing field, so a False here needs
        ' no further message.
        If CheckStoreData() = True Then

            Me.Cursor = Cursors.WaitCursor

            ' The flag is copied before StoreData so the branch below uses the state from before
            ' the save.
            Dim IsNewBeringung As Boolean = _IsNewBeringung
            If StoreData() = False Then
                Me.Cursor = Cursors.Default
                Return False
            End If

            If IsNewBeringung = True Then
                ' After a new record is saved it is reloaded by its ring number, so the form and
                ' the details show the stored data.
                _Beringungen.Load_Ringnummer(txtRingnummer.Value.Trim)
                RefreshForm(False)
                RefreshDetails(True)
                RaiseEvent RingnummerChanged()
                RaiseEvent MustRefreshButtons()

                Me.Cursor = Cursors.Default
                Return True

            End If

            ' Inside this function the parameter ReloadData hides the control's method of the same
            ' name; when True, the cached data is reset and the additional data and grid are
            ' refilled.
            If ReloadData Then
                _Beringungen.ResetData()
                ReloadData_Zusatz()
                FillDataGrid(False)
            End If

            Me.Cursor = Cursors.Default
            Return True

        Else

            Me.Cursor = Cursors.Default
            Return False

        End If

    End Function

    ''' <summary>
    ''' Checks the form in a fixed order: ring number, owner, place, date, art, duplicates in
    ''' tblDaten and tblTrash, measure formats, then unusually large measures. The first failure
    ''' focuses its editor and returns False; with ShowMessage False the messages are suppressed but
    ''' the focus still moves.
    ''' </summary>
    Private Function CheckStoreData(Optional ShowMessage As Boolean = True) As Boolean

        Dim Datum_OK As Boolean

        ' Dots are removed before the empty test, so a ring number of only dots such as "..."
        ' counts as missing.
        If txtRingnummer.Value.Replace(".", "").Trim = "" Then
            If ShowMessage Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Keine Ringnummer angegeben",
                                                   "Bitte geben Sie eine Ringnummer an.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning,
                                                   MessageBoxDefaultButton.Button1)
            End If
            txtRingnummer.Focus()
            Return False
        End If

        ' A blank value and the empty GUID both count as no owner chosen.
        If Wert(txtBeringer).Trim = "" Or
           NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, Wert(txtBeringer).Trim) Then
            If ShowMessage Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Kein Beringer angegeben",
                                                   "Bitte geben Sie einen Beringer an.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning,
                                                   MessageBoxDefaultButton.Button1)
            End If
            txtBeringer.FocusEditor()
            Return False
        End If

        If Wert(txtOrt).Trim = "" Or
           NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, Wert(txtOrt).Trim) Then
            If ShowMessage Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Kein Beringungsort angegeben",
                                                   "Bitte geben Sie einen Beringungsort an.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning,
                                                   MessageBoxDefaultButton.Button1)
            End If
            txtOrt.FocusEditor()
            Return False
        End If

        ' The date must exist, must not lie in the future, and must then pass CheckBeringungDatum
        ' against the ring number without dots.
        Datum_OK = True
        If HatDatum = False Then
            Datum_OK = False
        Else
            If txtBeringungsdatum.DateTime > Now Then
                Datum_OK = False
            End If
        End If

        If Datum_OK Then
            If BatBaseFunctions.CheckBeringungDatum(txtRingnummer.Value.Replace(".", "").Trim,
                                                   txtBeringungsdatum.DateTime) = False Then
                Datum_OK = False
            End If
        End If

        If Datum_OK = False Then
            If ShowMessage Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Ungültiges Beringungsdatum",
                                                   "Bitte geben Sie ein gültiges Beringungsdatum an.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning,
                                                   MessageBoxDefaultButton.Button1)
            End If
            txtBeringungsdatum.Focus()
            Return False
        End If

        If Wert(txtArt).Trim = "0" Or Wert(txtArt).Trim = "" Then
            If ShowMessage Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Keine Fledermausart angegeben",
                                                   "Bitte geben Sie eine Fledermausart an.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning,
                                                   MessageBoxDefaultButton.Button1)
            End If
            txtArt.FocusEditor()
            Return False
        End If

        ' The duplicate check only runs for a new record that has no data GUID yet; an existing
        ' record being edited is not compared with itself.
        If _IsNewBeringung And _Beringungen.Beringung_GUID_Daten.Trim = "" Then

            ' The PostgreSQL and SQLServer branches wrap both sides in UPPER for a
            ' case-insensitive match, while other DBMS use plain LIKE. Single quotes in the ring
            ' number are doubled for the SQL literal, and the count is limited to this module and
            ' to ring records.
            Select Case _App.Database.DBMS

                Case eDBMS.PostgreSQL, eDBMS.SQLServer

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  "tblDaten",
                                                  "UPPER(Ringnummer) LIKE UPPER('" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "') AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung,
                                                  _App.Database.CommandTimeOut,
                                                  _App.Database.OLEDBTransaction,
                                                  True) > 0 Then
                        If ShowMessage Then
                            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Beringung bereits vorhanden",
                                                               "Zu der angegebenen Ringnummer ist bereits eine Beringung in der Datenbank vorhanden.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK,
                                                               MessageBoxIcon.Warning,
                                                               MessageBoxDefaultButton.Button1)
                        End If
                        txtRingnummer.Focus()
                        Return False
                    End If

                Case Else

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  "tblDaten",
                                                  "Ringnummer LIKE '" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "' AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung,
                                                  _App.Database.CommandTimeOut,
                                                  _App.Database.OLEDBTransaction,
                                                  True) > 0 Then
                        If ShowMessage Then
                            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Beringung bereits vorhanden",
                                                               "Zu der angegebenen Ringnummer ist bereits eine Beringung in der Datenbank vorhanden.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK,
                                                               MessageBoxIcon.Warning,
                                                               MessageBoxDefaultButton.Button1)
                        End If
                        txtRingnummer.Focus()
                        Return False
                    End If

            End Select

        End If

        ' The same check is run against tblTrash, so a ring number whose record is in the trash
        ' also blocks a new record.
        If _IsNewBeringung And _Beringungen.Beringung_GUID_Daten.Trim = "" Then

            Select Case _App.Database.DBMS

                Case eDBMS.PostgreSQL, eDBMS.SQLServer

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  "tblTrash",
                                                  "UPPER(Ringnummer) LIKE UPPER('" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "') AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung,
                                                  _App.Database.CommandTimeOut,
                                                  _App.Database.OLEDBTransaction,
                                                  True) > 0 Then
                        If ShowMessage Then
                            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Beringung im Papierkorb vorhanden",
                                                               "Zu der angegebenen Ringnummer ist bereits eine Beringung im Papierkorb vorhanden.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK,
                                                               MessageBoxIcon.Warning,
                                                               MessageBoxDefaultButton.Button1)
                        End If
                        txtRingnummer.Focus()
                        Return False
                    End If

                Case Else

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                  "*",
                                                  "tblTrash",
                                                  "Ringnummer LIKE '" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "' AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung,
                                                  _App.Database.CommandTimeOut,
                                                  _App.Database.OLEDBTransaction,
                                                  True) > 0 Then
                        If ShowMessage Then
                            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Beringung im Papierkorb vorhanden",
                                                               "Zu der angegebenen Ringnummer ist bereits eine Beringung im Papierkorb vorhanden.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK,
                                                               MessageBoxIcon.Warning,
                                                               MessageBoxDefaultButton.Button1)
                        End If
                        txtRingnummer.Focus()
                        Return False
                    End If

            End Select

        End If

        ' Each measure may be empty, but if filled it must be a number of at least 0.
        If MassGueltig(txtMasse, "Gewicht", ShowMessage) = False Then
            Return False
        End If

        If MassGueltig(txtUnterarmlaenge, "Länge Unterarm", ShowMessage) = False Then
            Return False
        End If

        If MassGueltig(txtLange5Finger, "Länge 5. Finger", ShowMessage) = False Then
            Return False
        End If

        ' check for big numbers
        If ShowMessage Then

            ' MassFeldWert is reused for all three fields; each field overwrites it before its own
            ' comparison.
            Dim MassFeldWert As Double = 0

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMasse.Value.Replace(".", ",")) Then
                MassFeldWert = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtMasse.Value.Replace(".", ","))
                If MassFeldWert > 100 Then
                    If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                          "Ungewöhnlich hohes Gewicht",
                                                          "Der angegebene Wert für das Feld 'Gewicht' ist sehr hoch." + vbNewLine + vbNewLine +
                                                          "Möchten Sie diesen Wert dennoch übernehmen?",
                                                          _App.Version.AppTitle,
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Question,
                                                          MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                        txtMasse.FocusEditor()
                        Return False
                    End If
                End If
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnterarmlaenge.Value.Replace(".", ",")) Then
                MassFeldWert = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtUnterarmlaenge.Value.Replace(".", ","))
                If MassFeldWert > 100 Then
                    If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                          "Ungewöhnlich lange Unterarmlänge",
                                                          "Der angegebene Wert für das Feld 'Länge Unterarm' ist sehr hoch." + vbNewLine + vbNewLine +
                                                          "Möchten Sie diesen Wert dennoch übernehmen?",
                                                          _App.Version.AppTitle,
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Question,
                                                          MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                        txtUnterarmlaenge.FocusEditor()
                        Return False
                    End If
                End If
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtLange5Finger.Value.Replace(".", ",")) Then
                MassFeldWert = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtLange5Finger.Value.Replace(".", ","))
                If MassFeldWert > 100 Then
                    If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                          "Ungewöhnlich lange Länge des 5. Fingers",
                                                          "Der angegebene Wert für das Feld 'Länge 5. Finger' ist sehr hoch." + vbNewLine + vbNewLine +
                                                          "Möchten Sie diesen Wert dennoch übernehmen?",
                                                          _App.Version.AppTitle,
                                                          MessageBoxButtons.YesNo,
                                                          MessageBoxIcon.Question,
                                                          MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                        txtLange5Finger.FocusEditor()
                        Return False
                    End If
                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Accepts an empty field or a number of at least 0, with a decimal point taken as a comma.
    ''' Example: "" and "7.5" pass, while "-3" and "abc" show the warning, focus the field and
    ''' return False.
    ''' </summary>
    Private Function MassGueltig(Feld As NORNERIO.Standard.Controls.DevEx.EingabeText,
                                Bezeichnung As String,
                                ShowMessage As Boolean) As Boolean

        Dim Wert As String = Feld.Value.Trim.Replace(".", ",")
        If Wert = "" Then Return True
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) AndAlso
           NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Wert) >= 0 Then
            Return True
        End If

        If ShowMessage Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Ungültige Zahl",
                                               "Bitte geben Sie für das Feld '" & Bezeichnung & "' eine Zahl ab 0 an.",
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
        End If
        Feld.FocusEditor()
        Return False

    End Function

    ''' <summary>
    ''' Stops the date popup from opening while the editor is read-only, so the date cannot be
    ''' changed through the calendar.
    ''' </summary>
    Private Sub txtBeringungsdatum_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBeringungsdatum.QueryPopUp
        If txtBeringungsdatum.Properties.ReadOnly = True Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing is delegated to the details control, which owns the filter fields read by
    ''' FilterEigenschaften.
    ''' </summary>
    Public Sub DisableFilter()
        CtlBatBaseDetails.ClearFilter()
    End Sub

    ''' <summary>
    ''' True when any filter is set: owner, place or ring number filter non-empty, an art other than
    ''' 0, or a filter mode other than None.
    ''' </summary>
    Private ReadOnly Property FilterEigenschaften() As Boolean
        Get
            With CtlBatBaseDetails

                ' The three strings are joined first, so the result is "" only when all three are
                ' empty; the comparison and the And conditions come after the join.
                If .Filter_GUID_Beobachter +
                   .Filter_GUID_Ort +
                   _Filter_Ringnummer = "" And
                   .Filter_ID_Art = 0 And
                   .Filter_Modus = clsEnums.eBatBaseFilterModus.None Then
                    'no filter
                    Return False
                End If

            End With

            Return True

        End Get
    End Property

    ''' <summary>
    ''' Resets every editor to its empty state; the owner and place fields get the formatted empty
    ''' GUID, not an empty string, to match the blank checks in Beringung_Store and CheckStoreData.
    ''' </summary>
    Private Sub ClearForm()
        cboGeschlecht.Value = 0
        txtAlter.Value = 0
        txtArt.Value = 0
        txtBemerkung.Value = ""
        txtBeringer.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        txtBeringungsdatum.EditValue = Nothing
        txtGeburtsdatum.Value = ""
        txtHabitat.Value = 0
        txtMasse.Value = ""
        txtOrt.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        txtQuartier.Value = 0
        txtReproduktion.Value = 0
        txtUnterarmlaenge.Value = ""
        txtLange5Finger.Value = ""
        txtRingnummer.Value = ""
        txtZustand.Value = 0
        txtBiotop.Value = 0
        txtArtDeutsch.Value = ""
        txtArtWissenschaftlich.Value = ""
        ' This field is reset to 2, not to 0 like the other lookup fields.
        txtKarteGesendet.Value = 2
        ' The list of old ring numbers is emptied too, so nothing from the previous record stays
        ' on the form.
        lstAlteRingnummern.Items.Clear()
    End Sub

End Class
End Namespace
