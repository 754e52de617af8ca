' Partial form class that edits one observer record held in _Beobachter. On Load the record is
' built from _ID_Beobachter (0 meaning a new entry) and the controls are reset and refilled. The
' footer buttons run Store, which checks rights, copies the controls into the record with
' WriteDataToBeobachter, rejects a duplicate new entry and saves. The member, group and licence
' lists are changed through the record's Mapping and Lizenzen collections and refilled after each
' change. _Geladen blocks write-back while loading, and _DialogResult stays Cancel until a save
' succeeds.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports DevExpress.XtraEditors

#End Region ' Imports

Namespace DevEx

    Partial Public Class frmEditBeobachter
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Private Methods"

        ''' <summary>
        ''' Fixes the widths of two layout items. The PLZ item keeps the space around its textbox
        ''' (item width minus editor width) plus seven font heights, so it holds about seven
        ''' characters. For example, item 200, textbox 150 and font height 13 give 50 + 91 = 141 px.
        ''' MinSize and MaxSize are both set to that width, so the layout cannot stretch or shrink
        ''' the item.
        ''' </summary>
        Private Sub MasseSetzen()

            Dim TextboxItemWidth As Integer

            Dim ItemWidth As Integer

            ' Plazhöhe setzen
            TextboxItemWidth = itemPLZ.Width - txtPLZ.Width + Font.Height * 7
            itemPLZ.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            itemPLZ.MinSize = New System.Drawing.Size(TextboxItemWidth, 0)
            itemPLZ.MaxSize = New System.Drawing.Size(TextboxItemWidth, 0)

            ' Ist visible setzen
            ItemWidth = itemIsVisible.Width - chkIsVisible.Width + chkIsVisible.CalcBestSize().Width
            itemIsVisible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            itemIsVisible.MinSize = New System.Drawing.Size(ItemWidth, 0)
            itemIsVisible.MaxSize = New System.Drawing.Size(ItemWidth, 0)

        End Sub

        ''' <summary>
        ''' Font height and CalcBestSize both change with DPI, so the widths from MasseSetzen are
        ''' recomputed once the new DPI is in place; otherwise they would stay at the old scale.
        ''' </summary>
        Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
            MyBase.OnDpiChangedAfterParent(e)
            MasseSetzen()
        End Sub

        Private Sub frmEditBeobachter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Cursor.Current = Cursors.WaitCursor

            ' Starts from the designer size and lets the saved window size, if any, replace it
            ' before the data is loaded.
            Me.GespeicherteGroesseAnwenden(Me.Size)

            ' Loading happens in Load, before the form is visible, so the user never sees the
            ' empty controls.
            BeobachterLaden()

        End Sub

        ''' <summary>
        ''' Widths are measured here rather than in Load, once the layout items exist at their real
        ''' size; the name field then gets focus for typing.
        ''' </summary>
        Private Sub frmEditBeobachter_Shown(sender As Object, e As EventArgs) Handles Me.Shown

            MasseSetzen()

            txtBeobachter.Focus()

        End Sub

        ''' <summary>
        ''' Builds the record for _ID_Beobachter. For a new record (ID 0) it is prefilled from
        ''' New_Personentyp and New_Beobachter. A name written as "Muster, Max" is split at commas:
        ''' part 0 becomes Nachname "Muster" and part 1 becomes Vorname "Max". Parts beyond the
        ''' second are ignored, and a name without a comma leaves both fields unset.
        ''' </summary>
        Private Sub BeobachterLaden()

            Me._Beobachter = New clsBeobachter(Me._App, Me._ID_Beobachter)
            If Me._ID_Beobachter = 0 Then
                Me._Beobachter.ID_Personentyp = Me.New_Personentyp
                Me._Beobachter.Beobachter = Me.New_Beobachter
                If Me.New_Beobachter.Contains(",") Then
                    Dim split() As String = Me.New_Beobachter.Split(","c)
                    ' Trim drops the space that usually follows the comma.
                    If split.Length > 1 Then Me._Beobachter.Vorname = CType(split(1), String).Trim()
                    If split.Length > 0 Then Me._Beobachter.Nachname = CType(split(0), String).Trim()
                End If
            End If

            ' Clearing has to come before RefreshData; the reverse order would blank the values
            ' just read from the record.
            Me.ClearData()

            If Me._ID_Beobachter = 0 Then
                ' A new record may already carry a GUID; it is then shown in place of the "Neuer
                ' Eintrag" placeholder. Both branches otherwise set the same new-record defaults.
                If clsGlobalFunctions.GUID_Empty(Me._Beobachter.GUID_Beobachter) = True Then
                    Me.BearbeitungTitelSetzen(Me.Root, "Beobachter", "Neuer Beobachter", True, "")
                    Me.chkIsVisible.Checked = True 'Standardmässig sichtbar ein wenn es ein neuer Beobachter ist
                    Me.txtGUIDBeobachter.Value = "Neuer Eintrag"
                    Me.txtSynchronisation.Value = "0"
                Else
                    Me.BearbeitungTitelSetzen(Me.Root, "Beobachter", "Neuer Beobachter", True, "")
                    Me.chkIsVisible.Checked = True 'Standardmässig sichtbar ein wenn es ein neuer Beobachter ist
                    Me.txtGUIDBeobachter.Value = Me._Beobachter.GUID_Beobachter
                    Me.txtSynchronisation.Value = "0"
                End If
            Else
                ' Existing record: the title call gets False and the record's name instead of True
                ' and an empty string, and the stored GUID is shown.
                Me.BearbeitungTitelSetzen(Me.Root, "Beobachter", "Neuer Beobachter", False, Me._Beobachter.Beobachter)
                Me.txtGUIDBeobachter.Value = Me._Beobachter.GUID_Beobachter
            End If

            Me.RefreshData()

            Me.RefreshButtons()

            ' Set only after every control is filled, so txtPersonentyp_ValueChanged firing during
            ' loading does not copy half-filled controls back into the record.
            Me._Geladen = True

            ' Cancel is the default result; only a successful Store switches it to OK.
            Me._DialogResult = DialogResult.Cancel

        End Sub

        ''' <summary>
        ''' Fills the BatBase member list, but only for the Bearbeiter_BatBase person type; any
        ''' other type returns and leaves the list as it is. Entries flagged by MappingIsDeleted are
        ''' skipped. Each item's Tag keeps the mapping key, which the remove and contact-person
        ''' methods read back. The member whose GUID matches GUID_Ansprechberinger is marked with a
        ''' suffix.
        ''' </summary>
        Private Sub FillGridMitglieder_BatBase()

            Select Case Me.ID_Personentyp
                Case clsEnums.ePersonentyp.Bearbeiter_BatBase

                Case Else
                    Exit Sub
            End Select

            With Me.lstBatBaseMitglieder
                .Items.Clear()

                For Each BeobachterMapping As String In Me._Beobachter.Mapping.Keys

                    If Me._Beobachter.MappingIsDeleted(BeobachterMapping) = True Then Continue For

                    Dim Item As New ListItem
                    With Item
                        If clsGlobalFunctions.GUID_Equal(Me._Beobachter.GUID_Ansprechberinger, Me._Beobachter.Mapping(BeobachterMapping).GUID_Beobachter) Then
                            .ShortText = Me._Beobachter.Mapping(BeobachterMapping).Beobachter & " (Ansprechberinger)"
                        Else
                            .ShortText = Me._Beobachter.Mapping(BeobachterMapping).Beobachter
                        End If
                        .Tag = BeobachterMapping
                    End With

                    .Items.Add(Item)
                Next

                ' Sorting is switched on after all items are added, so the list orders them by
                ' text in one pass.
                .Sorted = True
            End With

        End Sub

        ''' <summary>
        ''' BirdBase version for the group person types (Beringergemeinschaft, Eigentuemer_Gruppe).
        ''' It shares lstGruppe with FillGridGruppen_BirdBase, but the two accept different person
        ''' types, so for a given type only one of them fills the list. The contact member is marked
        ''' "(Ansprechpartner)".
        ''' </summary>
        Private Sub FillGridMitglieder_BirdBase()

            Select Case Me.ID_Personentyp
                Case clsEnums.ePersonentyp.Beringergemeinschaft, clsEnums.ePersonentyp.Eigentuemer_Gruppe
                Case Else
                    Exit Sub
            End Select

            With Me.lstGruppe
                .Items.Clear()

                For Each BeobachterMapping As String In Me._Beobachter.Mapping.Keys

                    If Me._Beobachter.MappingIsDeleted(BeobachterMapping) = True Then Continue For

                    Dim Item As New ListItem
                    With Item
                        If clsGlobalFunctions.GUID_Equal(Me._Beobachter.GUID_Ansprechberinger, Me._Beobachter.Mapping(BeobachterMapping).GUID_Beobachter) Then
                            .ShortText = Me._Beobachter.Mapping(BeobachterMapping).Beobachter & " (Ansprechpartner)"
                        Else
                            .ShortText = Me._Beobachter.Mapping(BeobachterMapping).Beobachter
                        End If
                        .Tag = BeobachterMapping
                    End With

                    .Items.Add(Item)
                Next

                .Sorted = True
            End With

        End Sub

        ''' <summary>
        ''' Binds the licence table to a read-only grid. Row colouring and grid lines follow the
        ''' application settings. BeginUpdate/EndUpdate wrap the rebinding so the grid redraws once
        ''' after the new data source is set.
        ''' </summary>
        Private Sub FillGridLizenzen()
            With Me.GridGroupingControlLizenzen
                .IsUseAlternatingRowColor = Me._App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = Me._App.Optionen.AppSettings.IsShowGridLines
                .IsReadOnly = True

                .BeginUpdate()
                .SetDataSource(Me._Beobachter.LizenzenTable, False, True)
                .EndUpdate(True)

                .Refresh()
            End With

        End Sub

        ''' <summary>
        ''' For a single Beringer, lists the groups the person belongs to (the record's Gruppen, not
        ''' Mapping) and shows each group's ParentBeobachter. Deleted entries are skipped, and the
        ''' Tag again holds the key.
        ''' </summary>
        Private Sub FillGridGruppen_BirdBase()

            Select Case Me.ID_Personentyp
                Case clsEnums.ePersonentyp.Beringer
                Case Else
                    Exit Sub
            End Select

            With Me.lstGruppe
                .Items.Clear()

                For Each BeobachterMapping As String In Me._Beobachter.Gruppen.Keys

                    If Me._Beobachter.GruppenIsDeleted(BeobachterMapping) = True Then Continue For

                    Dim Item As New ListItem
                    With Item
                        .ShortText = Me._Beobachter.Gruppen(BeobachterMapping).ParentBeobachter
                        .Tag = BeobachterMapping
                    End With

                    .Items.Add(Item)
                Next

                .Sorted = True
            End With

        End Sub

        ''' <summary>
        ''' Resets every editor to its empty state. Text fields become "", ID combos become "0" and
        ''' the birth date becomes Nothing. Both online-information combos get the "no" value from
        ''' JaNeinWert(False), and visibility defaults to checked.
        ''' </summary>
        Private Sub ClearData()


            Me.chkIsVisible.Checked = True


            Me.txtBeobachter.Value = ""
            Me.txtVorname.Value = ""
            Me.txtNachname.Value = ""
            Me.txtOrt.Value = ""
            Me.txtPLZ.Value = ""
            Me.txtStrasse.Value = ""
            Me.txtRegion.Value = ""
            Me.txtTelefon.Value = ""
            Me.txtFax.Value = ""
            Me.txteMail.Value = ""
            Me.txtMobiltelefon.Value = ""

            Me.txtPersonentyp.Value = "0"
            Me.txtSprache.Value = "0"
            Me.txtBemerkung.Value = ""
            Me.txtInstitution.Value = ""
            Me.txtGeburtsdatum.EditValue = Nothing
            Me.txtRegion.Value = ""
            Me.txtAnrede.Value = ""


            Me.txtCodeBeringer.Value = ""
            Me.txtZentrale.Value = ""
            Me.txtBeringerStatus.Value = "0"
            Me.txtAktivitaet.Value = "0"
            Me.txtMitteilung.Value = "0"
            Me.txtAdressierung.Value = "0"
            Me.txtVerweis.Value = ""

            Me.txtAnsprechberinger.Value = ""

            Me.txtArten.Value = ""
            Me.txtSoftware.Value = ""
            Me.txtAdresseAlternativ.Value = ""


            Me.txtBeringergemeinschaft_OLD.Value = ""
            Me.txtAnsprechberinger_OLD.Value = ""

            Me.txtBeringungen.Value = ""
            Me.txtWiederfunde.Value = ""


            ' CheckCombo is used for these two combos, whose values are compared as JaNeinWert
            ' strings in WriteDataToBeobachter.
            Me.CheckCombo(Me.txteMailOnlineAuskunft, Me.JaNeinWert(False))
            Me.CheckCombo(Me.txtOnlineAuskunft, Me.JaNeinWert(False))


            Me.txtSynchronisation.Value = "0"

        End Sub

        ''' <summary>
        ''' Closes with Cancel. The dialog result is not changed by an earlier successful Apply.
        ''' </summary>
        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

            Me.DialogResult = DialogResult.Cancel

            Me.Close()

        End Sub

        ''' <summary>
        ''' Copies the editors into the record, but does nothing when CanEdit refuses. Free-text
        ''' fields are trimmed. Empty GUID combos become "" through the null-conditional ToString.
        ''' The BatBase and BirdBase blocks are written only while their layout group is shown
        ''' (BatBase also needs the edit right), so hidden groups leave the record's current values
        ''' untouched.
        ''' </summary>
        Private Sub WriteDataToBeobachter()

            If Me._Beobachter.CanEdit("", False) = False Then Return

            With Me._Beobachter

                .Bemerkung = Me.txtBemerkung.Value.Trim
                .Beobachter = Me.txtBeobachter.Value.Trim
                .eMail = Me.txteMail.Value.Trim
                .Mobiltelefon = Me.txtMobiltelefon.Value.Trim
                .Fax = Me.txtFax.Value.Trim
                .Nachname = Me.txtNachname.Value.Trim
                .Ort = Me.txtOrt.Value.Trim
                .PLZ = Me.txtPLZ.Value.Trim
                .Strasse = Me.txtStrasse.Value.Trim
                .Telefon = Me.txtTelefon.Value.Trim
                .Vorname = Me.txtVorname.Value.Trim
                .Region = Me.txtRegion.Value.Trim

                .Flag_Visible = Me.chkIsVisible.Checked


                ' The person type comes from the form's ID_Personentyp, not directly from the
                ' combo value.
                .ID_Personentyp = Me.ID_Personentyp
                .ID_Sprache = Me.Zahl(Me.txtSprache.Value)
                ' The txtLand selection is stored as the record's GUID_Region.
                .GUID_Region = If(Me.txtLand.Value?.ToString(), "")

                ' Each flag is true only when the combo text equals JaNeinWert(True); any other
                ' value, including Nothing, gives False.
                .Flag_eMail_OnlineAuskunft = (CStr(Me.txteMailOnlineAuskunft.Value) = JaNeinWert(True))
                .Flag_OnlineAuskunft = (CStr(Me.txtOnlineAuskunft.Value) = JaNeinWert(True))

                .ID_Anrede = Me.Zahl(Me.txtAnrede.Value)

                ' Any non-zero synchronisation value turns Flag_Service on; "0" turns it off.
                .Flag_Service = (Me.Zahl(Me.txtSynchronisation.Value) <> 0)

                ' One Institution editor serves two record fields; _InstitutionIstNamenszusatz
                ' decides which one gets the text.
                If Me._InstitutionIstNamenszusatz = True Then
                    .Namenszusatz = Me.txtInstitution.Value
                Else
                    .Institution = Me.txtInstitution.Value
                End If

                ' An empty editor or Date.MinValue both count as no birth date, so the record gets
                ' Nothing rather than the year-1 date.
                If Me.txtGeburtsdatum.EditValue IsNot Nothing AndAlso Me.txtGeburtsdatum.DateTime <> Date.MinValue Then
                    .Gebutsdatum = Me.txtGeburtsdatum.DateTime
                Else
                    .Gebutsdatum = Nothing
                End If

                If Me._App.UserRights.AllowEditBatBaseOrte = True AndAlso Me.grpBatBase.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                    .Beringergemeinschaft = Me.txtBeringergemeinschaft_OLD.Value.Trim
                    .Ansprechberinger = Me.txtAnsprechberinger_OLD.Value.Trim
                    .GUID_Ansprechberinger = If(Me.txtAnsprechberinger.Value?.ToString(), "")
                End If

                If Me.grpBirdBase.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                    .Code_Beringer = Me.txtCodeBeringer.Value.Trim
                    .Zentrale = Me.txtZentrale.Value
                    .ID_BeringerStatus = Me.Zahl(Me.txtBeringerStatus.Value)
                    .ID_Aktivitaet = Me.Zahl(Me.txtAktivitaet.Value)
                    .ID_Mitteilung = Me.Zahl(Me.txtMitteilung.Value)
                    .ID_Adressierung = Me.Zahl(Me.txtAdressierung.Value)
                    .GUID_VerweisBeobachter = If(Me.txtVerweis.Value?.ToString(), "")

                    .Arten = Me.txtArten.Value
                    .Software = Me.txtSoftware.Value
                    .AdresseAlternativ = Me.txtAdresseAlternativ.Value
                End If

            End With

        End Sub

        ''' <summary>
        ''' Saves the record and returns True on success; ShowMsg only controls the dialogs. The
        ''' guest check comes first, and OrElse then skips CanEdit for guests. Controls are copied
        ''' into the record only after rights pass. On success the stored ID replaces
        ''' _ID_Beobachter, so later Applies treat the entry as existing.
        ''' </summary>
        Private Function Store(ByVal ShowMsg As Boolean) As Boolean

            Dim FehlerMsg As String = ""
            If Me.IstGast = True Then FehlerMsg = "Sie besitzen keine Berechtigung, Beobachter zu bearbeiten."
            If FehlerMsg <> "" OrElse Me._Beobachter.CanEdit(FehlerMsg, False) = False Then
                If ShowMsg = True Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine & FehlerMsg, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                Return False
            End If

            Me.WriteDataToBeobachter()

            ' Only new records are checked here. If the GUID, for example one taken over from the
            ' public directory, already exists, saving stops. The record has already been filled
            ' from the controls at this point.
            If Me._ID_Beobachter = 0 AndAlso Me.BeobachterVorhanden(Me._Beobachter.GUID_Beobachter) = True Then
                If ShowMsg = True Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine & "Dieser Beobachter aus dem öffentlichen Verzeichnis ist bereits vorhanden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                Return False
            End If

            If Me._Beobachter.Store(True, False) = True Then

                ' After the first save the ID is no longer 0, so later Applies skip the duplicate
                ' check and the new-entry branches.
                Me._ID_Beobachter = Me._Beobachter.ID_Beobachter
                Me._DialogResult = DialogResult.OK

                Return True

            Else

                ' The errors from the record's last store check are joined line by line under a
                ' heading; with no errors listed, a generic message is shown instead.
                Dim Error_Liste As List(Of String) = Me._Beobachter.LastCanStoreErrors
                If ShowMsg = True Then
                    If Error_Liste.Count > 0 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", clsGlobalFunctions.StringListToString(Error_Liste, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbNewLine), Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Else
                        clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End If
                End If

                Return False

            End If

        End Function

        ''' <summary>
        ''' A failed save keeps the dialog open so the user can correct the input.
        ''' </summary>
        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

            If Me.Store(True) = False Then Exit Sub

            Me.Close()

        End Sub

        ''' <summary>
        ''' Saves without closing. On success the title and GUID field switch to the existing-record
        ''' form, as in BeobachterLaden, and the design is refreshed. The buttons are refreshed
        ''' whether or not the save worked.
        ''' </summary>
        Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

            Dim Ok As Boolean = Me.Store(True)
            If Ok = True Then
                Me.BearbeitungTitelSetzen(Me.Root, "Beobachter", "Neuer Beobachter", False, Me._Beobachter.Beobachter)
                Me.txtGUIDBeobachter.Value = Me._Beobachter.GUID_Beobachter

                Me.RefreshDesign()
            End If

            Me.RefreshButtons()

        End Sub

#End Region ' Private Methods

#Region "Public Methods"

#End Region ' Public Methods

#Region "Beobachter"

        ''' <summary>
        ''' A change of person type first copies the typed values into the record, so the redesign
        ''' that follows does not lose them; during loading (_Geladen False) this write-back is
        ''' skipped.
        ''' </summary>
        Private Sub txtPersonentyp_ValueChanged(Sender As Object) Handles txtPersonentyp.ValueChanged

            If Me._Geladen = True Then Me.WriteDataToBeobachter()

            Me.RefreshDesign()
            Me.RefreshButtons()

        End Sub


