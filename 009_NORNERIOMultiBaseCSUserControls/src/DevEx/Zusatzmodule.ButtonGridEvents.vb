' Handles the user-interface events of the Zusatzmodule control: header buttons, the list context
' menu, the add-observation popups, the splitter and the data grid's formatting and double-click
' events. Most handlers turn a UI action into a RaiseEvent, such as searching, editing or mapping
' the location or adding or editing an observation, and leave the real work to whoever handles
' those events. Handlers share state through fields: _IsZustandSetzen mutes the reactions of check
' buttons, _TeilerSoll and _TeilerWirdGesetzt coordinate restoring a splitter position with the
' user dragging it, and _KategorieIconsField remembers which column carries the category image
' list. The chosen columns and the splitter position are written through the registry helper under
' RegistryName.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
    Partial Public Class Zusatzmodule
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Kopfschaltfläche"

        ''' <summary>
        ''' Maps the identifier that KennungVon reads from the clicked header button to the matching
        ''' command. Identifiers not listed here match no Case and are ignored.
        ''' </summary>
        Private Sub grpOrt_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpOrt.CustomButtonClick
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_AufnahmeAdd
                    cmdAufnahmeAdd_Click()
                Case cKnopf_AufnahmeSearch
                    cmdAufnahmeSearch_Click()
                Case cKnopf_OrtSearch
                    cmdOrtSearch_Click()
                Case cKnopf_OrtEdit
                    cmdOrtEdit_Click()
                Case cKnopf_OrtShowMap
                    cmdOrtShowMap_Click()
                Case cKnopf_SaveData
                    cmdSaveData_Click()
                Case cKnopf_GotoParent
                    cmdGotoParent_Click()
            End Select
        End Sub

        ''' <summary>
        ''' The details group has only one plain click command; its toggle button is handled
        ''' separately in the Checked handler below.
        ''' </summary>
        Private Sub grpOrtsdetails_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpOrtsdetails.CustomButtonClick
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_AddItem
                    cmdAddItem_Click()
            End Select
        End Sub

        ''' <summary>
        ''' Both CustomButtonChecked and CustomButtonUnchecked are routed here, so the command runs
        ''' on every toggle, in either direction.
        ''' </summary>
        Private Sub grpOrtsdetails_CustomButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpOrtsdetails.CustomButtonChecked, grpOrtsdetails.CustomButtonUnchecked
            ' While _IsZustandSetzen is set, toggles are ignored, so a check state changed during
            ' that time does not run the command.
            If _IsZustandSetzen Then Exit Sub
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_ShowAllItems
                    cmdShowAllItems_Click()
            End Select
        End Sub

        ''' <summary>
        ''' The three add commands differ only in the flags they pass on; see
        ''' cmdBeobachtungenAdd_Click and its two siblings.
        ''' </summary>
        Private Sub grpBeobachtungen_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpBeobachtungen.CustomButtonClick
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_BeobachtungAdd
                    cmdBeobachtungenAdd_Click()
                Case cKnopf_BeobachtungAddNegativ
                    cmdBeobachtungAddNegativ_Click()
                Case cKnopf_BeobachtungAddNichtKartiert
                    cmdBeobachtungAddNichtKartiert_Click()
                Case cKnopf_ColumnSelector
                    cmdColumnSelector_Click()
                Case cKnopf_RefreshList
                    cmdRefreshList_Click()
            End Select
        End Sub

        ''' <summary>
        ''' Same pattern as the details group: one handler for checking and unchecking, muted while
        ''' _IsZustandSetzen is set.
        ''' </summary>
        Private Sub grpBeobachtungen_CustomButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpBeobachtungen.CustomButtonChecked, grpBeobachtungen.CustomButtonUnchecked
            If _IsZustandSetzen Then Exit Sub
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_ShowFilterBar
                    cmdShowFilterBar_Click()
            End Select
        End Sub

