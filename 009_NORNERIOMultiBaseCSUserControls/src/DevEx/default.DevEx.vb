' Rebuilds the visible layout of the Zusatzmodule control for its current module (AddInType) and
' detail mode (DetailModus). RefreshDesign first puts every data item, detail item and header
' button into a hidden default state. It then shows again only what its Select Case blocks pick,
' so switching modules leaves nothing stale on screen. All layout changes run between
' LayoutOben.BeginUpdate and EndUpdate, and the splitter is set through _TeilerSoll and
' TeilerAnwenden. Only after the layout is finished are RefreshData(False) and RefreshEnabled
' called, and the grid is reconfigured from AddInDataList on every call.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class Zusatzmodule
  Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Kopfschaltflächen und Hauptgruppe"

  ''' <summary>
  ''' Re-applies the whole design and can be called repeatedly, since each step assigns visibility,
  ''' tooltips, icons and captions outright instead of toggling them. It returns without changes
  ''' when there is no Application, when AddInType or DetailModus is -1, or when the control is
  ''' hidden.
  ''' </summary>
  Public Sub RefreshDesign()
    ' Fallback splitter distance in logical units, used only when no usable stored value exists.
    ' It starts at 200, and each case of the first module Select Case raises it to 267; Eulen and
    ' any AddInType not named there keep 200.
    Dim dblTeiler As Integer = 200
    ' Raw SplitterDistance text from the stored form settings; it is converted with CInt only
    ' after the numeric check.
    Dim strTeiler As String = ""

    ' Application.Version.AppTitle is needed later as the settings key, so a missing Application
    ' has to stop the method here.
    If Application Is Nothing Then Exit Sub
    ' Both values must differ from -1 before the Select Case blocks below branch on them.
    If AddInType = -1 OrElse DetailModus = -1 Then Exit Sub
    If Not Visible Then Exit Sub

    ' Suspends layout updates for the many visibility and caption changes that follow. Every guard
    ' exit lies above this call and no exit lies between it and EndUpdate, so the layout is never
    ' left suspended.
    LayoutOben.BeginUpdate()

    ' The grid gets its registry name, its standard and full column sets, and its captions from
    ' AddInDataList on every redesign, so its columns follow whatever AddInDataList currently
    ' holds.
    With GridGroupingControl
      .RegistryName = RegistryName
      .SetStdColumns(AddInDataList.StdFields)
      .SetAllColumns(AddInDataList.AllFields)
      .ColumnCaptions = AddInDataList.ColumnCaptions
    End With

    ' sichtbare Elemente festlegen
    itemDaten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    ' The three module-specific data items start hidden along with itemDaten. The first Select
    ' Case shows exactly one of the four for each module it names, and none for others such as
    ' Eulen.
    itemDatenFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDatenGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDatenGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    ' All detail items are reset together so the DetailModus block can show at most one of them;
    ' modes such as MapViewer or Dokumentation show a non-detail item instead.
    itemDetailsFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDetailsGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDetailsGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDetailsOrt.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDetailsBiber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDetailsFledermaeuse.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    ' Shown only in Biberrevierdetails mode.
    itemBiberrevieritems.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    ' itemJournal is shared by the three journal modes and itemMap by MapViewer and
    ' Biberrevierkarte, so these are reset once here rather than in each case.
    itemJournal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemDokumentation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    itemMap.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    ' AufnahmeAdd and SaveData are hidden here and shown again after the first Select Case, each
    ' under its own condition.
    Kopfschaltflaechen.Zeigen(grpOrt, cKnopf_AufnahmeAdd, False)
    Kopfschaltflaechen.Zeigen(grpOrt, cKnopf_SaveData, False)

    ' AddItem and ShowAllItems stay hidden unless a detail mode turns them on. AddItem is turned
    ' on by Biberrevierdetails, Dokumentation and the three journal modes; ShowAllItems only by
    ' Biberrevierdetails.
    Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, False)
    Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_ShowAllItems, False)

    ' Default place tooltips are written on every call, so the Biberrevier wording from an earlier
    ' design does not carry over to another module.
    Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtSearch, "Ort suchen")
    Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtEdit, "Ort bearbeiten")
    Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtShowMap, "Ort in Karte anzeigen")

    ' Hauptbereich abhängig von Modul (AddInType) anzeigen
    Select Case AddInType

      ' Each module case shows its data item and sets the fallback splitter to 267 logical units.
      ' For example, at 200 % display scaling LogicalToDeviceUnits turns 267 into 534 pixels.
      Case BaseClasses.clsEnums.eAddInType.Amphibien,
           BaseClasses.clsEnums.eAddInType.Fledermaeuse,
           BaseClasses.clsEnums.eAddInType.Biber,
           BaseClasses.clsEnums.eAddInType.Sonstige
        itemDaten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dblTeiler = 267

      ' Biberrevier uses the general data item but replaces "Ort" with "Biberrevier" in the three
      ' place-button tooltips set just above.
      Case BaseClasses.clsEnums.eAddInType.Biberrevier
        itemDaten.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dblTeiler = 267

        Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtSearch, "Biberrevier suchen")
        Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtEdit, "Biberrevier bearbeiten")
        Kopfschaltflaechen.HinweisSetzen(grpOrt, cKnopf_OrtShowMap, "Biberrevier in Karte anzeigen")

      Case BaseClasses.clsEnums.eAddInType.Grossvoegel
        itemDatenGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dblTeiler = 267

      Case BaseClasses.clsEnums.eAddInType.Fische
        itemDatenFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dblTeiler = 267

      Case BaseClasses.clsEnums.eAddInType.Gewoelle
        itemDatenGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        dblTeiler = 267

    End Select

    ' First pass over the observation buttons: visibility follows CanAddBeobachtung. The next
    ' Select Case overrides all three buttons for every module it names, so this value only stands
    ' for AddInType values it does not name.
    Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)
    Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)
    Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

    ' AufnahmeAdd depends on CanAddAufnahme and SaveData on AddInDataList.IsUseAufnahme; neither
    ' button is touched by the module cases that follow.
    Kopfschaltflaechen.Zeigen(grpOrt, cKnopf_AufnahmeAdd, CanAddAufnahme)
    Kopfschaltflaechen.Zeigen(grpOrt, cKnopf_SaveData, AddInDataList.IsUseAufnahme)

    ' Knöpfe für neue Beobachtungen bestücken
    Select Case AddInType

      ' Fische offers none of the three observation buttons, whatever CanAddBeobachtung holds.
      Case BaseClasses.clsEnums.eAddInType.Fische
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, False)
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, False)
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, False)

      ' From here on, each listed module sets an icon and tooltip, forces its buttons visible and
      ' passes CanAddBeobachtung to Freigeben, so that flag no longer decides visibility for these
      ' modules. Fledermaeuse uses its own icons, USER1_TYP8 to USER1_TYP10.
      Case BaseClasses.clsEnums.eAddInType.Fledermaeuse
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP8_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP9_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP10_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

      ' Biber, Biberrevier and Sonstige use the same icons (USER1_TYP2 to USER1_TYP4) and
      ' tooltips. These are written out three times, so keeping the modules identical means
      ' editing all three cases.
      Case BaseClasses.clsEnums.eAddInType.Biber
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP2_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP3_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP4_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

      Case BaseClasses.clsEnums.eAddInType.Biberrevier
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP2_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP3_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP4_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

      Case BaseClasses.clsEnums.eAddInType.Sonstige
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP2_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP3_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.USER1_TYP4_ORG)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

      ' Eulen shares the Grossvoegel icons and tooltips. In the first Select Case, however, Eulen
      ' shows no data item and keeps the fallback splitter of 200.
      Case BaseClasses.clsEnums.eAddInType.Grossvoegel, BaseClasses.clsEnums.eAddInType.Eulen
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NEUGROSSVOEGEL)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NEGATIVGROSSVOEGEL)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NICHTKARTIERTGROSSVOEGEL)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

      ' Gewoelle offers only the plain new-observation button; the Negativ and NichtKartiert
      ' buttons are hidden outright.
      Case BaseClasses.clsEnums.eAddInType.Gewoelle
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NEU)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, False)
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, False)

      ' Amphibien uses the generic BEOBACHTUNG icons; Gewoelle uses the same icon for its single
      ' button.
      Case BaseClasses.clsEnums.eAddInType.Amphibien
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NEU)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAdd, "Neue Beobachtung erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NEGATIV)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, "Negativnachweis erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNegativ, CanAddBeobachtung)

        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BEOBACHTUNG_NICHTKARTIERT)
        Kopfschaltflaechen.HinweisSetzen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, "Nicht kartierte Art erfassen")
        Kopfschaltflaechen.Zeigen(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
        Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, CanAddBeobachtung)

    End Select

    ' gespeicherte Teilerposition (falls vorhanden) anwenden
    strTeiler = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "SplitterDistance", "")
    ' A stored distance is used only when it is numeric and at least
    ' LogicalToDeviceUnits(cMinSplitterDistance). AndAlso keeps CInt from running on non-numeric
    ' text. The stored value is taken without scaling, while the fallback is scaled from logical
    ' units. Example: if the minimum scales to 100, a stored "350" gives 350. A stored "50" or
    ' non-numeric text falls back instead, giving 534 for a module case at 200 % scaling.
    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strTeiler) AndAlso CInt(strTeiler) >= LogicalToDeviceUnits(cMinSplitterDistance) Then
      _TeilerSoll = CInt(strTeiler)
    Else
      _TeilerSoll = LogicalToDeviceUnits(dblTeiler)
    End If

    ' Called only after _TeilerSoll has been assigned on both branches above.
    TeilerAnwenden()

    ' Picks the lower detail panel: at most one item is made visible and grpOrtsdetails usually
    ' gets a new caption. Biberrevierdetails sets no caption, so grpOrtsdetails.Text keeps
    ' whatever it held before. A DetailModus value not listed here leaves every detail item
    ' hidden.
    Select Case DetailModus

      ' The only mode that shows ShowAllItems; AddItem and ShowAllItems both get
      ' Biberrevier-specific tooltips.
      Case eDetailModus.Biberrevierdetails
        itemBiberrevieritems.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_AddItem, "Neues Biberrevierdetail hinzufügen")
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_ShowAllItems, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_ShowAllItems, "Alle Biberrevierdetails anzeigen")

      Case eDetailModus.Fische_Details
        itemDetailsFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Details (Fischartenkataster)"

      ' MapViewer and Biberrevierkarte both show itemMap and differ only in caption.
      Case eDetailModus.MapViewer
        itemMap.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Übersichtskarte"

      Case eDetailModus.Biberrevierkarte
        itemMap.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Biberrevierkarte (Ortsstatus [aktiv] oder [verdacht])"

      Case eDetailModus.Großvoegel_Details
        itemDetailsGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Details (Großvögel)"

      Case eDetailModus.Ortsdaten
        itemDetailsOrt.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Ortsdaten"

      Case eDetailModus.Gewoelle_Details
        itemDetailsGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Details (Gewölle)"

      Case eDetailModus.Biber_Details
        itemDetailsBiber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Details (Biber)"

      Case eDetailModus.Fledermaeuse_Details
        itemDetailsFledermaeuse.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Details (Fledermäuse)"

      ' Dokumentation and the three journal modes all show AddItem with the same generic tooltip.
      Case eDetailModus.Dokumentation
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_AddItem, "Neuen Eintrag hinzufügen")
        itemDokumentation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        grpOrtsdetails.Text = "Dokumentation"

      ' The three journal modes share itemJournal and pass their kind on through
      ' Zusatzmodule_Journal.ID_JournalTyp. That value is set before EndUpdate and before
      ' RefreshData runs at the end of the method.
      Case eDetailModus.Journal_Gefaehrdungen
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_AddItem, "Neuen Eintrag hinzufügen")
        itemJournal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Zusatzmodule_Journal.ID_JournalTyp = BaseClasses.clsEnums.eOrtJournalType.Gefährdung
        ' The caption wording depends only on whether the module is Biberrevier; every other
        ' AddInType gets the "an diesem Ort" phrasing.
        Select Case AddInType
          Case BaseClasses.clsEnums.eAddInType.Biberrevier
            grpOrtsdetails.Text = "Gefährdungen in diesem Biberrevier"
          Case Else
            grpOrtsdetails.Text = "Gefährdungen an diesem Ort"
        End Select

      Case eDetailModus.Journal_Konflikte
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_AddItem, "Neuen Eintrag hinzufügen")
        itemJournal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Zusatzmodule_Journal.ID_JournalTyp = BaseClasses.clsEnums.eOrtJournalType.Konflikt
        Select Case AddInType
          Case BaseClasses.clsEnums.eAddInType.Biberrevier
            grpOrtsdetails.Text = "Konflikte in diesem Biberrevier"
          Case Else
            grpOrtsdetails.Text = "Konflikte an diesem Ort"
        End Select

      Case eDetailModus.Journal_Massnahmen
        Kopfschaltflaechen.Zeigen(grpOrtsdetails, cKnopf_AddItem, True)
        Kopfschaltflaechen.HinweisSetzen(grpOrtsdetails, cKnopf_AddItem, "Neuen Eintrag hinzufügen")
        itemJournal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Zusatzmodule_Journal.ID_JournalTyp = BaseClasses.clsEnums.eOrtJournalType.Massnahme
        Select Case AddInType
          Case BaseClasses.clsEnums.eAddInType.Biberrevier
            grpOrtsdetails.Text = "Maßnahmen in diesem Biberrevier"
          Case Else
            grpOrtsdetails.Text = "Maßnahmen an diesem Ort"
        End Select

    End Select

    ' Resumes layout updates once all visibility, caption and button changes are done, so the
    ' layout is recalculated for the final state only.
    LayoutOben.EndUpdate()

    ' Data and enabled state are refreshed after the layout is complete, so they act on the items
    ' that are now visible; RefreshEnabled runs last, after RefreshData.
    RefreshData(False)
    RefreshEnabled()

  End Sub

#End Region

End Class
End Namespace
