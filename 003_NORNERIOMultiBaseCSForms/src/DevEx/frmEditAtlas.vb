' Edit dialog for a single atlas record, built on DevExpress layout controls. Setting Application
' initialises the form, Load restores the saved window size, and Shown loads the record into the
' fields and sets which fields may be edited. RefreshButtons decides what may be edited and
' controls the "official element" header toggle. OK and Apply write the field values back through
' Store. _SetzeOffiziell mutes the toggle's events while the code changes the button itself, and
' _Gespeichert makes closing report OK once anything has been saved.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
    Partial Public Class frmEditAtlas
        ''' <summary>
        ''' Returns False when no application is set, so every guest check passes until Application
        ''' has been assigned.
        ''' </summary>
        Private ReadOnly Property IstGast As Boolean
            Get
                Return _App IsNot Nothing AndAlso _App.User.UserGroup = clsEnums.eUserGroup.Guest
            End Get
        End Property

#Region "Basis-Prozeduren"

#Region "Fixwerte"

        ''' <summary>
        ''' Key under which RestoreFormStatus and SaveFormStatus keep this form's size and position.
        ''' </summary>
        Private Const cRegistryName As String = "Forms.frmEditAtlas"

#End Region

#Region "Variablen"

        Private _App As clsApplication
        Private _Atlas As clsAtlas

        'Kopfschaltflächen
        Private _cmdOffiziell As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
        ''' <summary>
        ''' While True, Kopfschaltflaeche_Click ignores Checked/Unchecked events, so style or check
        ''' changes made by the code are not handled as user clicks.
        ''' </summary>
        Private _SetzeOffiziell As Boolean = False

        ''' <summary>
        ''' Set after a successful Apply or status change; Closing then reports OK even if the
        ''' dialog is left with Cancel, because Closing runs after the Cancel handler has set
        ''' DialogResult.
        ''' </summary>
        Private _Gespeichert As Boolean = False