#Region "Mitglieder"

        ''' <summary>
        ''' Opens a single-select search over BatBase observers, keyed by GUID_Beobachter. A chosen
        ''' GUID is added as a mapping with an empty second argument. The CanEdit exit sits inside
        ''' Try, so Finally still restores the cursor, and Using disposes the search form on every
        ''' path.
        ''' </summary>
        Private Sub AddMitglied_BatBase()

            Using frmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                Try
                    If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor

                    Me._App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, Me._App)

                    With frmSearch

                        .Datatable = Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ListBeobachter_BatBaseBeobachter, False, 0, clsEnums.eAddInType.None, "", "")
                        .IndexColumn = "GUID_Beobachter"
                        .HeaderTitle = "Beobachter hinzufügen"
                        .Text = "MultiBaseCS"
                        .ShowIndexColumn = False

                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Beobachter")

                        .MultiSelect = False
                    End With

                    ' The busy cursor is reset before the modal search opens, so the user is not
                    ' shown a waiting cursor while choosing.
                    Me.Cursor = Cursors.Default

                    If frmSearch.ShowDialog(Me) = DialogResult.OK Then
                        If frmSearch.SelectedValues.Count = 0 Then Exit Sub
                        ' An empty selection or a non-GUID value adds nothing, and the Exit Sub
                        ' also skips the list refill.
                        If clsGlobalFunctions.IsGUID(frmSearch.SelectedValue.ToString()) = False Then Exit Sub

                        Me._Beobachter.MappingAdd(frmSearch.SelectedValue.ToString(), "")
                    End If

                    Me.FillGridMitglieder_BatBase()
                Finally

                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                End Try
            End Using

        End Sub

        ''' <summary>
        ''' BirdBase version: the source list excludes the central office entries. Flag, ID and
        ''' helper columns are left out of the text search, and the ringer code is shown next to the
        ''' name.
        ''' </summary>
        Private Sub AddMitglied_BirdBase()

            Using frmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                Try

                    If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor

                    Me._App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, Me._App)

                    With frmSearch

                        .ExcludeSearchColumns.Clear()
                        .ExcludeSearchColumns.Add("Flag_Visible")
                        .ExcludeSearchColumns.Add("Flag_Deleted")
                        .ExcludeSearchColumns.Add("Flag_HomeZentrale")
                        .ExcludeSearchColumns.Add("ID_Personentyp")
                        .ExcludeSearchColumns.Add("Zentrale")
                        .ExcludeSearchColumns.Add("Euring")
                        .ExcludeSearchColumns.Add("STDTableRow")
                        .ExcludeSearchColumns.Add("ID_Beobachter")

                        .Datatable = Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ListBeobachter_BirdBase_ohneZentrale, False, 0, clsEnums.eAddInType.None, "", "")
                        .IndexColumn = "GUID_Beobachter"
                        .HeaderTitle = "Beobachter hinzufügen"
                        .Text = "MultiBaseCS"
                        .ShowIndexColumn = False

                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Beobachter")
                        .VisibleColumns.Add("Code_Beringer")

                        .MultiSelect = False
                    End With

                    Me.Cursor = Cursors.Default

                    If frmSearch.ShowDialog(Me) = DialogResult.OK Then
                        If frmSearch.SelectedValues.Count = 0 Then Exit Sub
                        If clsGlobalFunctions.IsGUID(frmSearch.SelectedValue.ToString()) = False Then Exit Sub

                        Me._Beobachter.MappingAdd(frmSearch.SelectedValue.ToString(), "")
                    End If

                    Me.FillGridMitglieder_BirdBase()
                Finally
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Calls MappingRemove for every member key, then refills lstGruppe. Nothing changes when
        ''' the record cannot be edited.
        ''' </summary>
        Private Sub ClearMitglieder_BirdBase()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each MappingKey As String In Me._Beobachter.Mapping.Keys
                Me._Beobachter.MappingRemove(MappingKey)
            Next

            Me.FillGridMitglieder_BirdBase()

        End Sub

        ''' <summary>
        ''' BatBase counterpart of ClearMitglieder_BirdBase, refilling lstBatBaseMitglieder instead.
        ''' </summary>
        Private Sub ClearMitglieder_BatBase()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each MappingKey As String In Me._Beobachter.Mapping.Keys
                Me._Beobachter.MappingRemove(MappingKey)
            Next

            Me.FillGridMitglieder_BatBase()

        End Sub

        ''' <summary>
        ''' Makes the single selected group member the contact person. It requires exactly one
        ''' selection whose Tag is a GUID, looks that key up among the non-deleted mappings and
        ''' copies the member's observer GUID into GUID_Ansprechberinger. The refill then moves the
        ''' "(Ansprechpartner)" marker. With no valid key, nothing is assigned.
        ''' </summary>
        Private Sub SetNewABFromSelectedMitglied_BirdBase()

            Dim MappingKey As String = ""

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            If Me.lstGruppe.SelectedItems.Count <> 1 Then Exit Sub

            For Each oSelection As ListItem In Me.lstGruppe.SelectedItems
                If clsGlobalFunctions.IsGUID(oSelection.Tag) = False Then Continue For
                MappingKey = CType(oSelection.Tag, String)
                Exit For
            Next

            For Each BeobachterMapping As String In Me._Beobachter.Mapping.Keys
                If Me._Beobachter.MappingIsDeleted(BeobachterMapping) = True Then Continue For

                If BeobachterMapping = MappingKey Then
                    Me._Beobachter.GUID_Ansprechberinger = Me._Beobachter.Mapping(MappingKey).GUID_Beobachter
                    Exit For
                End If
            Next


            Me.FillGridMitglieder_BirdBase()


        End Sub

        ''' <summary>
        ''' Removes each selected BatBase member by the mapping key stored in its Tag; items without
        ''' a GUID Tag are skipped.
        ''' </summary>
        Private Sub RemoveSelectedMitglied_BatBase()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each oSelection As ListItem In Me.lstBatBaseMitglieder.SelectedItems
                If clsGlobalFunctions.IsGUID(oSelection.Tag) = False Then Continue For
                Me._Beobachter.MappingRemove(oSelection.Tag)
            Next

            Me.FillGridMitglieder_BatBase()

        End Sub

        ''' <summary>
        ''' Same removal for lstGruppe, followed by the BirdBase refill.
        ''' </summary>
        Private Sub RemoveSelectedMitglied_BirdBase()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each oSelection As ListItem In Me.lstGruppe.SelectedItems
                If clsGlobalFunctions.IsGUID(oSelection.Tag) = False Then Continue For
                Me._Beobachter.MappingRemove(oSelection.Tag)
            Next

            Me.FillGridMitglieder_BirdBase()

        End Sub

#End Region ' Mitglieder

#Region "Lizenz"

        ''' <summary>
        ''' The licence dialog is created once and reused across calls, but it gets a fresh
        ''' clsBeobachterLizenz each time, so earlier input does not carry over. Start, end,
        ''' Bundesland and remark are added to the record, and the grid is rebuilt, only when the
        ''' dialog returns OK.
        ''' </summary>
        Private Sub AddLizenz()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            If Me._EditLizenz Is Nothing Then
                Me._EditLizenz = New frmEditLizenz()
                Me._EditLizenz.Application = Me._App
            End If

            Me._EditLizenz.Lizenz = New clsBeobachterLizenz(Me._App)

            If Me._EditLizenz.ShowDialog(Me) = DialogResult.OK Then

                With Me._EditLizenz.Lizenz
                    Me._Beobachter.LizenzAdd(.DatumStart, .DatumEnde, .ID_Bundesland, .Bemerkung)
                End With

                Me.FillGridLizenzen()

            End If

        End Sub

        ''' <summary>
        ''' Calls LizenzenRemove for every licence key, then rebinds the grid to show the result.
        ''' </summary>
        Private Sub ClearLizenzen()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each BeobachterLizenzGUID As String In Me._Beobachter.Lizenzen.Keys
                Me._Beobachter.LizenzenRemove(BeobachterLizenzGUID)
            Next

            Me.FillGridLizenzen()

        End Sub

        ''' <summary>
        ''' Removes the licences selected in the grid, identified by their GUID_BeobachterLizenz
        ''' column; values that are not GUIDs are skipped.
        ''' </summary>
        Private Sub RemoveSelectedLizenz()

            If Me._Beobachter.CanEdit("", False) = False Then Exit Sub

            For Each BeobachterLizenzGUID As String In GridGroupingControlLizenzen.SelectedValuesList("GUID_BeobachterLizenz")
                If clsGlobalFunctions.IsGUID(BeobachterLizenzGUID) = False Then Continue For
                Me._Beobachter.LizenzenRemove(BeobachterLizenzGUID)
            Next

            Me.FillGridLizenzen()

        End Sub


#End Region ' Lizenz

#End Region ' Beobachter

    End Class

End Namespace