#End Region


#Region "Toolbar Buttons"

        ''' <summary>
        ''' Nothing is searched here; the owner of the control performs the search in its SearchOrt
        ''' handler.
        ''' </summary>
        Private Sub cmdOrtSearch_Click()
            RaiseEvent SearchOrt()
        End Sub

        Private Sub cmdOrtShowMap_Click()
            ' Passes the current location's GUID_Ort so the handler knows which location to show
            ' or edit.
            RaiseEvent ShowInMap(Me.GUID_Ort)
        End Sub

        Private Sub cmdOrtEdit_Click()
            RaiseEvent EditOrt(Me.GUID_Ort)
        End Sub

#End Region

#Region "Context_List via GridGroupingControl"

        ''' <summary>
        ''' Grid requests are forwarded to the control's own RemoveColumn and ShowColumnSelector, so
        ''' the same logic serves the grid's menu and the other callers.
        ''' </summary>
        Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
            RemoveColumn(ColumnName)
        End Sub

        Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
            ShowColumnSelector()
        End Sub

        ''' <summary>
        ''' Stores the columns checked in the column selector as one pipe-separated string, then
        ''' rebuilds the list so the new selection takes effect.
        ''' </summary>
        Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
            Dim SB As New Text.StringBuilder
            Dim Selection As List(Of String)

            Selection = _ColSelection.CheckedItems()
            For Each foo As String In Selection
                ' The separator is added only once the builder holds text. Example: checked items
                ' " Art " and "Datum" give "Art|Datum". An item that trims to empty while the
                ' builder is still empty adds nothing, so the next item starts the string without
                ' a separator.
                If SB.ToString = "" Then SB.Append(foo.ToString.Trim) Else SB.Append("|" & foo.ToString.Trim)
            Next
            ' Saved under the key "Columns" for the application title and RegistryName; an empty
            ' selection saves an empty string.
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", SB.ToString)

            RefreshList(False)
        End Sub

#End Region


#Region "Kontextmenüs für verschiedene Elemente"

        ' Kontextmenü für List
        Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
            ' Editing, copying and jumping to the record need exactly one selected row; copying
            ' also needs CanAddBeobachtung.
            _MenuHelferList.Eintrag(cMenu_List_EditBeobachtung).Enabled = (Me.GridGroupingControl.AnzahlAusgewaehlt = 1)
            _MenuHelferList.Eintrag(cMenu_List_CopyBeobachtung).Enabled = (Me.GridGroupingControl.AnzahlAusgewaehlt = 1) AndAlso CanAddBeobachtung
            ' Deleting works on one or more rows but needs both AddInDataList.CanEditData and
            ' CanEdit.
            _MenuHelferList.Eintrag(cMenu_List_DeleteBeobachtung).Enabled = AddInDataList.CanEditData AndAlso (Me.GridGroupingControl.AnzahlAusgewaehlt > 0) AndAlso CanEdit
            _MenuHelferList.Eintrag(cMenu_List_GotoDatensatz).Enabled = (Me.GridGroupingControl.AnzahlAusgewaehlt = 1)
        End Sub

#End Region


