' Shows the user's view and display settings in an options panel and writes edits back to a
' clsViewSettings object owned by this control. The constructor fills the combo boxes with fixed
' choices. LoadData then copies the stored settings into the controls once. The change handlers
' copy the controls back into the settings object and set the HasChanged flag, and Store persists
' the settings only when that flag is set. The _NoToDo flag is raised during the constructor and
' during loading, so programmatic updates to the controls are not mistaken for user edits.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.Standard.Controls.GridGroupingEx

Public Class ctlAnsicht

  Public Event ChangeArtSettings()

  ''' <summary>
  ''' Created on the first Application assignment, so it is Nothing until the constructor runs.
  ''' </summary>
  Dim _ViewSettings As clsViewSettings = Nothing
  Dim _App As clsApplication
  ''' <summary>
  ''' Setting a new application rebinds the existing settings object instead of replacing it, so
  ''' edits already made in the controls are kept.
  ''' </summary>
  Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      If (_ViewSettings Is Nothing) Then
        _ViewSettings = New clsViewSettings(_App)
      Else
        _ViewSettings.Application = _App
      End If
    End Set
  End Property

  ''' <summary>
  ''' Set only by the two change handlers. Store does not reset it, so it stays True for the life of
  ''' the control once any edit is made.
  ''' </summary>
  Dim _HasChanged As Boolean = False
  ReadOnly Property HasChanged() As Boolean
    Get
      Return _HasChanged
    End Get
  End Property


  ''' <summary>
  ''' Application must be assigned before the combo boxes are filled, because ValueChanged checks
  ''' _ViewSettings. _NoToDo keeps the default Value assignments below from counting as changes.
  ''' </summary>
  Public Sub New(Application As clsApplication)

    InitializeComponent()

    Me.Application = Application

    _NoToDo = True

    ' IsSorted is turned off so the themes keep the listed order. Each item pairs an enum value
    ' with its German caption, and the default is Office 365 Blau.
    With cboVisualTheme
      .Clear()
      .IsSorted = False
      .AddItem(VisualTheme.Office2010Blue, "Office 2010 Blau")
      .AddItem(VisualTheme.Office2010Black, "Office 2010 Schwarz")
      .AddItem(VisualTheme.Office2010Silver, "Office 2010 Silber")
      .AddItem(VisualTheme.Office2010White, "Office 2010 Weiß")
      .AddItem(VisualTheme.Office365Blue, "Office 365 Blau")
      .AddItem(VisualTheme.Office365Black, "Office 365 Schwarz")
      .AddItem(VisualTheme.Office365Silver, "Office 365 Silber")
      .AddItem(VisualTheme.Office365White, "Office 365 Weiß")
      .Value = CStr(VisualTheme.Office365Blue)
    End With
    With cboNotation
      .Clear()
      .AddItem(eNotationGeographischeKoordinaten.Dezimal, "Dezimalanzeige / ohne Notation")
      .AddItem(eNotationGeographischeKoordinaten.Dezimalgrad, "Dezimalgrad (000 , 0000 °)")
      .AddItem(eNotationGeographischeKoordinaten.Grad_Dezimalminute, "Grad, Dezimalminute (000 ° 00 , 0000)")
      .AddItem(eNotationGeographischeKoordinaten.Grad_Minute_DezimalSekunde, "Grad, Minute, Dezimalsekunde (000 ° 00 ' 00 , 0000)")
      .AddItem(eNotationGeographischeKoordinaten.Grad_Minute_Sekunde, "Grad, Minute, Sekunde (000 ° 00 ' 00 '')")
      .Value = CStr(eNotationGeographischeKoordinaten.Dezimal)
    End With
    With cboRaster
      .Clear()
      .AddItem(eRasterType.Germany_TK_25, "TK-25")
      .AddItem(eRasterType.Germany_ETRS_LAEA_10, "LAEA")
      .Value = CStr(eRasterType.Germany_TK_25)
    End With
    With cboListItemSize
      .IsSorted = False
      .Clear()
      .AddItem(eListItemSize.Small, "Klein")
      .AddItem(eListItemSize.Medium, "Mittel")
      .AddItem(eListItemSize.Large, "Groß")
      .Value = CStr(eListItemSize.Small)
    End With
    With cboListItemFont
      .IsSorted = False
      .Clear()
      .AddItem(eListItemFont.Calibri, "Calibri")
      .AddItem(eListItemFont.MicrosoftSansSerif, "Microsoft Sans Serif")
      .AddItem(eListItemFont.SegoeUI, "Segoe UI")
      .Value = CStr(eListItemFont.MicrosoftSansSerif)
    End With
    ' The item keys are the integer counts 0 to 5, which ValueChanged writes straight into
    ' FrozenColumns.
    With cboListFrozenColumns
      .Clear()
      .AddItem(0, "keine")
      .AddItem(1, "1 Listenspalte")
      .AddItem(2, "2 Listenspalten")
      .AddItem(3, "3 Listenspalten")
      .AddItem(4, "4 Listenspalten")
      .AddItem(5, "5 Listenspalten")
      .Value = 0
    End With
    _NoToDo = False

  End Sub

  ''' <summary>
  ''' Safe to call repeatedly, because ReadSettings fills the controls only once per instance.
  ''' </summary>
  Sub LoadData()

    ReadSettings()

  End Sub

  ''' <summary>
  ''' Persists only after a user edit, so opening and closing the panel without changes writes
  ''' nothing.
  ''' </summary>
  Sub Store()

    If _HasChanged = True Then
      _ViewSettings.Store()
    End If

  End Sub

  ''' <summary>
  ''' Once True, later LoadData calls leave the controls as the user left them instead of reloading
  ''' stored values.
  ''' </summary>
  Dim _ReadSettings As Boolean = False

  Private Sub ReadSettings()

    If _ReadSettings = True Then Exit Sub
    ' Returns before _ReadSettings is set, so a later call can still load the settings after an
    ' application is assigned.
    If _App Is Nothing Then Exit Sub

    _NoToDo = True

    ' The previous flag is saved and restored at the end, so loading values into the controls
    ' never marks the settings as changed, even if a handler fires.
    Dim tHasChanged As Boolean = _HasChanged

    chkExcludeAddInData.Checked = _ViewSettings.IsExcludeAddInData
    chkMarkActiveControl.Checked = _ViewSettings.IsMarkActiveControl
    chkPflichtfelderHervorheben.Checked = _ViewSettings.IsMarkRequiredControls
    chkAntwortzeit.Checked = _ViewSettings.IsShowServerResponseTime
    chkShowOrteUndGebieteIcon.Checked = _ViewSettings.IsShowOrteUndGebieteIcon
    chkShowRLStand.Checked = _ViewSettings.IsShowRLStand
    chkDisplayDisabledOrteTree.Checked = _ViewSettings.IsDisplayDisabledOrte_Tree
    chkDisplayDisabledOrteTreeList.Checked = _ViewSettings.IsDisplayDisabledOrte_TreeList
    chkShowHabitat.Checked = _ViewSettings.IsShowGebieteHabitat
    chkShowTimeLine.Checked = _ViewSettings.IsShowGebieteTimeLine
    chkShowGefaehrdungKonfliktMassnahme.Checked = _ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
    chkShowFFHMonitoring.Checked = _ViewSettings.IsShowGebieteFFH
    chkShowRegionen.Checked = _ViewSettings.IsShowGebieteRegionen
    chkShowShapeData.Checked = _ViewSettings.IsShowGebieteShapeData
    chkShowGeoItemsAdministrative.Checked = _ViewSettings.IsShowGeographicItemsAdministrativ
    chkShowGeoItemsNaturraum.Checked = _ViewSettings.IsShowGeographicItemsNaturraum
    chkShowGeoItemsOther.Checked = _ViewSettings.IsShowGeographicItemsOther

    ' Only the eight offered themes are shown as stored. Any other stored value, for example one
    ' outside the list, falls back to Office 365 Blau.
    Select Case _ViewSettings.VisualTheme
      Case VisualTheme.Office2010Black, VisualTheme.Office2010Blue, VisualTheme.Office2010Silver, VisualTheme.Office2010White, VisualTheme.Office365Black, VisualTheme.Office365Blue, VisualTheme.Office365Silver, VisualTheme.Office365White
        cboVisualTheme.Value = CStr(_ViewSettings.VisualTheme)
      Case Else
        cboVisualTheme.Value = CStr(VisualTheme.Office365Blue)
    End Select
    cboEPSG.EPSG = _ViewSettings.EPSG
    cboNotation.Value = CStr(_ViewSettings.Notation)
    cboRaster.Value = CStr(_ViewSettings.RasterType)
    cboListItemSize.Value = CStr(_ViewSettings.ListItemSize)
    cboListItemFont.Value = CStr(_ViewSettings.ListItemFont)
    cboListFrozenColumns.Value = _ViewSettings.FrozenColumns

    _HasChanged = tHasChanged
    _NoToDo = False
    _ReadSettings = True

  End Sub

  ''' <summary>
  ''' Only raises ChangeArtSettings. It neither marks a change nor touches the settings object.
  ''' </summary>
  Private Sub ControlChangedEx(sender As Object, e As System.EventArgs)

    RaiseEvent ChangeArtSettings()

  End Sub


  Dim _NoToDo As Boolean = False
  ''' <summary>
  ''' Any checkbox change copies every checkbox back into the settings, not just the sender, so
  ''' settings and controls stay fully in step. Unlike ValueChanged, this handler does not check for
  ''' a missing settings object.
  ''' </summary>
  Private Sub ControlChanged(sender As Object, e As System.EventArgs) Handles chkDisplayDisabledOrteTree.CheckedChanged, chkDisplayDisabledOrteTreeList.CheckedChanged, chkShowOrteUndGebieteIcon.CheckedChanged, chkShowOrteUndGebieteIcon.CheckedChanged, chkExcludeAddInData.CheckedChanged, chkMarkActiveControl.CheckedChanged, chkPflichtfelderHervorheben.CheckedChanged, chkAntwortzeit.CheckedChanged, chkShowHabitat.CheckedChanged, chkShowTimeLine.CheckedChanged, chkShowGefaehrdungKonfliktMassnahme.CheckedChanged, chkShowFFHMonitoring.CheckedChanged, chkShowRegionen.CheckedChanged, chkShowShapeData.CheckedChanged, chkShowGeoItemsOther.CheckedChanged, chkShowGeoItemsNaturraum.CheckedChanged, chkShowGeoItemsAdministrative.CheckedChanged, chkShowRLStand.CheckedChanged

    If _NoToDo Then Exit Sub
    _HasChanged = True

    _ViewSettings.IsExcludeAddInData = chkExcludeAddInData.Checked
    _ViewSettings.IsMarkActiveControl = chkMarkActiveControl.Checked
    _ViewSettings.IsMarkRequiredControls = chkPflichtfelderHervorheben.Checked
    _ViewSettings.IsShowServerResponseTime = chkAntwortzeit.Checked
    _ViewSettings.IsDisplayDisabledOrte_Tree = chkDisplayDisabledOrteTree.Checked
    _ViewSettings.IsDisplayDisabledOrte_TreeList = chkDisplayDisabledOrteTreeList.Checked
    _ViewSettings.IsShowOrteUndGebieteIcon = chkShowOrteUndGebieteIcon.Checked
    _ViewSettings.IsShowRLStand = chkShowRLStand.Checked
    _ViewSettings.IsShowGebieteHabitat = chkShowHabitat.Checked
    _ViewSettings.IsShowGebieteTimeLine = chkShowTimeLine.Checked
    _ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = chkShowGefaehrdungKonfliktMassnahme.Checked
    _ViewSettings.IsShowGebieteFFH = chkShowFFHMonitoring.Checked
    _ViewSettings.IsShowGebieteRegionen = chkShowRegionen.Checked
    _ViewSettings.IsShowGebieteShapeData = chkShowShapeData.Checked
    _ViewSettings.IsShowGeographicItemsAdministrativ = chkShowGeoItemsAdministrative.Checked
    _ViewSettings.IsShowGeographicItemsNaturraum = chkShowGeoItemsNaturraum.Checked
    _ViewSettings.IsShowGeographicItemsOther = chkShowGeoItemsOther.Checked

  End Sub

  ''' <summary>
  ''' Shared by all combo boxes and the EPSG selector. Every numeric value is written back on each
  ''' change. A value that IsNumber rejects, such as an empty selection, leaves the stored setting
  ''' untouched.
  ''' </summary>
  Private Sub ValueChanged() Handles cboListFrozenColumns.ValueChanged, cboNotation.ValueChanged, cboRaster.ValueChanged, cboVisualTheme.ValueChanged, cboListItemSize.ValueChanged, cboListItemFont.ValueChanged, cboEPSG.EPSGChanged

    If _NoToDo Then Exit Sub
    If _ViewSettings Is Nothing Then Exit Sub

    _HasChanged = True

    If IsNumber(cboVisualTheme.Value) Then _ViewSettings.VisualTheme = CInt(cboVisualTheme.Value)
    If IsNumber(cboEPSG.EPSG) Then _ViewSettings.EPSG = cboEPSG.EPSG
    If IsNumber(cboNotation.Value) Then _ViewSettings.Notation = CInt(cboNotation.Value)
    If IsNumber(cboRaster.Value) Then _ViewSettings.RasterType = CInt(cboRaster.Value)
    If IsNumber(cboListItemSize.Value) Then _ViewSettings.ListItemSize = CInt(cboListItemSize.Value)
    If IsNumber(cboListItemFont.Value) Then _ViewSettings.ListItemFont = CInt(cboListItemFont.Value)
    If IsNumber(cboListFrozenColumns.Value) Then _ViewSettings.FrozenColumns = CInt(cboListFrozenColumns.Value)

  End Sub

End Class