#Region "Properties"

        ''' <summary>
        '''     Speichert die ID des zu bearbeitenden Atlanten.
        '''     0 = neuer Atlas.
        ''' </summary>
        Public Property ID_Atlas As Integer = 0

        ''' <summary>
        ''' Setting the application immediately calls InitForm, so it must be assigned before the
        ''' form is shown; Shown and RefreshData use _App without a null check.
        ''' </summary>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set
                _App = Value

                'Form initialisieren
                InitForm()
            End Set
        End Property

        ''' <summary>
        '''     Form initialisieren.
        ''' </summary>
        Private Sub InitForm()
            'Daten-Pool auslesen
            Dim ColExceptFlags As New List(Of String)

            ' Without an application the header button and combo box stay uninitialised.
            If _App Is Nothing Then Return

#Region "Kopfschaltflächen"

            ' Creates the header toggle once; later calls return early, so setting Application
            ' again adds no second button or duplicate handlers.
            Kopfschaltflaeche_Init()

#End Region

            'Die ComboBoxen initialisieren
            ColExceptFlags.Clear()
            ' The list is cleared and given the Boolean dataset's display member, then passed to
            ' AddDataTable together with that dataset's table and members.
            ColExceptFlags.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Boolean))

            With txtSynchronisation
                .Type = FilterTextBox.eType.ComboBox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Boolean),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Boolean),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Boolean),
                                ColExceptFlags)
                ' Starts at "0", the same default that ClearData and a new record use.
                .Value = "0"

                .Refresh()
            End With
        End Sub

#End Region

#End Region

#End Region

#Region "Form-Kopfzeilen"

        Private Sub Kopfschaltflaeche_Init()
            ' Guard against adding the button and its three event handlers more than once.
            If _cmdOffiziell IsNot Nothing Then Return

            _cmdOffiziell = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton()
            With _cmdOffiziell
                .Caption = "Offizielles Element"
                .ToolTip = "Offizielles Element"
                .UseCaption = False
                .UseImage = True
                ' Created hidden; RefreshButtons decides visibility and check state from the
                ' record's owner.
                .Visible = False
                .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
                .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.WarningCircle)
            End With

            Me.Root.CustomHeaderButtons.Add(_cmdOffiziell)

            ' Checked and Unchecked both go to the same handler, which toggles the owner rather
            ' than reading the new check state.
            AddHandler Me.Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Click
            AddHandler Me.Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Click

            ' Plain clicks are handled separately and only act when the button is in push style,
            ' that is, when the status cannot be changed.
            AddHandler Me.Root.CustomButtonClick, AddressOf Kopfschaltflaeche_NurAnzeige
        End Sub

#End Region

        Private Sub frmEditAtlas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            ' Runs on Shown rather than Load, presumably once the layout has real sizes; then
            ' loads the record and focuses the name field.
            SichtbarBreiteSetzen()
            RefreshData()

            'Focus setzen
            txtAtlas.FocusEditor()
        End Sub

        Private Sub frmEditAtlas_Load(sender As Object, e As EventArgs) Handles Me.Load
            'Gespeicherte Abmessungen und Positionen einlesen
            If _App Is Nothing Then Return

            ' Skipped without an application, so the form keeps its designer size.
            Call _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, Me.Width, Me.Height)
        End Sub

        Private Sub frmEditAtlas_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
            ' Set before the early return below, so the result is OK even without an application.
            If _Gespeichert Then
                'Ergebnis setzen, damit der Datensatz aktualisiert wird
                Me.DialogResult = DialogResult.OK
            End If

            'Gespeicherte Abmessungen schreiben
            If _App Is Nothing Then Return

            Call _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        End Sub

        ''' <summary>
        ''' Passt die Breite des Auswahl-Elementes an, so dass das Textfeld ohne Abschneiden zu sehen ist.
        ''' </summary>
        Private Sub SichtbarBreiteSetzen()
            Dim Breite As Integer

            ' Keeps the layout item's extra space around the checkbox and replaces the checkbox
            ' width by its best size; e.g. item 200, checkbox 150, best 120 gives 170.
            Breite = itemIsVisible.Width - chkIsVisible.Width + chkIsVisible.CalcBestSize().Width
            ' Custom constraints with equal min and max widths fix the item width; the height of 0
            ' leaves height unconstrained.
            itemIsVisible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            itemIsVisible.MinSize = New Size(Breite, 0)
            itemIsVisible.MaxSize = New Size(Breite, 0)
        End Sub

        ''' <summary>
        ''' Wird beim Ändern der DPI-Einstellung aufgerufen.
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
            MyBase.OnDpiChangedAfterParent(e)

            ' Recomputes the width because the checkbox's best size changes with the DPI.
            SichtbarBreiteSetzen()
        End Sub

        ''' <summary>
        ''' Each call builds a fresh clsAtlas from ID_Atlas, so after Store has updated ID_Atlas a
        ''' refresh loads the saved record.
        ''' </summary>
        Private Sub RefreshData()
            'Daten aktualisieren
            _Atlas = New clsAtlas(_App, ID_Atlas)

            'Daten anzeigen
            ClearData()
            ' An ID of 0 after loading means a new record: visible by default, placeholder GUID
            ' text, synchronisation off.
            If _Atlas.ID_Atlas = 0 Then
                'neuer Datensatz
                BearbeitungTitelSetzen(Root, "Atlas", "Neuer Atlas", True)
                chkIsVisible.Checked = True
                txtGUIDAtlas.Value = "Neuer Eintrag"

                txtSynchronisation.Value = "0"
            Else
                'bestehender Datensatz
                BearbeitungTitelSetzen(Root, "Atlas", "Neuer Atlas", False, _Atlas.Atlas)
                txtGUIDAtlas.Value = _Atlas.GUID_Atlas

                With _Atlas
                    txtBemerkung.Value = .Bemerkung
                    txtAtlas.Value = .Atlas
                    chkIsVisible.Checked = .Flag_Visible

                    txtAutor.Value = .Autor
                    txtErscheinungsjahr.Value = .Erscheinungsjahr
                    txtHerausgeber.Value = .Herausgeber
                    txtISBN.Value = .ISBN
                    txtMethodik.Value = .Methodik
                    txtZeitraum.Value = .Zeitraum

                    ' IIf returns Object, hence the CStr; the combo value "1" or "0" mirrors
                    ' Flag_Service, and Store reads it back the same way.
                    txtSynchronisation.Value = CStr(IIf(.Flag_Service, "1", "0"))
                End With
            End If

            'Befehlsschaltflächen aktualisieren
            RefreshButtons()
        End Sub

        Private Sub RefreshButtons()
            ' Nothing to evaluate before RefreshData has created the record object.
            If _Atlas Is Nothing Then Return

            Dim _Status As String = ""
            ' Despite the name, this holds CanEdit's result, so True means the atlas may be
            ' edited; all read-only and enabled settings below follow from it.
            Dim _keinRecht As Boolean
            Dim _KeinRechtGrund As String = ""

            'Kopfschaltflächen anpassen
            KopfknopfUmschaltbar(_cmdOffiziell, OffiziellAenderbar(_Status))
            ' Hides and unchecks first; the owner branches below then set the final state.
            OffiziellSetzen(False, False)

            'Elemente grundsätzlich sperren
            txtGUIDAtlas.IsReadOnly = True

            'Elemente freigeben
            'Berechtigung
            _keinRecht = _Atlas.CanEdit(_KeinRechtGrund)
            ' Guests lose edit rights even when CanEdit allows editing, and get their own message
            ' text.
            If _keinRecht AndAlso IstGast Then
                _keinRecht = False
                _KeinRechtGrund = "Sie besitzen keine Berechtigung, Atlanten zu bearbeiten."
            End If

            'Besitzer
            If _Atlas.ID_Owner > 0 Then
                OffiziellSetzen(True, True)

                If _
                    _App.User.HasRights(clsEnums.eUserRights.OffizielleElementeVerwalten, "") Then
                    If _App.UserRights.ID_Owner = _Atlas.ID_Owner Then
                        OffiziellHinweis(
                            "Offizielles Element (" &
                            _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Rights_Owner, CStr(_Atlas.ID_Owner), clsEnums.eSprache.Deutsch) &
                            "), hier klicken, um den Status auszuschalten")
                    Else
                        OffiziellHinweis("Offizielles Element (" &
                                         _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Rights_Owner, CStr(_Atlas.ID_Owner), clsEnums.eSprache.Deutsch) & ")")
                    End If
                Else
                    OffiziellHinweis("Offizielles Element (" &
                                     _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Rights_Owner, CStr(_Atlas.ID_Owner), clsEnums.eSprache.Deutsch) & ")")
                End If
            Else
                ' Unowned atlases keep the toggle hidden unless the user belongs to an owner and
                ' has the right, in which case it shows unpressed with an invitation to switch on.
                OffiziellSetzen(False, False)

                If _
                    _App.UserRights.ID_Owner > 0 And
                    _App.User.HasRights(clsEnums.eUserRights.OffizielleElementeVerwalten, "") Then
                    OffiziellHinweis("Kein Offizielles Element, hier klicken, um den Status einzuschalten")
                    OffiziellSetzen(True, False)
                End If
            End If

            ' Synchronisation is locked if either the service flag itself may not be changed or
            ' the record may not be edited at all.
            txtSynchronisation.IsReadOnly = Not _Atlas.CanEditFlagService Or Not _keinRecht
            txtAtlas.IsReadOnly = Not _keinRecht
            txtAutor.IsReadOnly = Not _keinRecht
            txtBemerkung.IsReadOnly = Not _keinRecht
            txtErscheinungsjahr.IsReadOnly = Not _keinRecht
            txtHerausgeber.IsReadOnly = Not _keinRecht
            txtISBN.IsReadOnly = Not _keinRecht
            txtMethodik.IsReadOnly = Not _keinRecht
            txtZeitraum.IsReadOnly = Not _keinRecht

            chkIsVisible.Enabled = _keinRecht

            ' OK and Apply are disabled together with the fields, so Store is normally reached
            ' only for editable records.
            FormFooter.OKButtonEnabled = _keinRecht
            FormFooter.ApplyButtonEnabled = _keinRecht

            ' Receives the edit flag, the reason from CanEdit or the guest check, and a fallback
            ' text.
            KeinRechtAnzeigen(_keinRecht, _KeinRechtGrund, "Sie besitzen keine Berechtigung, diesen Atlas zu bearbeiten.", False)
        End Sub

