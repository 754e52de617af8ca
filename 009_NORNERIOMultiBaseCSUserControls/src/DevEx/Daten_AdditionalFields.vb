' Hosts nine optional input fields for a clsBeobachtung object and lets the user show or hide each
' field through a check-item context menu, with the choices kept in the application options.
' Setting Application runs InitControl, which builds the header button and the menu and applies
' the stored visibility. Most members read _App or Optionen, so Application has to be set first.
' RefreshData copies values from Beobachtung into the editors, and WriteDataToBeobachtung copies
' the visible editors back. StoreData writes the data, persists it only when change flags are set,
' and raises Stored on success, while CanEdit and Beobachtung together decide whether the editors
' are read-only.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class Daten_AdditionalFields

  Private Const cErrorSource As String = "MultiBaseCS.UserControls"
  Private Const cErrorModul As String = "Daten_AdditionalFields"

  ''' <summary>
  ''' Guards InitControl so it runs once, and the Application setter resets it so a newly assigned
  ''' application rebuilds the button and the menu.
  ''' </summary>
  Private _IsInit As Boolean = False
  ''' <summary>
  ''' Supplies the options, the resource images and the shared combo datasets; Optionen and
  ''' CheckCombo dereference it directly, so using them before Application is set raises a
  ''' NullReferenceException.
  ''' </summary>
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Defaults to editable; CanEditInt combines it with the GUID check, so True alone does not make
  ''' the fields writable.
  ''' </summary>
  Private _CanEdit As Boolean = True
  Private _Beobachtung As clsBeobachtung = Nothing
  ''' <summary>
  ''' Stays Nothing until CreateContextMenu has run, and ZeigeSichtbarkeitsmenue returns without
  ''' showing anything while it is Nothing.
  ''' </summary>
  Private _ContextMenu As DXPopupMenu = Nothing
  ''' <summary>
  ''' Builds the context menu and later finds its check items again by their eMenuConstants value,
  ''' which SetMenuCheck relies on.
  ''' </summary>
  Private ReadOnly _MenuHelfer As New clsContextMenu

#Region "Events"

  ''' <summary>
  ''' Raised only by StoreData, after Beobachtung.Store succeeds and when the caller passed
  ''' RaiseStoreEvent = True.
  ''' </summary>
  Public Event Stored()
  ''' <summary>
  ''' Raised after a visibility toggle, once the option has been stored and the layout rebuilt, so
  ''' handlers already see the new layout.
  ''' </summary>
  Public Event VisibleFieldsChanged()

#End Region

#Region "Properties"

  ''' <summary>
  ''' Assigning a new object only refreshes the read-only state; the editors keep their old values
  ''' until RefreshData is called.
  ''' </summary>
  Public Property Beobachtung As clsBeobachtung
    Get
      Return _Beobachtung
    End Get
    Set(value As clsBeobachtung)
      _Beobachtung = value
      RefreshEnabled()
    End Set
  End Property

  ''' <summary>
  ''' Changing this reapplies read-only state to every editor at once through RefreshEnabled.
  ''' </summary>
  Public Property CanEdit As Boolean
    Get
      Return _CanEdit
    End Get
    Set(value As Boolean)
      _CanEdit = value
      RefreshEnabled()
    End Set
  End Property

  ''' <summary>
  ''' Sind die Eingabefelder beabeitbar
  ''' </summary>
  Private Readonly Property CanEditInt As Boolean
    Get
      ' When GUID_Empty reports the GUID as empty, every editor is read-only even if CanEdit is
      ' True.
      If GUID_Empty(Me.GUID_Daten) Then
        Return False
      Else
        Return Me.CanEdit
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gibt die Optionen zurück
  ''' </summary>
  Private ReadOnly Property Optionen As clsOptionen
    Get
      ' Every visibility flag is read from and written to this options object, so the menu, the
      ' layout and AnzahlGefuellt all share one source.
      Return _App.Optionen
    End Get
  End Property

  Public ReadOnly Property GUID_Daten As String
    Get
      ' Returns an empty string instead of failing when no Beobachtung is assigned.
      If Me.Beobachtung Is Nothing Then
        Return ""
      Else
        Return Me.Beobachtung.GUID_Daten
      End If
    End Get
  End Property

  ''' <summary>
  ''' Prüft, wie viele Felder in diesem Control im Moment gefüllt sind
  ''' </summary>
  Public ReadOnly Property AnzahlGefuellt As Integer
    Get

      ' Counts only fields whose layout item is visible and holds a value, so hidden fields count
      ' as empty. Example: Masse "12,5" visible, Durchgang "3" hidden and a date in a visible
      ' GeprueftAm gives 2.
      Dim nAnzahl As Integer = 0

      If IstGefuellt(itemDurchgang, txtDurchgang.Value) Then nAnzahl += 1

      ' The date editor has no Value string, so it is tested inline through its visibility and
      ' EditValue instead of through IstGefuellt.
      If itemGeprueftAm.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always AndAlso Not txtGeprueftAm.EditValue Is Nothing Then nAnzahl += 1
      ' The person field holds a GUID, so a Nothing value becomes an empty string and is then
      ' judged by GUID_Empty instead of by whitespace.
      If IstAusgewaehlt(itemGeprueftVon, If(txtGeprueftVon.Value?.ToString(), "")) Then nAnzahl += 1
      If IstGefuellt(itemGeprueftInfo, txtGeprueftInfo.Value) Then nAnzahl += 1
      If IstGefuellt(itemMasse, txtMasse.Value) Then nAnzahl += 1

      If IstGefuellt(itemLenUnterarm, txtLenUnterarm.Value) Then nAnzahl += 1
      If IstGefuellt(itemLen5Finger, txtLen5Finger.Value) Then nAnzahl += 1
      If IstGefuellt(itemLenDaumen, txtLenDaumen.Value) Then nAnzahl += 1
      If IstGefuellt(itemMerkmal, txtMerkmal.Value) Then nAnzahl += 1

      Return nAnzahl

    End Get
  End Property

  ''' <summary>
  ''' Returns False for a missing or hidden item before looking at the text; a value made only of
  ''' whitespace counts as not filled.
  ''' </summary>
  Private Shared Function IstGefuellt(oItem As DevExpress.XtraLayout.BaseLayoutItem, sWert As String) As Boolean
    If oItem Is Nothing Then Return False
    If oItem.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then Return False
    Return Not String.IsNullOrWhiteSpace(sWert)
  End Function

  ''' <summary>
  ''' Same visibility rule as IstGefuellt, but emptiness is decided by GUID_Empty, so a value the
  ''' combo holds while nothing is chosen does not count.
  ''' </summary>
  Private Shared Function IstAusgewaehlt(oItem As DevExpress.XtraLayout.BaseLayoutItem, sGUID As String) As Boolean
    If oItem Is Nothing Then Return False
    If oItem.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then Return False
    Return Not GUID_Empty(sGUID)
  End Function

#Region "Design"

  ''' <summary>
  ''' The header text and the group border are switched together; CreateMenuButton checks this
  ''' property, so it must be set before Application if the header button is wanted.
  ''' </summary>
  Public Property IsShowHeader As Boolean
    Get
      Return Root.TextVisible
    End Get
    Set(value As Boolean)
      Root.TextVisible = value
      Root.GroupBordersVisible = value
    End Set
  End Property

#End Region

#End Region

#Region "Control Init"

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' A Nothing value is ignored and keeps the previous application and its initialisation.
      If value Is Nothing Then Return

      _App = value
      ' Forces InitControl to run again even if the control was already initialised with another
      ' application.
      _IsInit = False
      InitControl()

    End Set
  End Property

  ''' <summary>
  ''' Initialisiert und optimiert das Control
  ''' </summary>
  Public Sub InitControl()

    ' Returns early on repeated calls so the menu and the header button are not rebuilt.
    If _IsInit Then Return

    CreateMenuButton()

    CreateContextMenu()

    RefreshDesign()

    _IsInit = True

    ' Processes pending window messages so the layout changes made above are handled before the
    ' caller continues.
    System.Windows.Forms.Application.DoEvents()

  End Sub

