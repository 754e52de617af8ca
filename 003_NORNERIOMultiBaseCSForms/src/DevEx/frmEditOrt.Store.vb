' Saves the location being edited in this form. Store returns early when there is no location
' object, the name is empty, or an existing record is unchanged. For GIS users whose location has
' locked child observations, it first asks for confirmation and temporarily disables those locks.
' It then copies control values into _Ort, persists it, links any copy source, writes detail
' entries keyed by number, reloads the details control and raises Ort_AddNew or Ort_Edit. The
' Copied_Ort_Unlocked flag makes sure the lock list is re-enabled and cleared on both the failure
' exit and the success path.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class frmEditOrt
  Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Private Member"

'------------------------------------------------------------
'Objekte
'------------------------------------------------------------
'------------------------------------------------------------
'Variablen
'------------------------------------------------------------

#End Region

#Region "Events"

#End Region

#Region "Controls"

#Region " Windows Form Designer generated code "
#End Region

#End Region


#Region "Store"

  ''' <summary>
  ''' Ort in Datenbank speichern und archivieren
  ''' </summary>
  ''' <remarks></remarks>
Private Sub Store(Optional ReloadDetails As Boolean = True)

  ' Without a location object there is nothing to copy into or store, so the method ends before
  ' touching any control.
  If Ort Is Nothing Then Exit Sub
  ' This is called before any control value below is read.
  CloseCombos()

  ' An empty or whitespace-only name ends the method silently: no message is shown and nothing is
  ' stored.
  If txtOrtsbezeichnung.Value.Trim = "" Then Exit Sub

  ' The flag is set only after observation locks were disabled below, so both the failure exit and
  ' the normal end can re-enable exactly that lock list.
  Dim NewOrtID As Boolean
  Dim Copied_Ort_Unlocked As Boolean = False
  Dim Copied_Ort As clsOrt = Nothing

  ' A blank GUID or the Guid.Empty string marks a record that has never been stored.
  If Ort.GUID_Ort.Trim = "" OrElse Ort.GUID_Ort.Trim = System.Guid.Empty.ToString Then NewOrtID = True

  'Daten wurden geändert?
  Dim HasChanged As Boolean

  ' A new record always counts as changed, so HasChanges is consulted only for existing records.
  If NewOrtID Then
    HasChanged = True
  Else
    HasChanged = HasChanges()
  End If

  'Wenn keine Änderungen und kein neuer Datensatz, Formular ohne Speichern schliessen
  If Not HasChanged Then

    'Wenn kein neuer Datensatz, Gebiete_Details neu laden
    If Not NewOrtID Then
      ' For an unchanged existing record, the grid is refreshed with False rather than the True
      ' used after a real save, and Ort_Edit still fires so listeners receive the object.
      Gebiete_Details.RefreshGrid(False)
      RaiseEvent Ort_Edit(Ort)
    End If
    Exit Sub

  End If

  'Prüfen, ob gesperrte Untergeordnete Ressourcen bestehen. 
  If _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) Then
    ' Only the GisUser group gets the prompt; for other groups the locked-child check has no
    ' effect and saving continues with locks untouched.
    If _App.User.UserGroup = clsEnums.eUserGroup.GisUser Then
      'Nachfragen, ob die Beobachtungen trotzdem gespeichert werden sollen
      If ZeigeMeldung(Nothing, "Beobachtungen mit Änderungsschutz", "Diesem Ort sind Beobachtungen mit einen Änderungsschutz zugeordnet. Die Änderungen an diesem Ort müssten jedoch an diese Beobachtungen übertragen werden." & vbNewLine & vbNewLine & "Möchten Sie die Änderungen an diesem Ort speichern?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
      ' The Locks list is cleared first, so that only this location's observations are collected
      ' and disabled; a No answer leaves the locks as they were.
      _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Locks)
      _App.NetObjects.LockItems.Add_GUIDs_By_Parent(clsEnums.eLockEntity.Beobachtungen, _GUID_Ort)
      _App.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.Locks, False)
      Copied_Ort_Unlocked = True
    End If
  End If

  ' Values are only copied into the object here; nothing reaches the database until _Ort.Store
  ' further down.
  With _Ort

    'Geometrie aktualisieren
    If Not _NewGeometry Is Nothing Then
      ' The new geometry is applied before the X/Y pair. The pair is applied only if at least one
      ' value is non-zero; for example, _NewX=0 and _NewY=7.5 still updates the coordinates, while
      ' (0,0) means no change.
      .SetNewGeometry(_NewGeometry, 4326, True)
    End If

    'X/Y Werte aktualisieren
    If _NewX <> 0 OrElse _NewY <> 0 Then
      .SetNewOrtWGS84(_NewX, _NewY, Nothing)
    End If

    'Daten in Objekt kopieren
    .Ortsbezeichnung = txtOrtsbezeichnung.Value.Trim
    ' Hidden fields are skipped, so the object keeps its existing value for any field this form
    ' does not show.
    If txtSynonyme.Visible Then .Synonyme = txtSynonyme.Value.Trim
    .Bemerkung = txtBemerkung.Value.Trim
    If txtNummer.Visible Then .Nummer = txtNummer.Value.Trim
    .ID_Toleranz = CInt(Wert(txtToleranz))
    .ID_Qualitaet = CInt(Wert(txtQualitaet))
    If txtRegion.Visible Then .Region = Wert(txtRegion)
    If txtBiotop.Visible Then .Biotop = Wert(txtBiotop)
    If txtHoehe.Visible Then
      ' Non-numeric text clears the height: "350" stores 350, while "" or "12a" stores Nothing.
      If IsNumber(txtHoehe.Value.Trim) Then
        .Hoehe = CInt(txtHoehe.Value.Trim)
      Else
        .Hoehe = Nothing
      End If
    End If

    ' The extra-data fields are written only once their section has been loaded, so controls of a
    ' section that was never loaded are not copied over the object's values.
    If _DataLoaded_WeitereDaten Then

      If txtBetreuer.Visible Then
        ' A selection equal to the Guid.Empty string is stored as an empty GUID, meaning no person
        ' is assigned; the same rule is used for Paechter, Eigentuemer and Bearbeiter.
        If Wert(txtBetreuer) = System.Guid.Empty.ToString Then
          .GUID_Betreuer = ""
        Else
          .GUID_Betreuer = Wert(txtBetreuer)
        End If
      End If
      If txtPaechter.Visible Then
        If Wert(txtPaechter) = System.Guid.Empty.ToString Then
          .GUID_Paechter = ""
        Else
          .GUID_Paechter = Wert(txtPaechter)
        End If
      End If
      If txtEigentuemer.Visible Then
        If Wert(txtEigentuemer) = System.Guid.Empty.ToString Then
          .GUID_Eigentuemer = ""
        Else
          .GUID_Eigentuemer = Wert(txtEigentuemer)
        End If
      End If

      If txtKastennummer.Visible Then
        ' As with Hoehe, a non-numeric box number stores Nothing.
        If IsNumber(txtKastennummer.Value) Then
          .KastenNummer = CInt(txtKastennummer.Value)
        Else
          .KastenNummer = Nothing
        End If
      End If

      If txtGueltigAb.Visible Then .Gueltig_Ab = DatumWert(txtGueltigAb)
      If txtGueltigBis.Visible Then .Gueltig_Bis = DatumWert(txtGueltigBis)

      If txtGewaesser.Visible Then .Gewaesser = Wert(txtGewaesser)
      If txtLandschaftstyp.Visible Then
        ' Unlike Hoehe, a non-numeric selection here leaves the previous ID on the object
        ' unchanged.
        If IsNumber(Wert(txtLandschaftstyp)) Then .ID_Landschaftstyp = CInt(Wert(txtLandschaftstyp))
      End If
      If txtGewaessertyp.Visible Then
        If IsNumber(Wert(txtGewaessertyp)) Then .ID_Gewaessertyp = CInt(Wert(txtGewaessertyp))
      End If
      If txtKastentyp.Visible Then
        If IsNumber(Wert(txtKastentyp)) Then .ID_Kastentyp = CInt(Wert(txtKastentyp))
      End If

      If txtOrtsstatus.Visible Then
        If IsNumber(Wert(txtOrtsstatus)) Then .ID_Status = CInt(Wert(txtOrtsstatus))
      End If

      If txtBiberrevierdetail.Visible Then
        If IsNumber(Wert(txtBiberrevierdetail)) Then .ID_Biberrevierdetail = CInt(Wert(txtBiberrevierdetail))
      End If

      If txtSynchronisation.Visible Then
        ' The trimmed text goes through CBool, so it must be a Boolean or numeric string.
        .Flag_Service = CBool(Wert(txtSynchronisation).Trim)
      End If
      If txtEinzugsgebiet.Visible Then
        If IsNumber(Wert(txtEinzugsgebiet)) Then .ID_Einzugsgebiet = CInt(Wert(txtEinzugsgebiet))
      End If
      If txtNaturraum.Visible Then
        If IsNumber(Wert(txtNaturraum)) Then .ID_Naturraum = CInt(Wert(txtNaturraum))
      End If

      If txtSchutzwuerdigkeit.Visible Then
        .Flag_Schutzwuerdigkeit = CBool(Wert(txtSchutzwuerdigkeit).Trim)
      End If

    End If

    ' Habitat fields are written only when the view option is on and the habitat section was
    ' loaded; both conditions gate the detail entries further down as well.
    If Application.Optionen.ViewSettings.IsShowGebieteHabitat Then

      If _DataLoaded_Habitatdaten Then

        .ID_Art_Habitat = CInt(txtArt.Tag)

        If Wert(txtBearbeiter) = System.Guid.Empty.ToString Then
          .GUID_Bearbeiter = ""
        Else
          .GUID_Bearbeiter = Wert(txtBearbeiter)
        End If

      End If

    End If

    If Application.Optionen.ViewSettings.IsShowGebieteFFH Then

      ' The FFH monitoring fields follow the same double gate of view option plus loaded flag.
      If _DataLoaded_FFHMonitoring Then

        'Ort-FFH-Monitoring
        .ID_Ort_FFH_BfN = txtIDOrtFFHBFN.Value.Trim
        .ID_Ort_FFH_Land = txtIDOrtFFHLand.Value.Trim
        .ID_Art_FFH_BfN = CInt(Wert(txtIDArtFFHBFN))       'ID_Art_FFH_BfN
        .ID_LRT_FFH_BfN = CInt(Wert(txtIDLRTFFHBFN))       'ID_LRT_FFH_BfN
        .ID_LageFFHGebiet = CInt(Wert(txtLageFFHGebiet))         'ID_LageFFHGebiet

        .Flag_FFHZeitraum_3 = chkFFHZeitraum3.Checked
        .Flag_FFHZeitraum_4 = chkFFHZeitraum4.Checked
        .Flag_FFHZeitraum_5 = chkFFHZeitraum5.Checked
        .Flag_FFHZeitraum_6 = chkFFHZeitraum6.Checked
        .Flag_FFHZeitraum_7 = chkFFHZeitraum7.Checked

      End If

    End If

    'Werte aus der Datenbank löschen
    If _DeleteCoords Then             'X/Y Werte löschen
      .DeleteGeometry(True)
    ElseIf _DeleteGeometry Then    'Geometrie löschen
      .DeleteGeometry(False)
    End If

    'Wenn GUID_Ort_Copy ausgefüllt ist, muss Origin eingetragen werden.
    If _GUID_Ort_Copy.Trim <> "" Then
      .GUID_Ort_Original = _GUID_Ort_Copy
    End If

  End With

  Select Case _App.Version.AppEdition
    Case clsEnums.eAppEdition.AppBird
      ' In the AppBird edition, with the edit right, type 29 is added unless 28 or 29 is already
      ' mapped, so the mapping never receives a duplicate 29.
      If _App.UserRights.AllowEditBirdBaseOrte = True Then
        With _Ort
          If Not .Mapping_Ortstypen.Contains(28) AndAlso Not .Mapping_Ortstypen.Contains(29) Then .Mapping_ID_Ortstyp_Add(29)
        End With
      End If
  End Select

  ' If the store fails, the user is told, any locks disabled above are restored, and the method
  ' exits before detail entries, events or the copy source are touched.
  If Not _Ort.Store(False) Then
    ZeigeMeldung(Nothing, "Ortsdaten nicht gespeichert", "Die Ortsdaten konnten nicht gespeichert werden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
    If Copied_Ort_Unlocked Then
      _App.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Locks, False)
      _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Locks)
    End If
    Exit Sub
  End If

  'Copied Ort entsperren, neu sperren, beschreiben und speichern. 
  If _GUID_Ort_Copy.Trim <> "" Then

    ' This step runs only after a successful store, because _Ort.GUID_Ort is written into the
    ' source as the back-link. The source's lock is lifted for its own store and then set again,
    ' after which the geometry details are copied from the source to this location.
    _App.NetObjects.LockItems.Item_Disable_Lock(_GUID_Ort_Copy)

    Copied_Ort = New clsOrt(_App, _GUID_Ort_Copy, False)
    Copied_Ort.GUID_Ort_Copy = _Ort.GUID_Ort
    Copied_Ort.Store(False)

    _App.NetObjects.LockItems.Item_Enable_Lock(_GUID_Ort_Copy)

    Functions.Copy_tblGeometrieDetails(_App, _GUID_Ort_Copy, _Ort.GUID_Ort)

  End If

  'Bei neuen Datensätzen _GUID_Ort füllen
  If NewOrtID Then _GUID_Ort = _Ort.GUID_Ort

  If Application.Optionen.ViewSettings.IsShowGebieteHabitat Then

    If _DataLoaded_Habitatdaten Then

      ' Every detail below is added when its field has a value and deleted when it is empty or
      ' non-numeric, so clearing a field removes the stored entry. Text details pass their text
      ' with 0, and list selections pass "" with the numeric ID.
      If txtHerkunftsbezeichnung.Value.Trim <> "" Then
        _Ort.Details.Add(120, txtHerkunftsbezeichnung.Value.Trim, 0)
      Else
        _Ort.Details.Delete(120)
      End If
      If DatumWert(txtDatum).HasValue Then
        _Ort.Details.Add(119, DatumText(txtDatum), 0)
      Else
        _Ort.Details.Delete(119)
      End If

      If IsNumber(Wert(txtPflanzengesellschaft)) Then
        _Ort.Details.Add(118, "", CInt(Wert(txtPflanzengesellschaft)))
      Else
        _Ort.Details.Delete(118)
      End If
      If txtPflanzengesellschaftSonstige.Value.Trim <> "" Then
        _Ort.Details.Add(117, txtPflanzengesellschaftSonstige.Value.Trim, 0)
      Else
        _Ort.Details.Delete(117)
      End If
      If IsNumber(Wert(txtWasserhaushalt)) Then
        _Ort.Details.Add(116, "", CInt(Wert(txtWasserhaushalt)))
      Else
        _Ort.Details.Delete(116)
      End If

      If IsNumber(Wert(txtLichtverhaeltnisse)) Then
        _Ort.Details.Add(115, "", CInt(Wert(txtLichtverhaeltnisse)))
      Else
        _Ort.Details.Delete(115)
      End If
      If txtAusgangsgestein.Value.Trim <> "" Then
        _Ort.Details.Add(114, txtAusgangsgestein.Value.Trim, 0)
      Else
        _Ort.Details.Delete(114)
      End If
      If IsNumber(Wert(txtNutzung)) Then
        _Ort.Details.Add(113, "", CInt(Wert(txtNutzung)))
      Else
        _Ort.Details.Delete(113)
      End If
      If IsNumber(Wert(txtNutzungIntensitaet)) Then
        _Ort.Details.Add(112, "", CInt(Wert(txtNutzungIntensitaet)))
      Else
        _Ort.Details.Delete(112)
      End If
      If txtNutzungBemerkung.Value.Trim <> "" Then
        _Ort.Details.Add(111, txtNutzungBemerkung.Value.Trim, 0)
      Else
        _Ort.Details.Delete(111)
      End If

      If IsNumber(Wert(txtVerteilungDerArt)) Then
        _Ort.Details.Add(110, "", CInt(Wert(txtVerteilungDerArt)))
      Else
        _Ort.Details.Delete(110)
      End If
      If IsNumber(Wert(txtExposition)) Then
        _Ort.Details.Add(109, "", CInt(Wert(txtExposition)))
      Else
        _Ort.Details.Delete(109)
      End If
      ' The inclination is stored as text, but only when it is numeric; any other input deletes
      ' the entry.
      If IsNumber(txtInklination.Value.Trim) Then
        _Ort.Details.Add(108, txtInklination.Value.Trim, 0)
      Else
        _Ort.Details.Delete(108)
      End If
      If txtLagebeschreibung.Value.Trim <> "" Then
        _Ort.Details.Add(107, txtLagebeschreibung.Value.Trim, 0)
      Else
        _Ort.Details.Delete(107)
      End If
      If IsNumber(Wert(txtBeeintraechtigung).Trim) Then
        _Ort.Details.Add(106, Wert(txtBeeintraechtigung).Trim, 0)
      Else
        _Ort.Details.Delete(106)
      End If
      If txtGefaehrdungSonstige.Value.Trim <> "" Then
        _Ort.Details.Add(103, txtGefaehrdungSonstige.Value.Trim, 0)
      Else
        _Ort.Details.Delete(103)
      End If

    End If

  End If

  If Application.Optionen.ViewSettings.IsShowGebieteFFH Then

    If _DataLoaded_FFHMonitoring Then

      ' A selection of "0" deletes the entry; any other value is stored as text. For example, "2"
      ' adds key 42 with text "2".
      If Wert(txtBundesmonitoring).Trim = "0" Then
        _Ort.Details.Delete(42)
      Else
        _Ort.Details.Add(42, Wert(txtBundesmonitoring).Trim, 0)
      End If
      If Wert(txtLandesmonitoring).Trim = "0" Then
        _Ort.Details.Delete(43)
      Else
        _Ort.Details.Add(43, Wert(txtLandesmonitoring).Trim, 0)
      End If
      If Wert(txtErloschen).Trim = "0" Then
        _Ort.Details.Delete(87)
      Else
        _Ort.Details.Add(87, Wert(txtErloschen).Trim, 0)
      End If
      If DatumText(txtErsatzzeitpunkt).Trim <> "" Then
        _Ort.Details.Add(88, DatumText(txtErsatzzeitpunkt).Trim, 0)
      Else
        _Ort.Details.Delete(88)
      End If
      If txtKennungErsatzflaeche.Value.Trim <> "" Then
        _Ort.Details.Add(85, txtKennungErsatzflaeche.Value.Trim, 0)
      Else
        _Ort.Details.Delete(85)
      End If
      If txtKennungUrsprungsflaeche.Value.Trim <> "" Then
        _Ort.Details.Add(124, txtKennungUrsprungsflaeche.Value.Trim, 0)
      Else
        _Ort.Details.Delete(124)
      End If

      If Wert(txtVerlustgruende).Trim = "0" Then
        _Ort.Details.Delete(123)
      Else
        ' This selection is stored as a number, not as text like the three monitoring flags above.
        _Ort.Details.Add(123, "", CInt(Wert(txtVerlustgruende).Trim))
      End If
      If txtZusatzinfosVerlust.Value.Trim <> "" Then
        _Ort.Details.Add(84, txtZusatzinfosVerlust.Value.Trim, 0)
      Else
        _Ort.Details.Delete(84)
      End If
      If DatumText(txtVerlustzeitpunkt).Trim <> "" Then
        _Ort.Details.Add(86, DatumText(txtVerlustzeitpunkt).Trim, 0)
      Else
        _Ort.Details.Delete(86)
      End If

      'Temporäre ID_Ort_FFH_BfN Wert anhängen 
      If _TempEditIDOrtFFHBFN.Trim <> "" Then
        ' The temporary ID is appended to the existing text: "A" plus temp "B" gives "A; B", and
        ' an empty existing value gives just "B".
        Dim Wert As String = _Ort.Details.GetWertText(125)
        If Wert.Trim <> "" Then Wert &= "; "
        Wert &= _TempEditIDOrtFFHBFN
        _Ort.Details.Add(125, Wert, 0)
      End If

      If txtFlaechengroesse.Value.Trim <> "" Then
        _Ort.Details.Add(126, txtFlaechengroesse.Value.Trim, 0)
      Else
        _Ort.Details.Delete(126)
      End If
      If txtFlaechengroesseUF.Value.Trim <> "" Then
        _Ort.Details.Add(127, txtFlaechengroesseUF.Value.Trim, 0)
      Else
        _Ort.Details.Delete(127)
      End If
      If txtLagebeschreibungFFH.Value.Trim <> "" Then
        _Ort.Details.Add(128, txtLagebeschreibungFFH.Value.Trim, 0)
      Else
        _Ort.Details.Delete(128)
      End If
      If txtMonitoringProjekt.Value.Trim <> "" Then
        _Ort.Details.Add(130, txtMonitoringProjekt.Value.Trim, 0)
      Else
        _Ort.Details.Delete(130)
      End If

    End If

  End If

  ' The details control is reconfigured and reloaded with the stored object, so it shows the saved
  ' state.
  Gebiete_Details.Map_StatusBarVisible = False
  Gebiete_Details.Map_ToolBarVisible = True

  Gebiete_Details.RegistryType = "OrtBearbeiten"
  Gebiete_Details.LoadOrt(_Ort)

  'Speichern im Details-Control über eigenes Refresh bzw. im EditEvent abfangen
  Gebiete_Details.RefreshGrid(True)

  ' The event follows the state at entry, so a record stored for the first time raises Ort_AddNew
  ' exactly once.
  If NewOrtID Then
    RaiseEvent Ort_AddNew(_Ort)
  Else
    RaiseEvent Ort_Edit(_Ort)
  End If

  'ComboBoxen aktuallisieren
  If txtRegion.Visible Then FuelleRegion(Wert(txtRegion))
  If txtGewaesser.Visible Then FuelleGewaesser(Wert(txtGewaesser))

  Me.Text = "Ort bearbeiten"
  ' A new record gets a second grid refresh, but only when ReloadDetails is True.
  If NewOrtID AndAlso ReloadDetails Then Gebiete_Details.RefreshGrid(True)

  'Daten in ComboBoxen aktuallisieren. 
  _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Orte_NoParents)
  _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachtungen)

  ' Edition-specific datasets are refreshed only for locations of that kind.
  If Ort.IsBatBaseOrt Then
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Besitz_Eigentuemer)
  End If
  If Ort.IsBirdBaseOrt Then
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Art)
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ortstyp)
  End If

  ' On success the disabled observation locks are re-enabled and the list is cleared, mirroring
  ' the failure exit.
  If Copied_Ort_Unlocked Then
    _App.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Locks, False)
    _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Locks)
  End If

  ' The FFH error check is skipped when the caller passes ReloadDetails = False.
  If ReloadDetails Then RefreshData_FFHMonitoring_Errors(Ort.GUID_Ort)

  ' Buttons are refreshed last, once the GUID and all data reflect the saved state.
  RefreshButtons()

End Sub

#End Region


End Class
End Namespace