#Region "Beobachtung eingeben"

        ''' <summary>
        ''' For Biotope, Baeume and Pilze an observation is added directly; every other type gets a
        ''' popup menu of groups to choose from.
        ''' </summary>
        Private Sub cmdBeobachtungenAdd_Click()
            Select Case AddInType
                Case clsEnums.eAddInType.Biotope
                    If CanAddBeobachtung = False Then Exit Sub

                    ' Aufnahme_Store runs before and after the event. RaiseEvent calls the
                    ' handlers synchronously, so the second call on the line after the event runs
                    ' only once every handler has returned.
                    Aufnahme_Store(True, "", False)
                    ' The fourth argument marks a negative record and the last one a not-mapped
                    ' record; here both are False. The Negativ and NichtKartiert methods pass True
                    ' in one of these places and are otherwise identical.
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Baeume
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Pilze
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case Else
                    ' The popup opens at the mouse position converted to client coordinates.
                    ' CanAddBeobachtung is not checked here; BeforePopup disables the entries
                    ' instead.
                    _ContextMenu_BeobachtungGroupBasisen.ShowPopup(Me, Me.PointToClient(MousePosition))

            End Select
        End Sub

        ''' <summary>
        ''' Same flow as cmdBeobachtungenAdd_Click with the negative flag set to True. Biber is
        ''' handled directly here, whereas the plain add command sends Biber to the popup.
        ''' </summary>
        Private Sub cmdBeobachtungAddNegativ_Click()
            Select Case AddInType
                Case clsEnums.eAddInType.Biotope
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", True,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Baeume
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", True,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Pilze
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", True,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Biber
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", True,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                    Aufnahme_Store(False, "", True)

                Case Else
                    ' The negative popup opens for all types not listed above.
                    _ContextMenu_BeobachtungGroupBasisenNegativ.ShowPopup(Me, Me.PointToClient(MousePosition))

            End Select
        End Sub

        ''' <summary>
        ''' Same flow with the last flag (nicht kartiert) set to True; Biber is again handled
        ''' directly.
        ''' </summary>
        Private Sub cmdBeobachtungAddNichtKartiert_Click()
            Select Case AddInType
                Case clsEnums.eAddInType.Biotope
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Baeume
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Pilze
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                    Aufnahme_Store(False, "", True)

                Case clsEnums.eAddInType.Biber
                    If CanAddBeobachtung = False Then Exit Sub

                    Aufnahme_Store(True, "", False)
                    RaiseEvent AddBeobachtung(clsEnums.eKategorie.Kartierungen, AddInType, "", False,
                                              GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                    Aufnahme_Store(False, "", True)

                Case Else
                    ' The not-mapped popup opens for all types not listed above.
                    _ContextMenu_BeobachtungGroupBasisenNichtKartiert.ShowPopup(Me, Me.PointToClient(MousePosition))

            End Select
        End Sub

        ''' <summary>
        ''' Runs before the plain add popup opens. It sets which entries are visible for the current
        ''' AddInType and whether any of them can be used.
        ''' </summary>
        Private Sub BeobachtungGroupBasisen_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungGroupBasisen.BeforePopup
            ' CanAddBeobachtung is read once and then applied to all entries.
            Dim CanAdd As Boolean = CanAddBeobachtung

            ' Unbekannt and Fauna show the five animal groups on these lines.
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Fauna)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Fauna)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Fauna)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Fauna)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Fauna)
            ' Pflanzen and Pilze appear only for Unbekannt, not for Fauna.
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
            ' Brutplatz shows the Brutplatz and Schlafplatz entries, and Biber shows its two
            ' entries. Other types show none of these entries.
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz).Visible = (AddInType = clsEnums.eAddInType.Brutplatz)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz).Visible = (AddInType = clsEnums.eAddInType.Brutplatz)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Biber).Visible = (AddInType = clsEnums.eAddInType.Biber)
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel).Visible = (AddInType = clsEnums.eAddInType.Biber)

            ' Visible or not, every entry is enabled only when adding is allowed.
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Biber).Enabled = CanAdd
            _MenuHelferBeobachtungGroupBasisen.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel).Enabled = CanAdd
        End Sub
#End Region