#Region "Menu"

  ''' <summary>
  ''' Erstellt Menüheader des Abschnitts mit dem Menü für die Sichtbarkeit
  ''' </summary>
  Private Sub CreateMenuButton()

    ' Without a visible header there is no place for the button; the menu can still be opened
    ' through ZeigeSichtbarkeitsmenue.
    If Not IsShowHeader Then Return

    Dim oButton As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    With oButton
      .Caption = "Sichtbarkeit von Eingabefeldern"
      .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eFilter_16x16)
      .UseCaption = False
      .UseImage = True
      .Visible = True
    End With

    ' Clearing first keeps a repeated initialisation from leaving two filter buttons in the
    ' header.
    Me.Root.CustomHeaderButtons.Clear()
    Me.Root.CustomHeaderButtons.Add(oButton)


    AddHandler Root.CustomButtonClick, AddressOf MenuButton_Click

  End Sub

  ''' <summary>
  ''' Erstellt das Kontextmenü zur Steuerung der sichtbaren Felder
  ''' </summary>
  Private Sub CreateContextMenu()

    ' Attaches the menu to LayoutMain; each check item below carries its eMenuConstants value as
    ' key, starts from the stored option and routes clicks to Menu_Clicked.
    _ContextMenu = _MenuHelfer.AddContextMenu(Me.LayoutMain)

    'Weitere Eingabefelder
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang, Optionen.ViewControlSettingsAdditionalFields.IsDurchgang, "Durchgang ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm, "Geprüft am ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon, "Geprüft von ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo, "Geprüft (Info) ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Masse.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Masse, Optionen.ViewControlSettingsAdditionalFields.IsMasse, "Gewicht ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm, Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm, "Länge Unterarm ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger, Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger, "Länge 5. Finger ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen, Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen, "Länge Daumen ein- oder ausblenden", False, AddressOf Menu_Clicked)
    _MenuHelfer.AddContextMenuCheckItem(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal.ToString, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal, Optionen.ViewControlSettingsAdditionalFields.IsMerkmal, "Merkmal ein- oder ausblenden", False, AddressOf Menu_Clicked)

  End Sub


  Private Sub MenuButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
    ZeigeSichtbarkeitsmenue()
  End Sub

  ''' <summary>
  ''' Opens the visibility menu at the current mouse position, converted into client coordinates of
  ''' the anchor control, which defaults to LayoutMain.
  ''' </summary>
  Public Sub ZeigeSichtbarkeitsmenue(Optional oBezug As Control = Nothing)

    If _ContextMenu Is Nothing Then Return

    If oBezug Is Nothing Then oBezug = Me.LayoutMain

    ' Check marks are synced from the options just before showing, because ChangeFieldsVisible can
    ' also be called from outside the menu.
    RefreshMenuChecks()
    _ContextMenu.ShowPopup(oBezug, oBezug.PointToClient(MousePosition))

  End Sub

  ''' <summary>
  ''' Reapplies every stored flag to the matching check item so the menu matches the options.
  ''' </summary>
  Private Sub RefreshMenuChecks()

    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang, Optionen.ViewControlSettingsAdditionalFields.IsDurchgang)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Masse, Optionen.ViewControlSettingsAdditionalFields.IsMasse)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm, Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger, Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen, Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen)
    SetMenuCheck(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal, Optionen.ViewControlSettingsAdditionalFields.IsMerkmal)

  End Sub

  ''' <summary>
  ''' Items that GetMenuCheckItem cannot find are skipped without error.
  ''' </summary>
  Private Sub SetMenuCheck(nMenu As clsEnums.eMenuConstants, bChecked As Boolean)
    Dim oMenu As DXMenuCheckItem = _MenuHelfer.GetMenuCheckItem(_ContextMenu, nMenu)
    If oMenu Is Nothing Then Return

    oMenu.Checked = bChecked

  End Sub

  ''' <summary>
  ''' Turns a click on a visibility check item into a toggle of the matching option.
  ''' </summary>
  Private Sub Menu_Clicked(sender As Object, e As EventArgs)

    Dim oMenuItem As DXMenuItem = TryCast(sender, DXMenuItem)

    ' Closes the GeprueftVon popup before any check, so it also closes when the click is then
    ' ignored.
    CloseCombos()

    If oMenuItem Is Nothing Then Return
    If oMenuItem.Tag Is Nothing Then Return
    ' The Tag holds the eMenuConstants value; items without a numeric Tag are ignored, so CInt
    ' below cannot fail on it.
    If Not IsNumber(oMenuItem.Tag) Then Return

    System.Windows.Forms.Application.DoEvents()
    Dim nMenu As Integer = CInt(oMenuItem.Tag)

    ' Only the nine visibility constants are passed on; any other numeric Tag does nothing.
    Select Case nMenu

      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Masse,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo,
           clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal
        ChangeFieldsVisible(CInt(oMenuItem.Tag))

    End Select

  End Sub

  ''' <summary>
  ''' Flips one option flag, persists the options, rebuilds the layout and raises
  ''' VisibleFieldsChanged. Example: IsMasse True becomes False, Store runs, and RefreshDesign sets
  ''' itemMasse to Never.
  ''' </summary>
  Public Sub ChangeFieldsVisible(nField As clsEnums.eMenuConstants)

    Select Case nField

      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger : Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger = Not Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen : Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen = Not Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm : Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm = Not Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Masse : Optionen.ViewControlSettingsAdditionalFields.IsMasse = Not Optionen.ViewControlSettingsAdditionalFields.IsMasse
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm : Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon : Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo : Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal : Optionen.ViewControlSettingsAdditionalFields.IsMerkmal = Not Optionen.ViewControlSettingsAdditionalFields.IsMerkmal
      Case clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang : Optionen.ViewControlSettingsAdditionalFields.IsDurchgang = Not Optionen.ViewControlSettingsAdditionalFields.IsDurchgang
      ' An unknown constant returns here, so nothing is stored, redrawn or raised.
      Case Else : Return
    End Select

    ' Persisting comes before the redraw, so the layout and handlers of VisibleFieldsChanged work
    ' from the stored state.
    Optionen.Store()

    RefreshDesign()

    RaiseEvent VisibleFieldsChanged()

  End Sub