#Region "Kopfschaltflächen"

        Private Sub KopfknopfUmschaltbar(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Umschaltbar As Boolean)
            If Knopf Is Nothing Then Return

            ' Changing the style may raise the button's events, so the handler is muted during the
            ' change.
            _SetzeOffiziell = True

            If Umschaltbar Then
                Knopf.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
            Else
                Knopf.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton
            End If

            _SetzeOffiziell = False
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order and the first failure leaves its reason in Grund; CanEdit
        ''' may also fill Grund itself.
        ''' </summary>
        Private Function OffiziellAenderbar(ByRef Grund As String) As Boolean
            Grund = ""

            If _Atlas Is Nothing Then Return False

            If _Atlas.ID_Atlas = 0 Then
                Grund = "Der Atlas muss zuerst gespeichert werden."
                Return False
            End If

            If IstGast Then
                Grund = "Sie besitzen keine Berechtigung für diese Aktion."
                Return False
            End If

            If Not _Atlas.CanEdit(Grund) Then Return False

            ' The user must belong to an owner and hold the right, and the atlas must be unowned
            ' or owned by that same owner; e.g. user owner 3 and atlas owner 7 returns False.
            If _App.UserRights.ID_Owner = 0 OrElse Not _App.User.HasRights(clsEnums.eUserRights.OffizielleElementeVerwalten, "") OrElse (_Atlas.ID_Owner > 0 AndAlso _Atlas.ID_Owner <> _App.UserRights.ID_Owner) Then
                Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
                Return False
            End If

            Return True
        End Function

        Private Sub Kopfschaltflaeche_NurAnzeige(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
            Dim Status As String = ""

            If e Is Nothing OrElse e.Button Is Nothing Then Return

            ' Check-style presses are handled by the Checked/Unchecked events, so this only
            ' answers push-style clicks, by showing why the status cannot change.
            If e.Button Is _cmdOffiziell AndAlso _cmdOffiziell.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
                OffiziellAenderbar(Status)
            Else
                Return
            End If

            If Status <> "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Status, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Sub

        Private Sub OffiziellSetzen(Sichtbar As Boolean, Gedrueckt As Boolean)
            If _cmdOffiziell Is Nothing Then Return

            ' Setting Checked raises CustomButtonChecked or CustomButtonUnchecked; the flag keeps
            ' that from toggling the owner in the database.
            _SetzeOffiziell = True

            _cmdOffiziell.Visible = Sichtbar
            _cmdOffiziell.Checked = Gedrueckt

            _SetzeOffiziell = False
        End Sub

        ''' <summary>
        ''' Hinweis setzen
        ''' </summary>
        ''' <param name="Hinweis"></param>
        Private Sub OffiziellHinweis(Hinweis As String)
            If _cmdOffiziell Is Nothing Then Return

            ' The caption is not displayed (UseCaption is False), so the text mainly reaches the
            ' user through the tooltip.
            _cmdOffiziell.Caption = Hinweis
            _cmdOffiziell.ToolTip = Hinweis
        End Sub

#End Region

        Private Sub ClearData()
            txtBemerkung.Value = ""
            txtAtlas.Value = ""
            txtGUIDAtlas.Value = ""

            txtAutor.Value = ""
            txtErscheinungsjahr.Value = ""
            txtHerausgeber.Value = ""
            txtISBN.Value = ""
            txtMethodik.Value = ""
            txtZeitraum.Value = ""

            ' Resets the combo to "0" rather than empty, matching InitForm.
            txtSynchronisation.Value = "0"
        End Sub

#Region "Befehlsschaltflächen"

        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            'Dialog verlassen
            Me.DialogResult = DialogResult.Cancel
            ' Closing still changes the result to OK if an earlier Apply or status change saved
            ' data.
            Me.Close()
        End Sub

        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
            'Daten speichern und Dialog verlassen
            If Not Store() Then Return
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
            'speichern
            If Store() Then
                _Gespeichert = True

                ' After a successful save a new record gets its name as the title and its GUID
                ' shown.
                BearbeitungTitelSetzen(Root, "Atlas", "Neuer Atlas", False, _Atlas.Atlas)
                txtGUIDAtlas.Value = _Atlas.GUID_Atlas
            End If

            ' Runs whether or not saving worked, so rights and the toggle reflect the now-stored
            ' record, which may now have an ID.
            RefreshButtons()
        End Sub

#Region "Daten"

        Private Function Store() As Boolean
            Dim Fehler As List(Of String)
            Dim Grund As String = ""
            Dim Schreibgeschuetzt As Boolean

            ' Repeats the guest and CanEdit checks because Store does not rely on the button state
            ' alone.
            If IstGast Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            'keine Berechtigung
            Schreibgeschuetzt = Not _Atlas.CanEdit(Grund)
            If Schreibgeschuetzt Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden:" & vbCrLf & vbCrLf & Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Field values are written into _Atlas before the name check, so the object holds the
            ' edited values even when saving is refused.
            With _Atlas
                'Daten speichern
                .Bemerkung = txtBemerkung.Value.Trim
                .Atlas = txtAtlas.Value.Trim
                .Flag_Visible = chkIsVisible.Checked

                .Autor = txtAutor.Value.Trim
                .Erscheinungsjahr = txtErscheinungsjahr.Value.Trim
                .Herausgeber = txtHerausgeber.Value.Trim
                .ISBN = txtISBN.Value.Trim
                .Methodik = txtMethodik.Value.Trim
                .Zeitraum = txtZeitraum.Value.Trim

                ' Null-safe read: a missing combo value becomes "", which gives Flag_Service
                ' False; only "1" sets it.
                .Flag_Service = If(txtSynchronisation.Value?.ToString(), "").Trim() = "1"

                If .Atlas.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Es wurde kein Atlasname angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtAtlas.FocusEditor()
                    Return False
                Else
                    If .Store() Then
                        ' Keeps the stored ID so that a later RefreshData loads the saved record
                        ' instead of a new one.
                        ID_Atlas = .ID_Atlas

                        Return True
                    Else
                        ' Lists the record's own validation errors when there are any, otherwise
                        ' shows a generic message.
                        Fehler = .LastCanStoreErrors
                        If Fehler.Count > 0 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", clsGlobalFunctions.StringListToString(Fehler, "Die Daten konnten nicht gespeichert werden:"), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        Return False
                    End If
                End If
            End With
        End Function

#End Region

#End Region

#Region "Kopfschaltflächen"

        Private Sub Kopfschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
            Dim Info As String = ""

            ' Events raised while the code itself sets the button are ignored.
            If _SetzeOffiziell Then Return

            If e Is Nothing OrElse e.Button IsNot _cmdOffiziell Then Return

            If _Atlas Is Nothing Then Return

            ' When editing is refused, the reason is shown and the toggle is reset from the
            ' record, undoing the user's click.
            If Not _Atlas.CanEdit(Info) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", Info, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                KopfknoepfeNachKlickSetzen()
            Else
                If OffiziellAenderbar(Info) Then
                    'Status Offizielles Element ändern
                    If _Atlas.OffiziellSpeichern(If(_Atlas.ID_Owner = 0, _App.UserRights.ID_Owner, 0)) Then
                        _Gespeichert = True
                    Else
                        clsTaskDialog.ZeigeMeldung(Nothing, "Status nicht gespeichert", "Der Status konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                ElseIf Info <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Info, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Rebuilds the button state after every click, whether or not the change was
                ' stored.
                KopfknoepfeNachKlickSetzen()
            End If
        End Sub

        Private Sub KopfknoepfeNachKlickSetzen()
            ' BeginInvoke throws without a window handle, so a closing or disposed form is left
            ' alone.
            If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Return

            ' Queues RefreshButtons on the message loop so that it runs after the current
            ' Checked/Unchecked event has returned, not inside it.
            Me.BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
        End Sub

#End Region

    End Class
End Namespace