#Region "Teilung der Spalte"

        ''' <summary>
        ''' Saves the splitter position the user chose. The guards skip saving before
        ''' initialisation, during loading, while hidden and while TeilerAnwenden sets the position
        ''' from code.
        ''' </summary>
        Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
            If _App Is Nothing Then Exit Sub

            ' This check comes before _TeilerSoll is reset, so a position set from code neither
            ' clears the pending target nor gets saved.
            If _TeilerWirdGesetzt = True Then Exit Sub
            If _IsInit = False OrElse _LoadInProgress = True Then Exit Sub
            If Me.Visible = False Then Exit Sub
            ' A move by the user clears any pending target, so a later SizeChanged does not
            ' overwrite the user's choice.
            _TeilerSoll = 0

            ' The minimum is given in logical units and scaled to the current DPI. Example: 100 at
            ' 150 % scaling gives 150 pixels. Smaller positions are not saved.
            If SplitterMain.SplitterPosition < Me.LogicalToDeviceUnits(cMinSplitterDistance) Then
            Else
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, "SplitterDistance", SplitterMain.SplitterPosition)
            End If
        End Sub

        ''' <summary>
        ''' Applies the pending target position _TeilerSoll; a value of 0 or less means nothing is
        ''' pending.
        ''' </summary>
        Private Sub TeilerAnwenden()
            If _TeilerSoll <= 0 Then Exit Sub

            ' The flag makes SplitterMain_SplitterPositionChanged ignore the change made here.
            ' Finally resets the flag even if the assignment throws.
            _TeilerWirdGesetzt = True
            Try
                SplitterMain.SplitterPosition = _TeilerSoll
            Finally
                _TeilerWirdGesetzt = False
            End Try

            ' The target is cleared only if the splitter actually took it. Otherwise it stays
            ' pending, and SplitterMain_SizeChanged tries again on the next resize.
            If SplitterMain.SplitterPosition = _TeilerSoll Then _TeilerSoll = 0
        End Sub

        ''' <summary>
        ''' Retries the pending position on each resize until TeilerAnwenden reaches it or the user
        ''' moves the splitter.
        ''' </summary>
        Private Sub SplitterMain_SizeChanged(sender As Object, e As EventArgs) Handles SplitterMain.SizeChanged
            If _TeilerSoll <= 0 Then Exit Sub

            TeilerAnwenden()
        End Sub

#End Region


#Region "Datengitter-Events"

        ''' <summary>
        ''' Shows a lock icon in the row header for rows whose Änderungsschutz value is not blank.
        ''' </summary>
        Private Sub GridGroupingControl_ZeilenkopfSymbol(e As NORNERIO.Standard.Controls.DevEx.ZeilenkopfSymbolEventArgs) Handles GridGroupingControl.ZeilenkopfSymbol
            Dim Wert As Object

            ' The database field name is looked up through the grid column, not used directly.
            Wert = e.Wert(GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz"))
            If Wert Is Nothing Then Exit Sub
            If Wert.ToString.Trim = "" Then Exit Sub

            e.Bild = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SchlossGeschlossen)
            ' The tooltip repeats the trimmed protection value after a fixed label.
            e.Kurzinfo = "Änderungsschutz: " & Wert.ToString.Trim
        End Sub

        ''' <summary>
        ''' Called for each cell. It sets text colour, date format and the category icon in the
        ''' first visible column, and it turns off wrapping.
        ''' </summary>
        Private Sub GridGroupingControl_ZelleFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
            Dim Wert As String
            Dim ID_AddInType As Integer = 0
            Dim ID_Art As Integer = 0

            ' IDs that are missing or not numeric stay 0; ID_AddInType is taken from the
            ' ID_Kategorie field.
            Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Kategorie"), 0)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then ID_AddInType = CInt(Wert)

            Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Art"), 0)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then ID_Art = CInt(Wert)

            Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Qualitaet"), 0)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) = True Then
                ' Because this runs for every cell, all cells of a row with quality 1 or 3 get red
                ' text.
                Select Case CInt(Wert)
                    Case 1, 3  '=kein Nachweis,  Irrtum
                        e.Textfarbe = Color.Red
                End Select
            End If

            Select Case e.Spaltenname
                Case "Datum" : e.Format = "dd/MM/yyyy"
            End Select


            ' The image list is assigned only when the first visible column changes, not for every
            ' cell.
            If FirstVisibleField <> _KategorieIconsField Then
                GridGroupingControl.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons
                _KategorieIconsField = FirstVisibleField
            End If

            ' Only the first visible column gets an icon index. Negative, not mapped and dummy are
            ' checked in that order, and only the first match applies.
            Select Case e.Spaltenname
                Case FirstVisibleField
                    Select Case AddInType
                        ' Biotope uses 7, 15, 23 and 31, which is what the general formula below
                        ' gives for a category number of 8.
                        Case clsEnums.eAddInType.Biotope
                            e.Bildnummer = 7
                            If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                                e.Bildnummer = 15
                            ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                                e.Bildnummer = 23
                            ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                                e.Bildnummer = 31
                            End If
                        Case Else
                            ' Indices step by 8 per state. Example: ID_AddInType 3 gives 2 for
                            ' normal, 10 for negative, 18 for not mapped and 26 for dummy. A
                            ' missing or non-numeric category gives 0 and so index -1.
                            e.Bildnummer = ID_AddInType - 1
                            If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                                e.Bildnummer = 7 + ID_AddInType
                            ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                                e.Bildnummer = 15 + ID_AddInType
                            ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                                e.Bildnummer = 23 + ID_AddInType
                            End If
                    End Select
            End Select

            ' Cell text is never wrapped.
            e.Umbrechen = False

        End Sub

        ''' <summary>
        ''' A left double-click on a data row opens the selected observation through the
        ''' EditBeobachtung event.
        ''' </summary>
        Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
            Dim GUID_BeobA As String
            Dim ID_AddIn As Integer

            If Button <> MouseButtons.Left Then Exit Sub '=nur Link-Doppelklick weiter verarbeiten
            ' Negative row indexes are skipped, so clicks outside data rows do nothing.
            If RowIndex < 0 Then Exit Sub

            ' Exactly one row must be selected, because the GUID and IDs are read from selection
            ' index 0.
            If Me.GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

            GUID_BeobA = GUID_Daten_Selected
            ID_AddIn = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), ""), 0)
            ' A blank GUID raises no event. CanEdit is passed along with the GUID, the category
            ' and ID_AddIn.
            If GUID_BeobA.Trim <> "" Then
                RaiseEvent EditBeobachtung(GUID_BeobA, CanEdit, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(0, "ID_Kategorie"), ""), ID_AddIn)
            End If
        End Sub

        ''' <summary>
        ''' Public entry that follows the double-click path without the mouse-button and row checks.
        ''' The two must be changed together.
        ''' </summary>
        Public Sub List_Edit_Selected_Beobachtung()
            Dim GUID_BeobA As String
            Dim ID_AddIn As Integer

            If Me.GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

            GUID_BeobA = GUID_Daten_Selected
            ID_AddIn = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), ""), 0)
            If GUID_BeobA.Trim <> "" Then
                RaiseEvent EditBeobachtung(GUID_BeobA, CanEdit, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(0, "ID_Kategorie"), ""), ID_AddIn)
            End If

        End Sub

#End Region


#Region "Vordergrund und Sonstiges"
        ''' <summary>
        ''' UseWaitCursor also covers child controls, while Cursor sets the control's own cursor;
        ''' both are switched together.
        ''' </summary>
        Public Sub SetWaitCursor(WaitCursorEnabled As Boolean)
            If WaitCursorEnabled = True Then
                MyBase.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                ' DoEvents lets pending messages run so the cursor change shows before long work
                ' on the UI thread. Other queued UI events can also run at this point.
                Application.DoEvents()
            Else
                MyBase.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End If
        End Sub

        ''' <summary>
        ''' RefreshDesign runs both when the control is shown and when it is hidden.
        ''' </summary>
        Private Sub Zusatzmodule_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            Me.RefreshDesign()
        End Sub
#End Region


    End Class
End Namespace