#End Region

#End Region

#Region "Control Daten"

#Region "Init Data"

  ''' <summary>
  ''' Empties every editor; the person combo goes through CheckCombo, so its blank value is replaced
  ''' by the formatted empty GUID.
  ''' </summary>
  Private Sub Clear()

    txtGeprueftAm.EditValue = Nothing
    txtLen5Finger.Value = ""
    txtLenDaumen.Value = ""
    txtLenUnterarm.Value = ""
    txtMasse.Value = ""
    txtGeprueftInfo.Value = ""
    txtMerkmal.Value = ""
    txtDurchgang.Value = ""
    CheckCombo(txtGeprueftVon, "")
  End Sub

  ''' <summary>
  ''' Initiert die Dateneingabefelder
  ''' </summary>
  Public Function RefreshData(Optional ReloadCombos As Boolean = False) As Boolean

    ' Refreshes the shared Beobachter dataset and clears the combo's table before values are
    ' loaded, so the selection is built on current entries.
    If ReloadCombos Then
      _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
      txtGeprueftVon.ClearDataTable()
    End If

    ' Clearing first means a missing Beobachtung leaves all editors empty instead of showing the
    ' previous record.
    Me.Clear()

    If Not Me.Beobachtung Is Nothing Then

      With Me.Beobachtung

        ' Durchgang is nullable, so a missing value shows as an empty field and not as 0.
        If .Zusatz.Durchgang.HasValue Then
          txtDurchgang.Value = CStr(.Zusatz.Durchgang.Value)
        Else
          txtDurchgang.Value = ""
        End If

        txtGeprueftAm.EditValue = Nothing
        ' Resetting EditValue first keeps a date from the previous record when the new one has
        ' none.
        If .Datum_GeprueftAm.HasValue Then txtGeprueftAm.DateTime = .Datum_GeprueftAm.Value

        CheckCombo(txtGeprueftVon, .GUID_GeprueftVon)
        txtGeprueftInfo.Value = .Geprueft_Info

        txtMerkmal.Value = .Merkmal

        txtLen5Finger.Value = ""
        ' Periods become commas for the comma-decimal input that CDbl_DE reads back; if ToString
        ' gives "12.5", the field shows "12,5".
        If .Len5Finger.HasValue Then txtLen5Finger.Value = .Len5Finger.Value.ToString().Replace(".", ",")

        txtLenDaumen.Value = ""
        If .LenDaumen.HasValue Then txtLenDaumen.Value = .LenDaumen.Value.ToString().Replace(".", ",")

        txtLenUnterarm.Value = ""
        If .LenUnterarm.HasValue Then txtLenUnterarm.Value = .LenUnterarm.Value.ToString().Replace(".", ",")

        txtMasse.Value = ""
        If .Masse.HasValue Then txtMasse.Value = .Masse.Value.ToString().Replace(".", ",")

      End With


    End If

    ' Returns True in every case, even when no Beobachtung is assigned.
    Return True

  End Function

  ''' <summary>
  ''' Setzt die Änderbarkeit des Controls
  ''' </summary>
  Private Sub RefreshEnabled()
    ' Every editor follows CanEditInt; for GeprueftVon its button is also disabled so no selection
    ' can be opened while read-only.
    txtLen5Finger.IsReadOnly = Not CanEditInt
    txtLenDaumen.IsReadOnly = Not CanEditInt
    txtLenUnterarm.IsReadOnly = Not CanEditInt
    txtMasse.IsReadOnly = Not CanEditInt

    ' The date editor is a DevExpress editor and is locked through Properties.ReadOnly instead of
    ' IsReadOnly.
    txtGeprueftAm.Properties.ReadOnly = Not CanEditInt
    txtGeprueftVon.IsReadOnly = Not CanEditInt
    txtGeprueftVon.IsButtonEnabled = CanEditInt
    txtGeprueftInfo.IsReadOnly = Not CanEditInt

    txtMerkmal.IsReadOnly = Not CanEditInt
    txtDurchgang.IsReadOnly = Not CanEditInt

  End Sub

  ''' <summary>
  ''' Aktualisiert die optische Darstellung
  ''' </summary>
  Public Sub RefreshDesign()

    ' BeginUpdate and EndUpdate bundle the nine visibility changes into one relayout instead of
    ' nine.
    LayoutMain.BeginUpdate()

    SetItemVisible(itemDurchgang, Optionen.ViewControlSettingsAdditionalFields.IsDurchgang)
    SetItemVisible(itemGeprueftAm, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm)
    SetItemVisible(itemGeprueftVon, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon)
    SetItemVisible(itemGeprueftInfo, Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo)
    SetItemVisible(itemMasse, Optionen.ViewControlSettingsAdditionalFields.IsMasse)
    SetItemVisible(itemLenUnterarm, Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm)
    SetItemVisible(itemLen5Finger, Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger)
    SetItemVisible(itemLenDaumen, Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen)
    SetItemVisible(itemMerkmal, Optionen.ViewControlSettingsAdditionalFields.IsMerkmal)

    LayoutMain.EndUpdate()

    ' Showing or hiding items changes the layout height, so the scrolling state is recomputed
    ' afterwards.
    ApplyBildlauf()
  End Sub

  Private Sub ApplyBildlauf()
    If PanelScroll Is Nothing Then Return
    If LayoutMain Is Nothing Then Return
    ' Scrollbars are enabled only when the layout is taller than the visible area; for example a
    ' height of 400 in a client area of 300 enables them.
    PanelScroll.AutoScroll = (LayoutMain.Height > PanelScroll.ClientSize.Height)
  End Sub

  ''' <summary>
  ''' A resize changes the client height, so the scrolling state has to be recomputed.
  ''' </summary>
  Protected Overrides Sub OnResize(e As EventArgs)
    MyBase.OnResize(e)
    ApplyBildlauf()
  End Sub

  ''' <summary>
  ''' Uses Never for hidden items, which IstGefuellt and IstAusgewaehlt then treat as not filled.
  ''' </summary>
  Private Shared Sub SetItemVisible(oItem As DevExpress.XtraLayout.BaseLayoutItem, bVisible As Boolean)
    If bVisible Then
      oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
    Else
      oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End If
  End Sub

  ''' <summary>
  ''' Only acts for txtGeprueftVon; the combo's table is built when it is missing or when the shared
  ''' dataset has changed since the stored Ticks, otherwise its values are cleared.
  ''' </summary>
  Private Sub CheckCombo(Control As Object, sValue As String)

    Dim sFields As New List(Of String)

    If Control Is txtGeprueftVon Then

      ' A blank value is replaced by the formatted empty GUID so the combo always has a key to
      ' select.
      If sValue.Trim = "" Then
        Dim nGuid As Guid = Guid.Empty
        sValue = FormatGUID_Std(nGuid.ToString)
      End If

      If txtGeprueftVon.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtGeprueftVon.Ticks) Then
        sFields.Clear()
        sFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

        With txtGeprueftVon
          .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
          .OwnerForm = ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sFields)
        End With

      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtGeprueftVon.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
      End If

      ' Adds the value to the table if it is missing, so a stored GUID that is not among the
      ' dataset rows can still be set as Value.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGeprueftVon.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtGeprueftVon.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
      End If

      If txtGeprueftVon.MustRefresh Then txtGeprueftVon.Refresh()

      txtGeprueftVon.Value = sValue
      ' Stores the dataset's current timestamp so the next call can tell through IsUpdated whether
      ' the table must be rebuilt.
      txtGeprueftVon.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

    End If

  End Sub

  ''' <summary>
  ''' Closing the popup first lets the combo finish its selection before the menu or StoreData reads
  ''' its value.
  ''' </summary>
  Private Sub CloseCombos()
    txtGeprueftVon.ClosePopup(False)
  End Sub

#End Region

#Region "Store Data"

  ''' <summary>
  ''' Schreibt die Eingabedaten in die Datenklasse
  ''' </summary>
  Public Function WriteDataToBeobachtung(IsCopyBeobachtung As Boolean) As Boolean

    ' Returns False only when no Beobachtung is assigned. Only visible editors are written, so
    ' values of hidden fields stay as they are in the object.
    If Me.Beobachtung Is Nothing Then Return False

    With Me.Beobachtung

      If txtDurchgang.Visible Then
        ' Text that IsNumber rejects, including an empty field, clears the value instead of
        ' keeping the old one.
        If IsNumber(txtDurchgang.Value.Trim) Then
          .Zusatz.Durchgang = CInt(txtDurchgang.Value.Trim)
        Else
          .Zusatz.Durchgang = Nothing
        End If
      End If

      If txtLen5Finger.Visible Then
        If IsNumber(txtLen5Finger.Value.Trim) Then
          ' CDbl_DE reads the comma-decimal format that RefreshData writes, so "12,5" is stored as
          ' 12.5.
          .Len5Finger = CDbl_DE(txtLen5Finger.Value.Trim)
        Else
          .Len5Finger = Nothing
        End If
      End If

      If txtLenDaumen.Visible Then
        If IsNumber(txtLenDaumen.Value.Trim) Then
          .LenDaumen = CDbl_DE(txtLenDaumen.Value.Trim)
        Else
          .LenDaumen = Nothing
        End If
      End If

      If txtLenUnterarm.Visible Then
        If IsNumber(txtLenUnterarm.Value.Trim) Then
          .LenUnterarm = CDbl_DE(txtLenUnterarm.Value.Trim)
        Else
          .LenUnterarm = Nothing
        End If
      End If

      If txtMasse.Visible Then
        If IsNumber(txtMasse.Value.Trim) Then
          .Masse = CDbl_DE(txtMasse.Value.Trim)
        Else
          .Masse = Nothing
        End If
      End If

      If txtGeprueftAm.Visible Then
        ' Date.MinValue is treated like an empty editor and stored as no date.
        If txtGeprueftAm.EditValue Is Nothing OrElse txtGeprueftAm.DateTime = Date.MinValue Then
          .Datum_GeprueftAm = Nothing
        Else
          .Datum_GeprueftAm = txtGeprueftAm.DateTime
        End If
      End If

      If txtGeprueftVon.Visible Then .GUID_GeprueftVon = If(txtGeprueftVon.Value?.ToString(), "")
      If txtGeprueftInfo.Visible Then .Geprueft_Info = txtGeprueftInfo.Value
      If txtMerkmal.Visible Then .Merkmal = txtMerkmal.Value

      ' When copying, the check date, the person and the check note are cleared after the writes
      ' above, whether or not their editors are visible.
      If IsCopyBeobachtung Then
        .Datum_GeprueftAm = Nothing
        .GUID_GeprueftVon = ""
        .Geprueft_Info = ""

      End If

    End With

    Return True

  End Function

  ''' <summary>
  ''' Schreibt die geänderten Daten in die Datenbank
  ''' </summary>
  Public Function StoreData(Optional RaiseStoreEvent As Boolean = True, Optional ByRef ErrorMessage As String = "") As Boolean

    ' The combo is closed first so a value still being picked is included. No Beobachtung counts
    ' as success, while an empty data GUID fails without writing anything.
    CloseCombos()

    If Me.Beobachtung Is Nothing Then Return True
    If GUID_Empty(Me.Beobachtung.GUID_Daten) Then Return False

    If Not WriteDataToBeobachtung(False) Then
      ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
      Return False
    End If

    ' With none of the four change flags set, the call succeeds without validation or a database
    ' write.
    If Not Me.Beobachtung.HasChanges And Not Me.Beobachtung.HasChangesDetails And Not Me.Beobachtung.HasChangesZusatz And Not Me.Beobachtung.HasChangesAutoData Then Return True

    ' Validation failures are returned as text through ErrorMessage, and nothing is stored.
    If Not Me.Beobachtung.CanStore Then
      ErrorMessage = StringListToString(Me.Beobachtung.LastCanStoreErrors)
      Return False
    End If

    ' Changes flagged only in HasChangesAutoData pass validation but end in the Else branch below,
    ' returning True without Store.
    If Me.Beobachtung.HasChanges Or Me.Beobachtung.HasChangesDetails Or Me.Beobachtung.HasChangesZusatz Then

      If Me.Beobachtung.Store Then
        ' Stored is raised only after a successful write and can be suppressed by the caller.
        If RaiseStoreEvent Then RaiseEvent Stored()
        Return True

      Else

        ' A failed Store reports the same error list that CanStore fills.
        ErrorMessage = StringListToString(Me.Beobachtung.LastCanStoreErrors)
        Return False

      End If

    Else
      Return True

    End If

  End Function

#End Region

#End Region

End Class
End Namespace
