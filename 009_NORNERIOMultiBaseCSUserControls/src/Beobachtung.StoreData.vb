' Moves the Beobachtung form's input into its _Beobachtung object, stores it, and sets up the
' header context menus. StoreData runs the steps in a fixed order: edit and deletion gates,
' CheckRefItemsValid, CanStore, WriteDataToBeobachtung, a change check, the object's own CanStore,
' and then Store. If the form holds a copy (_GUID_Daten_Copy not empty), a successful store also
' writes the new record's GUID into the source record's Zusatz and then clears the copy marker.
' The menu handlers place each menu at the right edge of its header, and the Opening handlers set
' item state from edit rights, view settings, add-in type and lock status.
Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls.controlConstants
Imports NORNERIO.MultiBaseCS.ApplicationConstants
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.clsDateFormatInfo.DateType

Partial Public Class Beobachtung
  Inherits UserControl

#Region "Store Data"

  ''' <summary>
  ''' Returns False only when no _Beobachtung exists; otherwise it always returns True, because
  ''' invalid input is skipped, not reported. Most fields are written only while their control is
  ''' visible and holds a number, so hidden or non-numeric fields keep the object's earlier value.
  ''' </summary>
  Private Function WriteDataToBeobachtung() As Boolean
    If _Beobachtung Is Nothing Then Return False
    With _Beobachtung
      If IsDate(txtDatum.Value) Then
        ' Compares the text form of the default Date value in a dd.MM.yyyy format. A match means
        ' there is no full date, so the month/year text is used instead. If the month text is
        ' empty here, Monat and Jahr are left as they were.
        If txtDatum.Value.ToString = "01.01.0001 00:00:00" Then
          .Datum = Nothing
          If txtMonat.Value.Trim <> "" Then .SetMonatJahrFromText(txtMonat.Value)
        Else
          .Datum = txtDatum.Value
        End If
      Else
        .Datum = Nothing
        ' In a single-line If, both colon-joined assignments after Else belong to the Else part,
        ' so Monat and Jahr are cleared together when the month text is empty.
        If txtMonat.Value.Trim <> "" Then .SetMonatJahrFromText(txtMonat.Value) Else .Monat = Nothing : .Jahr = Nothing
      End If
      ' The nested single-line If needs both conditions to hold. If either fails,
      ' ID_GenauigkeitDatum is not touched.
      If txtDatumsgenauigkeit.Visible Then If IsNumber(txtDatumsgenauigkeit.Value) Then .ID_GenauigkeitDatum = txtDatumsgenauigkeit.Value
      If txtBeobachter.Visible Then .GUID_Beobachter = txtBeobachter.Value
      If txtBestimmer.Visible Then .GUID_Bestimmer = txtBestimmer.Value
      If txtSammlung.Visible Then .GUID_Sammlung = txtSammlung.Value
      ' Zusatz_WeitereBeobachter and Quelle are written whether or not their controls are visible.
      .Zusatz_WeitereBeobachter = txtWeitereBeobachter.Value
      .Quelle = txtQuelle.Value
      If txtHerkunft.Visible Then .GUID_Herkunft = txtHerkunft.Value
      If txtSyncronisation.Visible Then If IsNumber(txtSyncronisation.Value) Then .Flag_Service = CBool(txtSyncronisation.Value)
      If txtHerausgabe.Visible Then If IsNumber(txtHerausgabe.Value) Then .ID_Herausgabegenauigkeit = txtHerausgabe.Value
      If txtVerwendung.Visible Then If IsNumber(txtVerwendung.Value) Then .ID_Verwendung = txtVerwendung.Value

      ' With a place GUID, the object is linked to that place together with the Basisort flag.
      ' Without one, the link is cleared by passing an empty GUID and False.
      If Not GUID_Empty(GUID_Ort) Then .Set_GUID_Ort(GUID_Ort, Flag_Basisort) Else .Set_GUID_Ort("", False)
      ' Free location fields are written only when no place is linked or the linked place is a
      ' Basisort. Otherwise they stay as they are.
      If GUID_Empty(GUID_Ort) Or Flag_Basisort Then
        .Ortsbezeichnung = txtOrtsbezeichnung.Value
        If IsNumber(txtToleranz.Value) Then
          ' SetNewFundpunkt is called only when the point differs from the stored WGS84
          ' coordinates; 4326 is the EPSG code for WGS84. The tolerance goes in as an Integer and
          ' is also stored as ID_Toleranz.
          If (.xWGS84 <> _Fundpunkt.X) Or (.yWGS84 <> _Fundpunkt.Y) Then .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326, CInt(txtToleranz.Value))
          .ID_Toleranz = txtToleranz.Value
        Else
          ' Without a numeric tolerance, the point is still updated if it moved, but Nothing is
          ' passed as the third argument and ID_Toleranz keeps its value.
          If (.xWGS84 <> _Fundpunkt.X) Or (.yWGS84 <> _Fundpunkt.Y) Then .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
        End If
        .Region = txtRegion.Value
        ' The dot is turned into a comma before the number test, so with a comma decimal separator
        ' "512.6" becomes "512,6" and CInt rounds it to 513. Text that is not numeric clears
        ' Hoehe.
        If IsNumber(txtHoehe.Value.Trim.Replace(".", ",")) Then .Hoehe = CInt(txtHoehe.Value.Trim.Replace(".", ",")) Else .Hoehe = Nothing
        .Biotop = txtBiotop.Value
      End If
      ' A missing or non-numeric species value becomes 0L rather than leaving the old ID_Art.
      If IsNumber(txtArt.Value) Then .ID_Art = txtArt.Value Else .ID_Art = 0L
      ' IsDummyArt, IsNegativnachweis and IsNichtKartiert are read after ID_Art has been assigned.
      ' Each one either fills its detail from txtArtExtended or resets or zeroes that detail.
      If .IsDummyArt Then .Add_DummyArt(.ID_Kategorie, txtArtExtended.Value) Else .Reset_Detail_DummyArt()
      If .IsNegativnachweis Then .Set_Negativnachweis(.ID_Kategorie, txtArtExtended.Value) Else .ID_Art_Negativnachweis = 0L
      If .IsNichtKartiert Then .Set_NichtKartiert(.ID_Kategorie, txtArtExtended.Value) Else .ID_Art_NichtKartiert = 0
      If txtNachweistyp.Visible Then If IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = txtNachweistyp.Value
      If txtAlter.Visible Then If IsNumber(txtAlter.Value) Then .ID_Alter = txtAlter.Value
      If txtVerhalten.Visible Then If IsNumber(txtVerhalten.Value) Then .ID_Verhalten = txtVerhalten.Value
      If txtQualitaet.Visible Then If IsNumber(txtQualitaet.Value) Then .ID_Qualitaet = txtQualitaet.Value
      If txtReproduktion.Visible Then If IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = txtReproduktion.Value
      If txtQuartier.Visible Then If IsNumber(txtQuartier.Value) Then .ID_Quartiertyp = txtQuartier.Value
      If txtSubstrat.Visible Then If IsNumber(txtSubstrat.Value) Then .ID_Substrat = txtSubstrat.Value
      If txtSubstratzustand.Visible Then If IsNumber(txtSubstratzustand.Value) Then .ID_Substratzustand = txtSubstratzustand.Value
      If txtTraegerbaum.Visible Then If IsNumber(txtTraegerbaum.Value) Then .ID_Traegerbaum = txtTraegerbaum.Value
      If txtDeckungsgrad.Visible Then If IsNumber(txtDeckungsgrad.Value) Then .ID_Deckungsgrad = txtDeckungsgrad.Value
      .Allochthonie = chkAllochthonie.Checked
      ' Minimum and maximum counts come from the Anzahl control and are not checked for
      ' visibility.
      .AnzahlMin = Anzahl.AnzahlMin
      .AnzahlMax = Anzahl.AnzahlMax
      If txtGenauigkeitAnzahl.Visible Then If IsNumber(txtGenauigkeitAnzahl.Value) Then .ID_GenauigkeitAnzahl = CInt(txtGenauigkeitAnzahl.Value)
      If txtNachweissicherheit.Visible Then If IsNumber(txtNachweissicherheit.Value) Then .ID_Nachweissicherheit = CInt(txtNachweissicherheit.Value)
      If txtEinheit.Visible Then If IsNumber(txtEinheit.Value) Then .ID_Einheit = CInt(txtEinheit.Value)
      ' The two count text boxes feed different properties by category. For Pflanzen and Pilze
      ' they fill AnzahlBluehend and AnzahlNichtBluehend; otherwise they fill AnzahlMaennlich and
      ' AnzahlWeiblich. Non-numeric input sets the target to Nothing.
      Select Case _Beobachtung.ID_Kategorie
        Case eKategorie.Pflanzen, eKategorie.Pilze
          If IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlBluehend = CInt(txtAnzahlMaennlich.Value) Else .AnzahlBluehend = Nothing
          If IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlNichtBluehend = CInt(txtAnzahlWeiblich.Value) Else .AnzahlNichtBluehend = Nothing
        Case Else
          If IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value) Else .AnzahlMaennlich = Nothing
          If IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value) Else .AnzahlWeiblich = Nothing
      End Select
      .AnzahlDetails = txtDetails.Value
      .Bemerkung = txtBemerkung.Text
      ' When the form shows a copy, the source record's GUID is recorded on the new object.
      If _GUID_Daten_Copy.Trim <> "" Then .GUID_Daten_Original = _GUID_Daten_Copy
    End With
    Return True
  End Function

  ''' <summary>
  ''' Checks the Verhalten, Nachweistyp, Reproduktion and Einheit selections against the category,
  ''' group and Bundesland of the chosen species. With no species (non-numeric or 0) the result is
  ''' valid. ErrorMessage is set only on failure, with one line per failing item joined by CrLf.
  ''' </summary>
  Private Function CheckRefItemsValid(ByRef ErrorMessage As String) As Boolean
    Dim strErrorItem As String = ""
    Dim lstErrors As New List(Of String)
    Dim lngID_Art As Integer = 0
    If IsNumber(txtArt.Value) Then lngID_Art = txtArt.Value
    If lngID_Art = 0 Then Return True

    ' Both the group and the category are taken from the ArtData entry for the species id. The
    ' reference checks below are scoped by them.
    Dim intID_Gruppe As Integer = _App.NetObjects.ArtData.ArtData(lngID_Art).ID_Gruppe
    Dim intID_Kategorie As Integer = _App.NetObjects.ArtData.ArtData(lngID_Art).ID_Kategorie

    If IsNumber(txtVerhalten.Value) Then
      ' strErrorItem is shared by all four checks, and each failing call fills it before it is
      ' added to the list.
      If Not _App.NetObjects.InvalidRefListItems.IsItemValid(eTables.tblVerhalten, txtVerhalten.Value, intID_Kategorie, intID_Gruppe, lngID_Art, _App.System.Bundesland, strErrorItem) Then lstErrors.Add(strErrorItem)
    End If
    If IsNumber(txtNachweistyp.Value) Then
      If Not _App.NetObjects.InvalidRefListItems.IsItemValid(eTables.tblNachweistyp, txtNachweistyp.Value, intID_Kategorie, intID_Gruppe, lngID_Art, _App.System.Bundesland, strErrorItem) Then lstErrors.Add(strErrorItem)
    End If
    If IsNumber(txtReproduktion.Value) Then
      If Not _App.NetObjects.InvalidRefListItems.IsItemValid(eTables.tblReproduktion, txtReproduktion.Value, intID_Kategorie, intID_Gruppe, lngID_Art, _App.System.Bundesland, strErrorItem) Then lstErrors.Add(strErrorItem)
    End If
    If IsNumber(txtEinheit.Value) Then
      If Not _App.NetObjects.InvalidRefListItems.IsItemValid(eTables.tblEinheiten, txtEinheit.Value, intID_Kategorie, intID_Gruppe, lngID_Art, _App.System.Bundesland, strErrorItem) Then lstErrors.Add(strErrorItem)
    End If
    If lstErrors.Count = 0 Then
      Return True
    Else
      ErrorMessage = StringListToString(lstErrors, "", "", True, "", vbCrLf)
      Return False
    End If
  End Function

  ''' <summary>
  ''' Returns True without writing anything when the record is deleted or cannot be edited, so
  ''' callers must not treat True as proof of a store. Each failing step sets ErrorMessage and
  ''' returns False.
  ''' </summary>
  Private Function StoreData(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean
    Dim lstNotStorableErrors As New List(Of String)
    Dim IsNewdata As Boolean = False
    If _Beobachtung Is Nothing Then ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden." : Return False
    If _Beobachtung.IsDeleted Then Return True
    If Not CanEditBeobachtung Then Return True
    If Not CheckRefItemsValid(ErrorMessage) Then Return False
    If Not CanStore(lstNotStorableErrors, False, False, False) Then ErrorMessage = StringListToString(lstNotStorableErrors, "", "", True, "", vbCrLf) : Return False
    If Not WriteDataToBeobachtung() Then ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden." : Return False

    ' If no kind of change is pending, Stored(False) tells listeners that nothing was written, and
    ' the method still returns True.
    If Not _Beobachtung.HasChanges And Not _Beobachtung.HasChangesDetails And Not _Beobachtung.HasChangesZusatz And Not _Beobachtung.HasChangesAutoData Then RaiseEvent Stored(False) : Return True
    ' Whether the record is new is taken from the empty GUID before Store runs. That choice drives
    ' the wait text and the registry preserve step.
    If _Beobachtung.GUID_Daten.Trim = "" Then IsNewdata = True
    If Not _Beobachtung.CanStore Then
      ErrorMessage = StringListToString(_Beobachtung.LastCanStoreErrors, "", "", True, "", vbCrLf)
      Return False
    Else
      If IsNewdata Then
        RaiseEvent SetWaitDescription("Beobachtung wird gespeichert... (Neue Beobachtung)")
      Else
        RaiseEvent SetWaitDescription("Beobachtung wird gespeichert... (ID_Daten: " & _Beobachtung.ID_Daten & ")")
      End If
      If _GUID_Daten_Copy.Trim <> "" Then _Beobachtung.GUID_Daten_Original = _GUID_Daten_Copy
      ' A new record is written through WritePreserveDataToRegistry before Store is attempted.
      If IsNewdata Then Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)
      With _Beobachtung
        If .Store(True) Then
          ' After a copy is stored, the source record's lock is lifted only while its Zusatz is
          ' updated with the new record's GUID, and then it is restored. Clearing _GUID_Daten_Copy
          ' stops later stores from repeating this step.
          If _GUID_Daten_Copy.Trim <> "" Then
            _App.NetObjects.LockItems.Item_Disable_Lock(_GUID_Daten_Copy)
            Dim zusatz As New clsBeobachtungZusatz(_App, _GUID_Daten_Copy)
            zusatz.GUID_Daten_Copy = _Beobachtung.GUID_Daten
            zusatz.Store(True)
            _App.NetObjects.LockItems.Item_Enable_Lock(_GUID_Daten_Copy)
            _GUID_Daten_Copy = ""
          End If
          ' The stored Region and Quelle texts are passed to CheckReferenz with their combo
          ' dataset types.
          _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Region, clsComboBoxDatasets.eComboDatasetTyp.Region)
          _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
          ' A full ReloadData(False) is done only when the caller asks for it. Otherwise only the
          ' enabled states are refreshed.
          If DoReloadData Then
            ReloadData(False)
          Else
            RefreshEnabled()
          End If
          RaiseEvent Stored(True)
          Return True
        Else
          ' A failed Store reports the object's LastCanStoreErrors, one per line.
          ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
          Return False
        End If
      End With
    End If

  End Function

#End Region

#Region "Form Events"

#Region "ContextMenus"

  Private Sub cmdAllgemeinMenu_Click(sender As Object, e As EventArgs) Handles cmdAllgemeinMenu.Click
    ' The anchor is 5 px left of the header's right edge and 24 px below its top, converted to
    ' screen coordinates. BelowLeft makes the menu open downward and to the left of that point.
    Dim menuPosition As Point = New Point(HeaderAllgemein.Left + HeaderAllgemein.Width - 5, HeaderAllgemein.Top + 24)
    menuPosition = HeaderAllgemein.PointToScreen(menuPosition)
    _ContextMenu_Allgemein.Show(menuPosition, ToolStripDropDownDirection.BelowLeft)
  End Sub

  Private Sub cmdOrtMenu_Click(sender As Object, e As EventArgs) Handles cmdOrtMenu.Click
    Dim menuPosition As Point = New Point(HeaderOrt.Left + HeaderOrt.Width - 5, HeaderOrt.Top + 24)
    menuPosition = HeaderOrt.PointToScreen(menuPosition)
    _ContextMenu_Ort.Show(menuPosition, ToolStripDropDownDirection.BelowLeft)
  End Sub

  Private Sub cmdArtMenu_Click(sender As Object, e As EventArgs) Handles cmdArtMenu.Click
    Dim menuPosition As Point = New Point(HeaderArtData.Left + HeaderArtData.Width - 2, HeaderArtData.Top + 27)
    ' The Art menu uses 2 px and 27 px offsets and converts through tlpMiddle instead of through
    ' the header.
    menuPosition = tlpMiddle.PointToScreen(menuPosition)
    _ContextMenu_Art.Show(menuPosition, ToolStripDropDownDirection.BelowLeft)
  End Sub

  Private Sub _ContextMenu_Datum_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Datum.Opening
    ' All three date actions follow CanEditBeobachtung.
    _ContextMenu_Datum.Items(cMenu_Datum_Calender.ToString).Enabled = CanEditBeobachtung
    _ContextMenu_Datum.Items(cMenu_Datum_Delete.ToString).Enabled = CanEditBeobachtung
    _ContextMenu_Datum.Items(cMenu_Datum_Heute.ToString).Enabled = CanEditBeobachtung
  End Sub

  Private Sub _ContextMenu_Allgemein_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Allgemein.Opening
    Dim mnu As ToolStripMenuItem
    Dim tsm As ToolStripMenuItem
    Dim CanEdit As Boolean = False
    ' The create entries are enabled only while the record has no GUID_Daten, meaning it has not
    ' been stored yet.
    If Not _Beobachtung Is Nothing Then If _Beobachtung.GUID_Daten.Trim = "" Then CanEdit = True
    _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateBeobachter.ToString).Enabled = CanEdit
    _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateSammlung.ToString).Enabled = CanEdit
    _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateHerkunft.ToString).Enabled = CanEdit

    ' The checks in the field-visibility submenu mirror the matching ViewControlSettings flags
    ' each time the menu opens.
    tsm = _ContextMenu_Allgemein.Items(cMenu_Allgemein_Fields.ToString)
    If Not tsm Is Nothing Then
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsBestimmer
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsWeitereBeobachter
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsDatumsgenauigkeit
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsSammlung
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Quelle.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsQuelle
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsHerkunft
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsSynchronisation
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsHerausgabe
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsVerwendung
      mnu = tsm.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur.ToString)
      mnu.Checked = Optionen.ViewControlSettings.IsLiteratur
    End If

    tsm = _ContextMenu_Allgemein.Items(cMenu_Allgemein_Copy.ToString)
    If Not tsm Is Nothing Then
      ' The ring-number copy entry is hidden by default and shown only for the Birdbase and
      ' BatBase add-in types.
      mnu = tsm.DropDownItems(cMenu_Allgemein_CopyRingnummer.ToString)
      mnu.Visible = False
      If Not _Beobachtung Is Nothing Then
        Select Case _Beobachtung.ID_AddIn
          Case clsEnums.eAddInType.Birdbase
            mnu.Visible = True
          Case clsEnums.eAddInType.BatBase
            mnu.Visible = True
        End Select
      End If
    End If
    ' The whole Copy submenu and its separator are visible only when the numeric AppType is above
    ' 200.
    _ContextMenu_Allgemein.Items(cMenu_Allgemein_Copy.ToString).Visible = CInt(_App.Version.AppType) > 200
    _ContextMenu_Allgemein.Items(cMenu_Allgemein_CopySeperator.ToString).Visible = CInt(_App.Version.AppType) > 200

    ' Lock entries appear only for stored records and need both AllowLockItems and the
    ' eEditLockStatus right. Enable and Disable exclude each other through _IsLocked.
    If GUID_Daten.Trim <> "" Then
      CanEdit = _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "")
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Splitter.ToString).Visible = CanEdit
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Enable.ToString).Visible = CanEdit And Not _IsLocked
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Disable.ToString).Visible = CanEdit And _IsLocked
    Else
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Disable.ToString).Visible = False
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Enable.ToString).Visible = False
      _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Splitter.ToString).Visible = False
    End If

  End Sub

#End Region

#End Region

End Class
