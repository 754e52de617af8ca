#Region "Imports"


Imports DevExpress

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

#End Region

Partial Public Class Monitoring
  Inherits UserControl

  ''' <summary>
  ''' This toggles one field's visibility flag for the Wolf or Fischotter view, chosen by the menu
  ''' constant. Values outside those cases fall through to Case Else and change no flag, but the
  ''' options are still stored and the design refreshed.
  ''' </summary>
  Public Sub ChangeFieldsVisible(ByVal nField As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants)
    ' Wolf
    Select Case nField
      Case 30207
        Optionen.ViewControlSettingsWolf.IsWeitereBeobachter = Not Optionen.ViewControlSettingsWolf.IsWeitereBeobachter
      Case 30201
        Optionen.ViewControlSettingsWolf.IsBestimmer = Not Optionen.ViewControlSettingsWolf.IsBestimmer
      Case 30202
        Optionen.ViewControlSettingsWolf.IsSammlung = Not Optionen.ViewControlSettingsWolf.IsSammlung
      Case 30203
        Optionen.ViewControlSettingsWolf.IsQuelle = Not Optionen.ViewControlSettingsWolf.IsQuelle
      Case 30204
        Optionen.ViewControlSettingsWolf.IsHerkunft = Not Optionen.ViewControlSettingsWolf.IsHerkunft
      Case 30205
        Optionen.ViewControlSettingsWolf.IsHerausgabe = Not Optionen.ViewControlSettingsWolf.IsHerausgabe
      Case 30206
        Optionen.ViewControlSettingsWolf.IsVerwendung = Not Optionen.ViewControlSettingsWolf.IsVerwendung
      Case 30208
        Optionen.ViewControlSettingsWolf.IsKoordinaten = Not Optionen.ViewControlSettingsWolf.IsKoordinaten
      Case 30209
        Optionen.ViewControlSettingsWolf.IsTerritorium = Not Optionen.ViewControlSettingsWolf.IsTerritorium
      Case 30212
        Optionen.ViewControlSettingsWolf.IsAktenzeichen = Not Optionen.ViewControlSettingsWolf.IsAktenzeichen
      Case 30210
        Optionen.ViewControlSettingsWolf.IsShapeInformationen = Not Optionen.ViewControlSettingsWolf.IsShapeInformationen
      Case 30211
        Optionen.ViewControlSettingsWolf.IsQualitaet = Not Optionen.ViewControlSettingsWolf.IsQualitaet

      ' Fischotter
      Case 30251
        Optionen.ViewControlSettingsFischotter.IsBestimmer = Not Optionen.ViewControlSettingsFischotter.IsBestimmer
      Case 30252
        Optionen.ViewControlSettingsFischotter.IsSammlung = Not Optionen.ViewControlSettingsFischotter.IsSammlung
      Case 30253
        Optionen.ViewControlSettingsFischotter.IsQuelle = Not Optionen.ViewControlSettingsFischotter.IsQuelle
      Case 30254
        Optionen.ViewControlSettingsFischotter.IsHerkunft = Not Optionen.ViewControlSettingsFischotter.IsHerkunft
      Case 30255
        Optionen.ViewControlSettingsFischotter.IsHerausgabe = Not Optionen.ViewControlSettingsFischotter.IsHerausgabe
      Case 30256
        Optionen.ViewControlSettingsFischotter.IsVerwendung = Not Optionen.ViewControlSettingsFischotter.IsVerwendung
      Case 30258
        Optionen.ViewControlSettingsFischotter.IsKoordinaten = Not Optionen.ViewControlSettingsFischotter.IsKoordinaten
      Case 30259
        Optionen.ViewControlSettingsFischotter.IsShapeInformationen = Not Optionen.ViewControlSettingsFischotter.IsShapeInformationen
      Case 30260
        Optionen.ViewControlSettingsFischotter.IsQualitaet = Not Optionen.ViewControlSettingsFischotter.IsQualitaet
      Case 30257
        Optionen.ViewControlSettingsFischotter.IsWeitereBeobachter = Not Optionen.ViewControlSettingsFischotter.IsWeitereBeobachter
      Case Else
    End Select

    ' Options are stored after every call, including unmatched values that changed nothing.
    Optionen.Store()

    RefreshDesign()

    ' Only the Wolf shape-information toggle (30210) reloads the find-point data, and only when
    ' it has just been switched on. Turning it off, or toggling the Fischotter one (30259),
    ' reloads nothing.
    Select Case nField
      Case 30210
        If Optionen.ViewControlSettingsWolf.IsShapeInformationen Then RefreshDataFundpunkt()
    End Select
  End Sub

  ''' <summary>
  ''' sTag allows the handler to be called directly with a command ID instead of a menu item.
  ''' </summary>
  Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
    Dim nID As Object = Nothing
    Dim Menu As ToolStripMenuItem
    Dim Action As String = ""

    CloseCombos()

    ' A non-blank sTag takes priority over the sender. Otherwise the command ID comes from the
    ' Tag of the clicked ToolStripMenuItem. If IsNumber rejects either source, the method
    ' returns without doing anything.
    If sTag.Trim() = "" Then
      Menu = TryCast(sender, ToolStripMenuItem)
      If Not Menu Is Nothing Then nID = Menu.Tag
      If Not IsNumber(nID) Then Return
    Else
      If Not IsNumber(sTag) Then Return
      nID = sTag
    End If

    ' This handles pending window messages before the command runs. Other events, including
    ' another click on this menu, can be processed at this point.
    System.Windows.Forms.Application.DoEvents()

    ' Navigate receives the current location GUID only while IsPreserveOrt is set. Otherwise
    ' Action stays an empty string.
    If IsPreserveOrt Then Action = GUID_Ort

    ' nID may be a string from sTag or whatever object the menu Tag holds. CInt converts either
    ' form before matching.
    Select Case CInt(nID)
      Case clsEnums.eAddInType.Wolf
        Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Wolf, Action)
      Case clsEnums.eAddInType.Wildkatze
        Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.WildKatze, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallSpitzmaus
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Spitzmaus, Action)
      Case clsEnums.eAddInType.Feldhamster
        Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Feldhamster, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallBaumkataster
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Baumkataster, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallErhebungsbogenAmphibien
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Amphibien, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallBiotopkartierung
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.Biotopkartierung, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallCustomMonitoring
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.CustomMonitoring, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallCustomSpecies
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.CustomSpecies, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallXTestAddin
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.XTestAddin, Action)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.CallFMoosbeobachtung
        ' set aside: Navigate(clsEnums.eNavigation.NewItem, clsEnums.eAddInType.FMoosbeobachtung, Action)
        '---------------------------------------------------------
      Case 1600
        AddBeobachtung(clsEnums.eAddInType.Wolf)
      Case 1000
        AddBeobachtung(clsEnums.eAddInType.WildKatze)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddSpitzmausBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.Spitzmaus)
      Case 1900
        AddBeobachtung(clsEnums.eAddInType.Feldhamster)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddBaumkatasterBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.Baumkataster)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddAmphiebenBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.Amphibien)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddBiotopkartierungBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.Biotopkartierung)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddCustomMonitoringBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.CustomMonitoring)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddCustomSpeciesBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.CustomSpecies)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddXTestAddinBeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.XTestAddin)
      ' set aside: command and add-in type of another version, issued by no menu of this page: Case mcolCommands.AddFMoosbeobachtung
        ' set aside: AddBeobachtung(clsEnums.eAddInType.FMoosbeobachtung)
        '---------------------------------------------------------
      Case eDetailModus.GMapViewer
        Me.DetailModus = eDetailModus.GMapViewer
      Case eDetailModus.GeographicItems
        Me.DetailModus = eDetailModus.GeographicItems
      Case eDetailModus.GenetikWolf
        Me.DetailModus = eDetailModus.GenetikWolf
      Case eDetailModus.AnzahlWolf
        Me.DetailModus = eDetailModus.AnzahlWolf
      Case eDetailModus.BilderUndDokumente
        Me.DetailModus = eDetailModus.BilderUndDokumente

      Case cMenu_List_DeleteItem
        ' X2_Standard löschen
        DeleteSelectedParameter_Standard()

      Case cMenu_List_Extened_DeleteItem
        ' X2_Extended löschen
        DeleteSelectedParameter_Extended()

        '---------------------------------------------------------
      Case cMenu_Allgemein_CopyGUIDBeobachter 'Beobachter

        ' The clipboard is cleared before the checks, so it ends up empty whenever nothing
        ' qualifies to be copied.
        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          ' Fischotter reads from its own panel. Every other add-in type reads from the Wolf
          ' panel.
          Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
              If Not GUID_Empty(Me.Monitoring_Fischotter_Allgemein.txtBeobachter.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Fischotter_Allgemein.txtBeobachter.Value))
              End If
            Case Else
              If Not GUID_Empty(Me.Monitoring_Wolf_Allgemein.txtBeobachter.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Wolf_Allgemein.txtBeobachter.Value))
              End If
          End Select
        End If

      Case cMenu_Allgemein_CopyGUIDBestimmer 'Bestimmer

        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
              If Not GUID_Empty(Me.Monitoring_Fischotter_Allgemein.txtBestimmer.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Fischotter_Allgemein.txtBestimmer.Value))
              End If
            Case Else
              If Not GUID_Empty(Me.Monitoring_Wolf_Allgemein.txtBestimmer.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Wolf_Allgemein.txtBestimmer.Value))
              End If
          End Select
        End If
      Case cMenu_Allgemein_CopyGUIDHerkunft ' Institution-Herkunft

        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
              If Not GUID_Empty(Me.Monitoring_Fischotter_Allgemein.txtHerkunft.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Fischotter_Allgemein.txtHerkunft.Value))
              End If
            Case Else
              If Not GUID_Empty(Me.Monitoring_Wolf_Allgemein.txtHerkunft.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Wolf_Allgemein.txtHerkunft.Value))
              End If
          End Select
        End If
      Case cMenu_Allgemein_CopyGUIDDaten ' GUID_Data
        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          If Not GUID_Empty(GUID_Daten) Then Clipboard.SetText(FormatGUID_Std(GUID_Daten))
        End If
      Case cMenu_Allgemein_CopyIDDaten ' ID_Daten
        Clipboard.Clear
        ' Unlike the GUID commands, this copies ID_Daten without an emptiness check, so a value
        ' of 0 is copied as well.
        If Not _Beobachtung Is Nothing Then Clipboard.SetText(CStr(_Beobachtung.ID_Daten))
      Case cMenu_Allgemein_CopyGUIDOrt
        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          If Not GUID_Empty(GUID_Ort) Then Clipboard.SetText(FormatGUID_Std(GUID_Ort))
        End If
      Case cMenu_Allgemein_CopyGUIDSammlung
        Clipboard.Clear
        If Not _Beobachtung Is Nothing Then
          Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
              If Not GUID_Empty(Me.Monitoring_Fischotter_Allgemein.txtSammlung.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Fischotter_Allgemein.txtSammlung.Value))
              End If
            Case Else
              If Not GUID_Empty(Me.Monitoring_Wolf_Allgemein.txtSammlung.Value) Then
                Clipboard.SetText(FormatGUID_Std(Me.Monitoring_Wolf_Allgemein.txtSammlung.Value))
              End If
          End Select
        End If
      ' These number-valued commands do not require _Beobachtung. The raw field text is copied
      ' only when IsNumber accepts it.
      Case cMenu_Allgemein_CopyIDHerausgabe
        Clipboard.Clear

        Select Case ID_AddIn
          Case clsEnums.eAddInType.Fischotter_Monitoring
            If IsNumber(Me.Monitoring_Fischotter_Allgemein.txtHerausgabe.Value) Then Clipboard.SetText(Me.Monitoring_Fischotter_Allgemein.txtHerausgabe.Value)
          Case Else
            If IsNumber(Me.Monitoring_Wolf_Allgemein.txtHerausgabe.Value) Then Clipboard.SetText(Me.Monitoring_Wolf_Allgemein.txtHerausgabe.Value)
        End Select

      Case cMenu_Allgemein_CopyIDQualitaet
        Clipboard.Clear

        Select Case ID_AddIn
          Case clsEnums.eAddInType.Fischotter_Monitoring
            If IsNumber(Me.Monitoring_Fischotter_Allgemein.txtQualitaet.Value) Then Clipboard.SetText(Me.Monitoring_Fischotter_Allgemein.txtQualitaet.Value)
          Case Else
            If IsNumber(Me.Monitoring_Wolf_Allgemein.txtQualitaet.Value) Then Clipboard.SetText(Me.Monitoring_Wolf_Allgemein.txtQualitaet.Value)
        End Select

      Case cMenu_Allgemein_CopyIDToleranz
        Clipboard.Clear

        Select Case ID_AddIn
          Case clsEnums.eAddInType.Fischotter_Monitoring
            If IsNumber(Me.Monitoring_Fischotter_Allgemein.txtToleranz.Value) Then Clipboard.SetText(Me.Monitoring_Fischotter_Allgemein.txtToleranz.Value)
          Case Else
            If IsNumber(Me.Monitoring_Wolf_Allgemein.txtToleranz.Value) Then Clipboard.SetText(Me.Monitoring_Wolf_Allgemein.txtToleranz.Value)
        End Select
      Case cMenu_Allgemein_CopyIDVerwendung
        Clipboard.Clear

        Select Case ID_AddIn
          Case clsEnums.eAddInType.Fischotter_Monitoring
            If IsNumber(Me.Monitoring_Fischotter_Allgemein.txtVerwendung.Value) Then Clipboard.SetText(Me.Monitoring_Fischotter_Allgemein.txtVerwendung.Value)
          Case Else
            If IsNumber(Me.Monitoring_Wolf_Allgemein.txtVerwendung.Value) Then Clipboard.SetText(Me.Monitoring_Wolf_Allgemein.txtVerwendung.Value)
        End Select
      ' Select Case takes the first matching branch, so these ranges are reached only when no
      ' menu constant above has the same value. 30201–30212 are Wolf field toggles and
      ' 30251–30260 are Fischotter field toggles.
      Case 30201 To 30212, 30251 To 30260
        ChangeFieldsVisible(CType(nID, clsEnums.eMenuConstants))
        '-----------------------------------------------------------------------

        '-----------------------------------------------------------------------
        ' Ort
      Case cMenu_Allgemein_SaveOrt

        ' Return leaves Menu_Clicked entirely when the sighting cannot be edited.
        If Not CanEditBeobachtung Then Return

        ' The tolerance stays 0 when the tolerance combo holds no number.
        Dim nToleranzID As Integer = 0

        Select Case ID_AddIn
          Case clsEnums.eAddInType.Fischotter_Monitoring

            If IsNumber(Me.Monitoring_Fischotter_Allgemein.txtToleranz.Value.Trim()) Then nToleranzID = CInt(Me.Monitoring_Fischotter_Allgemein.txtToleranz.Value.Trim())

          Case Else

            If IsNumber(Me.Monitoring_Wolf_Allgemein.txtToleranz.Value.Trim()) Then nToleranzID = CInt(Me.Monitoring_Wolf_Allgemein.txtToleranz.Value.Trim())

        End Select

        ' RaiseEvent runs the SaveOrt handlers synchronously. The wait cursor therefore covers
        ' the whole save, and the normal cursor is restored once the handlers return.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Select Case ID_AddIn

          Case clsEnums.eAddInType.Fischotter_Monitoring

            ' _Fundpunkt is dereferenced here without a check, so a find point must already
            ' exist when this command runs.
            RaiseEvent SaveOrt(Me.Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, nToleranzID, "", 0, "")

          Case Else

            RaiseEvent SaveOrt(Me.Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, nToleranzID, "", 0, "")

        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

      Case cMenu_Allgemein_ClearOrt

        If Not CanEditBeobachtung Then Return

        ' Without an assigned location there is nothing to remove, so the user is not asked.
        If GUID_Empty(GUID_Ort) Then Return
        ' Only an explicit Yes continues. Closing the dialog in any other way keeps the
        ' assignment.
        If Not System.Windows.Forms.MessageBox.Show("Möchten Sie die Ortszuordnung für diese Beobachtung wirklich löschen?",
                                                    _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                                    MessageBoxIcon.Question) = DialogResult.Yes Then Return
        ' Aufheben der Zuordnung
        Set_GUID_Ort("", False)

      Case cMenu_Allgemein_EditOrt
        ' Editing needs an assigned location. The EditOrt handlers run while the wait cursor is
        ' shown.
        If Not GUID_Empty(GUID_Ort) Then

          Me.UseWaitCursor = True
          Me.Cursor = Cursors.WaitCursor

          RaiseEvent EditOrt()

          Me.UseWaitCursor = False
          Me.Cursor = Cursors.Default
        End If
        '-----------------------------------------------------------------------

        '-----------------------------------------------------------------------
        ' Create Datasets
        '-----------------------------------------------------------------------
      Case cMenu_Allgemein_CreateBeobachter
        RaiseEvent CreateBeobachter()
      Case cMenu_Allgemein_CreateSammlung
        RaiseEvent CreateSammlung()
      Case cMenu_Allgemein_CreateHerkunft
        RaiseEvent CreateHerkunft()
    End Select
  End Sub

  ''' <summary>
  ''' The current values are checked again against the combo lists. This refreshes both the
  ''' observer combo and the determiner combo of the active panel.
  ''' </summary>
  Public Sub RefreshCombo_Beobachter()
    Select Case ID_AddIn
      Case clsEnums.eAddInType.Fischotter_Monitoring
        CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtBeobachter, Me.Monitoring_Fischotter_Allgemein.txtBeobachter.Value)
        CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtBestimmer, Me.Monitoring_Fischotter_Allgemein.txtBestimmer.Value)
      Case Else
        CheckCombo(Me.Monitoring_Wolf_Allgemein.txtBeobachter, Me.Monitoring_Wolf_Allgemein.txtBeobachter.Value)
        CheckCombo(Me.Monitoring_Wolf_Allgemein.txtBestimmer, Me.Monitoring_Wolf_Allgemein.txtBestimmer.Value)
    End Select
  End Sub

  Public Sub RefreshCombo_Sammlung()
    Select Case ID_AddIn
      Case clsEnums.eAddInType.Fischotter_Monitoring
        CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtSammlung, Me.Monitoring_Fischotter_Allgemein.txtSammlung.Value)
      Case Else
        CheckCombo(Me.Monitoring_Wolf_Allgemein.txtSammlung, Me.Monitoring_Wolf_Allgemein.txtSammlung.Value)
    End Select
  End Sub

  Public Sub RefreshCombo_Herkunft()
    Select Case ID_AddIn
      Case clsEnums.eAddInType.Fischotter_Monitoring
        CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtHerkunft, Me.Monitoring_Fischotter_Allgemein.txtHerkunft.Value)
      Case Else
        CheckCombo(Me.Monitoring_Wolf_Allgemein.txtHerkunft, Me.Monitoring_Wolf_Allgemein.txtHerkunft.Value)
    End Select
  End Sub


  ''' <summary>
  ''' This reloads only the shared dataset in _App.NetObjects. The combos on this control are
  ''' rechecked by the RefreshCombo methods.
  ''' </summary>
  Public Sub ReLoadCombo_Beobachter()
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
  End Sub

  Public Sub ReLoadCombo_Sammlung()
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
  End Sub

  Public Sub ReLoadCombo_Herkunft()
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
  End Sub


  ''' <summary>
  ''' The parameter GUID_Ort hides the GUID_Ort member inside this method, so every use below
  ''' refers to the argument.
  ''' </summary>
  Public Sub Set_GUID_Ort_Data(ByVal GUID_Ort As String)
    If _Beobachtung Is Nothing Then Return

    If Not CanEditBeobachtung Then Return

    Me.UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor

    ' The sighting is unlinked from any location first. The location's coordinates, name and
    ' tolerance are then copied into the fields, so the values stay without a link to the
    ' location.
    _GUID_Ort = ""
    _Flag_Basisort = False
    _Ort = Nothing

    Dim Ort = New clsOrt(_App, GUID_Ort, False)

    ' Setzen der Fundkoordinaten
    If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt()

    ' 4326 is the EPSG code for WGS84, which matches the xWGS84/yWGS84 values passed in.
    _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)

    Select Case ID_AddIn
      Case clsEnums.eAddInType.Fischotter_Monitoring
        Me.Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value = Ort.Ortsbezeichnung
        CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtToleranz, CStr(Ort.ID_Toleranz))
      Case Else
        Me.Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value = Ort.Ortsbezeichnung
        CheckCombo(Me.Monitoring_Wolf_Allgemein.txtToleranz, CStr(Ort.ID_Toleranz))
    End Select

    RefreshButtons()
    RefreshDataFundpunkt()
    RefreshMap()

    Me.UseWaitCursor = False
    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' New_GUID_Ort links the sighting to a stored location. New_Flag_Basisort is kept only when a
  ''' location is set, and clearing always resets it to False.
  ''' </summary>
  Public Sub Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean)
    ' Without a loaded sighting, or without edit rights, the method returns before touching the
    ' cursor or any state.
    If _Beobachtung Is Nothing Then Return

    If Not CanEditBeobachtung Then Return

    Me.UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor

    ' An empty GUID clears the location link, but _Fundpunkt keeps its last coordinates. The
    ' refresh calls below therefore still show the previous point.
    If GUID_Empty(New_GUID_Ort) Then
      _GUID_Ort = ""
      _Flag_Basisort = False
      _Ort = Nothing
    Else

      Dim objOrt = New clsOrt(_App, New_GUID_Ort, False)

      ' On this path the cursor is reset before returning early, because the reset at the end of
      ' the method is skipped.
      If objOrt Is Nothing Then
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Return
      End If

      ' The GUID is kept in the standard format, so later GUID_Empty checks and clipboard copies
      ' see the same form.
      _GUID_Ort = FormatGUID_Std(New_GUID_Ort)
      _Flag_Basisort = New_Flag_Basisort
      _Ort = objOrt

      ' Setzen der Fundkoordinaten
      If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt()

      _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)

      Select Case ID_AddIn
        Case clsEnums.eAddInType.Fischotter_Monitoring
          Me.Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value = Ort.Ortsbezeichnung
          CheckCombo(Me.Monitoring_Fischotter_Allgemein.txtToleranz, CStr(Ort.ID_Toleranz))
        Case Else
          Me.Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value = Ort.Ortsbezeichnung
          CheckCombo(Me.Monitoring_Wolf_Allgemein.txtToleranz, CStr(Ort.ID_Toleranz))
      End Select
    End If


    ' Aktivieren der Buttons LÖSCHEN und BEARBEITEN
    RefreshButtons()

    RefreshDataFundpunkt()
    RefreshMap()

    Me.UseWaitCursor = False
    Me.Cursor = Cursors.Default
  End Sub

End Class
