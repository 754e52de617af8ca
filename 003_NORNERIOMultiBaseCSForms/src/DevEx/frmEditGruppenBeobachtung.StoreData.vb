' Copies the edit form's field values into the observation object `_Beobachtung`, checks the
' chosen reference-list items against the current Art, Kategorie, Gruppe and Bundesland, and
' stores the record. StoreData is the central path: it checks that the object exists and may be
' edited, runs CheckRefItemsValid, copies the fields with WriteDataToBeobachtung, skips storing
' when no change flag is set, runs the form's and the object's CanStore checks, then calls Store
' and refreshes the form. SetCheckRefItemsValid and SetDescriptionRefListItems resolve the Art in
' the same way, and use it to build lookup filters and info texts. Lock toggling saves through
' StoreData before the lock status changes. The context menu mirrors the option flags and lock
' rights, and the form events handle shortcuts, closing and initial focus.
Imports System.Text
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid

Namespace DevEx
    Partial Public Class frmEditGruppenbeobachtung
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase


        ''' <summary>
        ''' Returns False only when there is no observation object; otherwise it copies the fields
        ''' and returns True. Most fields are written only when their layout item's Visibility is
        ''' Always, so hidden fields keep their stored values. Lookup IDs are assigned only when
        ''' Werttext yields a number, so an empty or non-numeric box leaves the previous ID in
        ''' place.
        ''' </summary>
        Private Function WriteDataToBeobachtung() As Boolean
            If _Beobachtung Is Nothing Then Return False
            With _Beobachtung
                .GUID_Bestimmer = Werttext(txtBestimmer)
                .GUID_Sammlung = Werttext(txtSammlung)
                ' ID_Art is assigned before the IsDummyArt, IsNegativnachweis and IsNichtKartiert
                ' tests below, so those tests see the newly chosen Art; moving this line later
                ' would test the old Art.
                If IsNumber(Werttext(txtArt)) Then .ID_Art = Werttext(txtArt)
                ' Each of the three special Art kinds takes its detail from txtArtExtended. When
                ' the Art is not of that kind, the matching detail is reset or set to 0, so
                ' switching from a special Art to a normal one removes the stale detail.
                If .IsDummyArt Then
                    .Add_DummyArt(.ID_Kategorie, Werttext(txtArtExtended))
                Else
                    .Reset_Detail_DummyArt()
                End If
                If .IsNegativnachweis Then
                    .Set_Negativnachweis(.ID_Kategorie, Werttext(txtArtExtended))
                Else
                    .ID_Art_Negativnachweis = 0
                End If
                If .IsNichtKartiert Then
                    .Set_NichtKartiert(.ID_Kategorie, Werttext(txtArtExtended))
                Else
                    .ID_Art_NichtKartiert = 0
                End If
                ' Both conditions of the nested single-line If must hold. A visible box with
                ' non-numeric text therefore leaves ID_Nachweistyp unchanged rather than clearing
                ' it.
                If itemNachweistyp.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtNachweistyp)) Then .ID_Nachweistyp = Werttext(txtNachweistyp)
                If itemVerhalten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtVerhalten)) Then .ID_Verhalten = Werttext(txtVerhalten)
                If itemQualitaet.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtQualitaet)) Then .ID_Qualitaet = Werttext(txtQualitaet)
                If itemReproduktion.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtReproduktion)) Then .ID_Reproduktion = Werttext(txtReproduktion)
                If itemQuartier.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtQuartier)) Then .ID_Quartiertyp = Werttext(txtQuartier)
                ' Allochthonie is True only when the control value equals the string "1"; any
                ' other value, including an empty one, gives False. Unlike the lookup IDs, it is
                ' always overwritten while the item is visible.
                If itemAllochthonie.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then .Allochthonie = (txtAllochthonie.Value = CStr(1))
                If itemAlter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtAlter)) Then .ID_Alter = Werttext(txtAlter)
                If itemSubstrat.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtSubstrat)) Then .ID_Substrat = Werttext(txtSubstrat)
                If itemSubstratzustand.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtSubstratzustand)) Then .ID_Substratzustand = Werttext(txtSubstratzustand)
                If itemTraegerbaum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtTraegerbaum)) Then .ID_Traegerbaum = Werttext(txtTraegerbaum)
                If itemDeckungsgrad.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtDeckungsgrad)) Then .ID_Deckungsgrad = Werttext(txtDeckungsgrad)
                ' AnzahlMin and AnzahlMax come from the Anzahl object rather than from a text box,
                ' and they are copied without a numeric check whenever the item is visible.
                If itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                    .AnzahlMin = Anzahl.AnzahlMin
                    .AnzahlMax = Anzahl.AnzahlMax
                    If IsNumber(Werttext(txtAnzahlGenauigkeit)) Then .ID_GenauigkeitAnzahl = Werttext(txtAnzahlGenauigkeit)
                End If
                If itemEinheit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtEinheit)) Then .ID_Einheit = Werttext(txtEinheit)
                If itemNachweissicherheit.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then If IsNumber(Werttext(txtNachweissicherheit)) Then .ID_Nachweissicherheit = Werttext(txtNachweissicherheit)
                ' Plants and fungi reuse the txtAnzahlMaennlich and txtAnzahlWeiblich boxes for
                ' the blooming and non-blooming counts; every other category stores them as male
                ' and female counts. These fields are gated by option flags, not by layout
                ' visibility. Non-numeric text writes an empty Nullable, so clearing a box clears
                ' the stored count.
                Select Case _Beobachtung.ID_Kategorie
                    Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Pflanzen, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Pilze
                        If Optionen.ViewControlSettingsGroup.IsAnzahlBluehend Then
                            If IsNumber(txtAnzahlMaennlich.Value) Then
                                .AnzahlBluehend = CInt(txtAnzahlMaennlich.Value)
                            Else
                                .AnzahlBluehend = New Nullable(Of Integer)
                            End If
                            If IsNumber(txtAnzahlWeiblich.Value) Then
                                .AnzahlNichtBluehend = CInt(txtAnzahlWeiblich.Value)
                            Else
                                .AnzahlNichtBluehend = New Nullable(Of Integer)
                            End If
                        End If
                    Case Else
                        If Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich Then
                            If IsNumber(txtAnzahlMaennlich.Value) Then
                                .AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
                            Else
                                .AnzahlMaennlich = New Nullable(Of Integer)
                            End If
                            If IsNumber(txtAnzahlWeiblich.Value) Then
                                .AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)
                            Else
                                .AnzahlWeiblich = New Nullable(Of Integer)
                            End If
                        End If
                End Select
                ' Bemerkung is always taken from the memo's Text, regardless of any visibility or
                ' option setting.
                If Optionen.ViewControlSettingsGroup.IsAnzahlDetails Then .AnzahlDetails = txtDetails.Value
                .Bemerkung = txtBemerkung.Text
                Return True
            End With
        End Function

        ''' <summary>
        ''' Restricts the Verhalten, Nachweistyp, Reproduktion and Einheit lookups by setting each
        ''' box's DataFilter to exclude the IDs that InvalidRefListItems reports as invalid for the
        ''' resolved Art or group. Example: invalid IDs 3 and 7 for tblVerhalten give "ID_Verhalten
        ''' &lt;&gt; 3 AND ID_Verhalten &lt;&gt; 7". An empty list gives an empty filter.
        ''' </summary>
        Private Sub SetCheckRefItemsValid()
            Dim oInvalidItems As List(Of Integer)
            Dim mFilterString As New StringBuilder
            Dim RefTextID As Integer
            Dim ID_Art As Integer = 0
            Dim ID_Gruppe As Integer = 0
            ' When txtArt holds a positive Art that is a Negativnachweis, NichtKartiert or Dummy
            ' Art, and txtArtExtended holds a number, the extended number replaces it. The three
            ' tests run in sequence, and each sees the value left by the one before. With no Art,
            ' ID_Art stays 0 and New_ID_Gruppe scopes the lookup instead.
            If IsNumber(Werttext(txtArt).Trim) Then ID_Art = CType(Werttext(txtArt), Integer)
            If ID_Art > 0 Then
                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended), Integer)
                If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended), Integer)
                If _App.NetObjects.Functions.IsDummyArt(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended).Trim, Integer)
            Else
                ID_Gruppe = New_ID_Gruppe
            End If

            mFilterString.Clear()
            oInvalidItems = _App.NetObjects.InvalidRefListItems.GetInvalidItems(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblVerhalten, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
            For Each RefTextID In oInvalidItems
                ' The separator is added only between terms, so the filter never starts with " AND
                ' ".
                If mFilterString.Length > 0 Then mFilterString.Append(" AND ")
                mFilterString.Append("ID_Verhalten <> " & RefTextID)
            Next
            txtVerhalten.DataFilter = mFilterString.ToString

            ' The same builder is reused for each table; without Clear, the previous table's
            ' conditions would end up in this filter and name the wrong column.
            mFilterString.Clear()
            oInvalidItems = _App.NetObjects.InvalidRefListItems.GetInvalidItems(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblNachweistyp, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
            For Each RefTextID In oInvalidItems
                If mFilterString.Length > 0 Then mFilterString.Append(" AND ")
                mFilterString.Append("ID_Nachweistyp <> " & RefTextID)
            Next
            txtNachweistyp.DataFilter = mFilterString.ToString

            mFilterString.Clear()
            oInvalidItems = _App.NetObjects.InvalidRefListItems.GetInvalidItems(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblReproduktion, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
            For Each RefTextID In oInvalidItems
                If mFilterString.Length > 0 Then mFilterString.Append(" AND ")
                mFilterString.Append("ID_Reproduktion <> " & RefTextID)
            Next
            txtReproduktion.DataFilter = mFilterString.ToString

            mFilterString.Clear()
            oInvalidItems = _App.NetObjects.InvalidRefListItems.GetInvalidItems(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblEinheiten, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
            For Each RefTextID In oInvalidItems
                If mFilterString.Length > 0 Then mFilterString.Append(" AND ")
                mFilterString.Append("ID_Einheit <> " & RefTextID)
            Next
            txtEinheit.DataFilter = mFilterString.ToString
        End Sub

        ''' <summary>
        ''' Shows the descriptions for the box's current item in its InfoText, joined with ", ".
        ''' When the box value is not numeric, InfoText is emptied and nothing is looked up. Art and
        ''' group resolution matches SetCheckRefItemsValid, and the box's value serves as the item
        ''' ID.
        ''' </summary>
        Private Sub SetDescriptionRefListItems(oFilterTextBox As NORNERIO.Standard.Controls.DevEx.FilterTextBox, ByVal RefListTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables)
            Dim mDescriptions As List(Of String)
            Dim mFilterString As New StringBuilder
            Dim ID_Art As Integer = 0
            Dim ID_Gruppe As Integer = 0

            If Not IsNumber(oFilterTextBox.Value) Then
                oFilterTextBox.InfoText = ""
                Return
            End If

            If IsNumber(Werttext(txtArt).Trim) Then ID_Art = CType(Werttext(txtArt), Integer)
            If ID_Art > 0 Then
                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended), Integer)
                If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended), Integer)
                If _App.NetObjects.Functions.IsDummyArt(ID_Art) And IsNumber(Werttext(txtArtExtended).Trim) Then ID_Art = CType(Werttext(txtArtExtended).Trim, Integer)
            Else
                ID_Gruppe = New_ID_Gruppe
            End If

            mDescriptions = _App.NetObjects.DescriptionRefListItems.GetDescriptionItems(RefListTable, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, CInt(oFilterTextBox.Value), _App.System.Bundesland)
            For Each Description As String In mDescriptions
                If mFilterString.Length > 0 Then mFilterString.Append(", ")
                mFilterString.Append(Description)
            Next
            oFilterTextBox.InfoText = mFilterString.ToString
            ' Only the box that has focus also writes the text into caption index 1 of _Bars, so
            ' updates for other boxes leave that caption alone.
            If oFilterTextBox.ContainsFocus Then _Bars.Caption(1) = mFilterString.ToString

        End Sub

        ''' <summary>
        ''' Returns True without any checks when txtArt holds no number, because ID_Art then stays
        ''' 0. Gruppe and Kategorie come from ArtData for the entered Art, not from the observation.
        ''' Each of the four lookups with a numeric value is checked, and the messages from failed
        ''' checks are collected. ErrorMessage is set only on failure, with one line per failed
        ''' check.
        ''' </summary>
        Private Function CheckRefItemsValid(ByRef ErrorMessage As String) As Boolean
            Dim mErrorMessage As String = ""
            Dim mErrors As New List(Of String)
            Dim ID_Art As Integer = 0
            Dim ID_Gruppe As Integer
            Dim ID_Kategorie As Integer

            If IsNumber(Werttext(txtArt)) Then ID_Art = CType(Werttext(txtArt), Integer)
            If ID_Art = 0 Then Return True
            ID_Gruppe = _App.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
            ID_Kategorie = _App.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie


            If IsNumber(Werttext(txtVerhalten)) Then
                ' A single mErrorMessage variable is reused for all four checks, and it is added
                ' to mErrors only when IsItemValid returns False.
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblVerhalten, CInt(Werttext(txtVerhalten)), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, mErrorMessage) Then
                    mErrors.Add(mErrorMessage)
                End If
            End If
            If IsNumber(Werttext(txtNachweistyp)) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblNachweistyp, CInt(Werttext(txtNachweistyp)), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, mErrorMessage) Then
                    mErrors.Add(mErrorMessage)
                End If
            End If
            If IsNumber(Werttext(txtReproduktion)) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblReproduktion, CInt(Werttext(txtReproduktion)), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, mErrorMessage) Then
                    mErrors.Add(mErrorMessage)
                End If
            End If
            If IsNumber(Werttext(txtEinheit)) Then
                If Not _App.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblEinheiten, CInt(Werttext(txtEinheit)), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, mErrorMessage) Then
                    mErrors.Add(mErrorMessage)
                End If
            End If

            If mErrors.Count = 0 Then
                Return True
            Else
                ErrorMessage = StringListToString(mErrors, , , , , vbNewLine)
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True without storing when the object is deleted, when it may not be edited, or
        ''' when nothing changed, so callers treat those cases as success. On success, DoReloadData
        ''' chooses between a full LoadData and a lighter RefreshEnabled. On every failure path,
        ''' ErrorMessage receives a reason.
        ''' </summary>
        Private Function StoreData(Optional ByVal DoReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean
            Dim CanStoreErrors As New List(Of String)
            Dim WritePreserveData As Boolean = False

            If _Beobachtung Is Nothing Then
                ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden"
                Return False
            End If
            If _Beobachtung.IsDeleted Then Return True
            If Not CanEditBeobachtung Then Return True
            ' Reference items are validated before the fields are written, so an invalid selection
            ' is never copied into the object.
            If Not CheckRefItemsValid(ErrorMessage) Then Return False
            If Not WriteDataToBeobachtung() Then
                ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden"
                Return False
            End If
            ' All four change flags must be clear to skip storing; in that case the CanStore
            ' checks and Store are not run at all.
            If Not _Beobachtung.HasChanges And Not _Beobachtung.HasChangesDetails And Not _Beobachtung.HasChangesZusatz And Not _Beobachtung.HasChangesAutoData Then
                Return True
            End If

            ' The decision is captured from GUID_Daten as it stands before the CanStore checks and
            ' Store run. An empty or blank GUID_Daten triggers writing the preserve data.
            If _Beobachtung.GUID_Daten.Trim = "" Then WritePreserveData = True

            ' The form-level check runs first, then the object's own CanStore; either one's error
            ' list is joined with newlines into ErrorMessage.
            If Not CanStore(CanStoreErrors, False, False, False) Then
                ErrorMessage = StringListToString(CanStoreErrors, , , , , vbNewLine)
                Return False
            End If
            If Not _Beobachtung.CanStore Then
                ErrorMessage = StringListToString(_Beobachtung.LastCanStoreErrors, , , , , vbNewLine)
                Return False
            End If

            ' The preserve data goes to the registry only after both CanStore checks have passed,
            ' and before Store is called.
            If WritePreserveData Then Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)

            With _Beobachtung
                ' After a successful Store, the observation's Region and Quelle values are passed
                ' to CheckReferenz for their combo dataset types. On failure, the message is built
                ' from LastCanStoreErrors.
                If .Store(True) Then
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Region, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region)
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                    If DoReloadData Then
                        LoadData(False)
                    Else
                        RefreshEnabled()
                    End If
                    Return True
                Else
                    ErrorMessage = StringListToString(.LastCanStoreErrors, , , , , vbNewLine)
                    Return False
                End If
            End With

        End Function

        ''' <summary>
        ''' Opens the general context menu near the top-right corner of LayoutMain: 20 logical units
        ''' in from the right edge and 24 down. LogicalToDeviceUnits makes the offset scale with
        ''' DPI. The menu is prepared first, so its checkmarks match the current options.
        ''' </summary>
        Private Sub AnzeigemenueOeffnen()
            Dim ShowAt As New Point(LayoutMain.Width - LayoutMain.LogicalToDeviceUnits(20), LayoutMain.LogicalToDeviceUnits(24))
            ContextMenu_Vorbereiten()
            _ContextMenu_Allgemein.ShowPopup(LayoutMain, ShowAt)
        End Sub

        ''' <summary>
        ''' Each field entry's checkmark mirrors its option flag. The copy entry and its separator
        ''' appear only when AppType ranks above Home. Lock entries need a stored record (non-blank
        ''' GUID_Daten), AllowLockItems and the eEditLockStatus right. _IsLocked then picks which of
        ''' Enable or Disable is shown, so at most one appears.
        ''' </summary>
        Private Sub ContextMenu_Vorbereiten()

            _Menue.HakenSetzen(cMenu_Allgemein_Fields_Bestimmer, Optionen.ViewControlSettingsGroup.IsBestimmer)                    'Menüeinträge je nach Einstellungen
            _Menue.HakenSetzen(cMenu_Allgemein_Fields_Sammlung, Optionen.ViewControlSettingsGroup.IsSammlung)
            _Menue.HakenSetzen(cMenu_Art_Fields_Allochthonie, Optionen.ViewControlSettingsGroup.IsAllochthonie)
            _Menue.HakenSetzen(cMenu_Art_Fields_AnzahlBNB, Optionen.ViewControlSettingsGroup.IsAnzahlBluehend)
            _Menue.HakenSetzen(cMenu_Art_Fields_AnzahlMW, Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich)
            _Menue.HakenSetzen(cMenu_Art_Fields_Details, Optionen.ViewControlSettingsGroup.IsAnzahlDetails)
            _Menue.HakenSetzen(cMenu_Art_Fields_Einheit, Optionen.ViewControlSettingsGroup.IsEinheit)
            _Menue.HakenSetzen(cMenu_Art_Fields_Nachweissicherheit, Optionen.ViewControlSettingsGroup.IsNachweissicherheit)
            _Menue.HakenSetzen(cMenu_Art_Fields_Qualitaet, Optionen.ViewControlSettingsGroup.IsQualitaet)
            _Menue.HakenSetzen(cMenu_Art_Fields_Nachweistyp, Optionen.ViewControlSettingsGroup.IsNachweistyp)
            _Menue.HakenSetzen(cMenu_Art_Fields_Verhalten, Optionen.ViewControlSettingsGroup.IsVerhalten)
            _Menue.HakenSetzen(cMenu_Art_Fields_Reproduktion, Optionen.ViewControlSettingsGroup.IsReproduktion)
            _Menue.HakenSetzen(cMenu_Art_Fields_Anzahl, Optionen.ViewControlSettingsGroup.IsAnzahl)
            _Menue.HakenSetzen(cMenu_Art_Fields_Alter, Optionen.ViewControlSettingsGroup.IsAlter)
            _Menue.HakenSetzen(cMenu_Art_Fields_Substrat, Optionen.ViewControlSettingsGroup.IsSubstrat)
            _Menue.HakenSetzen(cMenu_Art_Fields_Substratzustand, Optionen.ViewControlSettingsGroup.IsSubstratzustand)
            _Menue.HakenSetzen(cMenu_Art_Fields_Deckung, Optionen.ViewControlSettingsGroup.IsDeckung)
            _Menue.HakenSetzen(cMenu_Art_Fields_Traegerbaum, Optionen.ViewControlSettingsGroup.IsTraegerbaum)

            _Menue.Eintrag(cMenu_Allgemein_Copy).Visible = (_App.Version.AppType > BaseClasses.clsEnums.eAppType.Home)
            _Menue.TrennerZeigen(cMenu_Allgemein_CopySeperator, (_App.Version.AppType > BaseClasses.clsEnums.eAppType.Home))

            If GUID_Daten.Trim <> "" Then
                Dim bShowLockItems As Boolean = _App.UserRights.AllowLockItems And _App.User.HasRights(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserRights.eEditLockStatus, "")
                _Menue.TrennerZeigen(cMenu_Allgemein_Lock_Splitter, bShowLockItems)
                _Menue.Eintrag(cMenu_Allgemein_Lock_Enable).Visible = bShowLockItems And Not _IsLocked
                _Menue.Eintrag(cMenu_Allgemein_Lock_Disable).Visible = bShowLockItems And _IsLocked
            Else
                _Menue.Eintrag(cMenu_Allgemein_Lock_Disable).Visible = False
                _Menue.Eintrag(cMenu_Allgemein_Lock_Enable).Visible = False
                _Menue.TrennerZeigen(cMenu_Allgemein_Lock_Splitter, False)
            End If

        End Sub

        Private Sub ArtSuchen()
            ' Goes through Menu_Clicked with the SearchArt constant as a string, so the same code
            ' runs as when the menu entry is clicked.
            Menu_Clicked(Nothing, Nothing, CStr(cMenu_Art_SearchArt))
        End Sub

        Private Sub txtBemerkung_GotFocus(sender As Object, e As EventArgs) Handles txtBemerkung.GotFocus

        End Sub

        Private Sub txtBemerkung_LostFocus(sender As Object, e As EventArgs) Handles txtBemerkung.LostFocus

        End Sub

        ''' <summary>
        ''' Copies the current text into the memo's Tag on every change; a sender that is not a
        ''' MemoEdit is ignored.
        ''' </summary>
        Private Sub txtBemerkung_TextChanged(sender As Object, e As EventArgs) Handles txtBemerkung.TextChanged
            Dim oMemoEdit As MemoEdit = TryCast(sender, MemoEdit)
            If oMemoEdit Is Nothing Then Exit Sub

            oMemoEdit.Tag = oMemoEdit.Text
        End Sub

        ''' <summary>
        ''' Runs only with AllowLockItems and the eEditLockStatus right. Pending edits are stored
        ''' first; if that fails, the error is shown and the lock status stays unchanged. The new
        ''' status is the opposite of IsLocked.
        ''' </summary>
        Private Sub AenderungsschutzUmschalten()
            If _App.UserRights.AllowLockItems And _App.User.HasRights(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserRights.eEditLockStatus, "") Then
                Dim ErrorMessage As String = ""
                If Not StoreData(False, ErrorMessage) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten konnten nicht gespeichert werden", ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                SetNewLockStatus(Not IsLocked)
                RefreshEnabled()
            End If
        End Sub

        ''' <summary>
        ''' Rights and a non-blank GUID_Daten are checked again here; without them the method exits
        ''' silently. True opens frmEditLockStatus for this record's GUID, and False asks for a
        ''' Yes/No confirmation and deletes the lock item. The wait cursor is set for the duration,
        ''' and every exit path resets it.
        ''' </summary>
        Private Sub SetNewLockStatus(ByVal NewStatus As Boolean)
            If Beobachtung.GUID_Daten.Trim = "" Then Exit Sub
            If Not _App.UserRights.AllowLockItems Then Exit Sub
            If Not _App.User.HasRights(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserRights.eEditLockStatus, "") Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            If NewStatus Then
                Using FormEditLockStatus As New frmEditLockStatus
                    With FormEditLockStatus
                        .Application = _App
                        .ID_Entity = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eLockEntity.Beobachtungen
                        .GUIDs_Clear()
                        .GUID_Add(Beobachtung.GUID_Daten)
                        ' Any result other than OK cancels the change. The cursor is reset here
                        ' because Exit Sub skips the reset at the end.
                        If .ShowDialog(Me) <> DialogResult.OK Then
                            Me.UseWaitCursor = False
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End With
                End Using
            Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz ausschalten?", "Möchten Sie den Änderungsschutz für diesen Datensatz wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                _App.NetObjects.LockItems.Item_Delete(Beobachtung.GUID_Daten)
            End If
            ' RefreshData runs only after the lock was set or removed; both cancel paths return
            ' earlier.
            RefreshData(False)

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Sub

        Private Sub frmEditGruppenbeobachtung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            ' CloseCombos runs before the form closes. DoEvents then lets the message queue be
            ' processed while the form still exists.
            CloseCombos()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Ctrl+Enter, Ctrl+O and Ctrl+S all trigger the OK footer action; the same keys pressed
        ''' without Control do nothing here.
        ''' </summary>
        Private Sub frmEditGruppenbeobachtung_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter, Keys.O, Keys.S
                    If e.Control Then
                        FormFooter_OKButtonClick()
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Exits without loading when BeobachtungGroupBasis is Nothing. Otherwise it loads the data
        ''' and sets focus: txtBestimmer when that field is enabled, txtArtExtended when the Art is
        ''' a Negativnachweis or NichtKartiert, and txtArt in all other cases. A Dummy Art is not
        ''' tested here, so it gets the txtArt focus.
        ''' </summary>
        Private Sub frmEditGruppenbeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            Dim mSetFocus As Boolean = False
            Dim ID_Art_String As String
            Dim ID_Art As Integer

            If BeobachtungGroupBasis Is Nothing Then Exit Sub
            LoadData(False)
            If Optionen.ViewControlSettingsGroup.IsBestimmer Then
                txtBestimmer.Focus()
            Else
                ID_Art_String = Werttext(txtArt).Trim
                If IsNumber(ID_Art_String) Then
                    ID_Art = CType(ID_Art_String, Integer)
                    If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then mSetFocus = True
                    If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then mSetFocus = True
                End If
                If mSetFocus Then
                    txtArtExtended.Focus()
                Else
                    txtArt.Focus()
                End If
            End If

        End Sub

    End Class
End Namespace
