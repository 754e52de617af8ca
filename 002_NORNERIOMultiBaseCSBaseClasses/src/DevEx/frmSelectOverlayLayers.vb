' Shows the overlay map services from OverlayMaps in a read-only grid and lets the user switch
' their visibility, enter credentials and override their minimum and maximum ScaleHint. The caller
' sets OverlayMaps and OverlayMapsVisible before RefreshData runs. RefreshData builds a DataTable
' and hands it to SimpleFilterBar, and RefreshList then binds the grid to the filter bar's
' BindingSource, sorts it and updates the hit count. ScaleHint overrides are stored in the
' registry section "WMS-ScaleHints" under the lowercased map key and take precedence over the
' service's own values. OK copies the grid's Sichtbar column back into OverlayMapsVisible, while
' credentials are written straight into the service entries.
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
''' <summary>
''' Dialogfenster zum Auswählen der Overlay-Maps mit Bundesland, Bezeichnung und ScaleHint.
''' </summary>
Public Class frmSelectOverlayLayers
#Region "Konstanten"
  ''' <summary>
  ''' Used for the grid's stored settings and for restoring and saving the window status, so both
  ''' share one registry name.
  ''' </summary>
  Private Const cRegistryName As String = "BaseClasses.frmSelectOverlayLayers"
  ''' <summary>
  ''' Abstand der Karte zum nächsten Steuerelement nach links, oben und rechts.
  ''' </summary>
  Private Const cKartenrand As Integer = 8
#End Region

#Region "Deklarationen"
  ''' <summary>
  ''' Keyed by the map key that also fills the hidden "Key" column, which links grid rows back to
  ''' their service entries.
  ''' </summary>
  Private _OverlayMaps As New Dictionary(Of String, NORNERIO.Standard.GIS.clsWMSService)
  ''' <summary>
  ''' Has no default instance: RefreshData reads an entry for every key of _OverlayMaps, and OK
  ''' writes back only keys that already exist here.
  ''' </summary>
  Private _OverlayMapsVisible As Dictionary(Of String, Boolean)

  Private _App As clsApplication = Nothing

  Private _DataTable As DataTable = Nothing

  ''' <summary>
  ''' Menu_Clicked compares the clicked item's Tag with the CMNU constants below, so the IDs passed
  ''' to EintragAnlegen must match them.
  ''' </summary>
  Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
  Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

  ''' <summary>
  ''' Flag für den Kontextmenüpunkt: ZugangsdatenFestlegen
  ''' </summary>
  Private Const frmMasterData_CMNU_SetCredentials As Integer = 1001
  ''' <summary>
  ''' Flag für den Kontextmenüpunkt: SetScaleHint
  ''' </summary>
  Private Const frmMasterData_CMNU_SetScaleHint As Integer = 1002
  ''' <summary>
  ''' Flag für den Kontextmenüpunkt: SetScaleHintMin
  ''' </summary>
  Private Const frmMasterData_CMNU_SetScaleHintMin As Integer = 1003
  ''' <summary>
  ''' Flag für den Kontextmenüpunkt: SetScaleHintMax
  ''' </summary>
  Private Const frmMasterData_CMNU_SetScaleHintMax As Integer = 1004
#End Region

#Region "Initialisierung"
  ''' <summary>
  ''' Konstruktor
  ''' </summary>
  ''' <param name="Application"></param>
  Public Sub New(ByVal Application As clsApplication)

    InitializeComponent()

    ' Stored before InitControl, which reads app title, options and colours from it.
    _App = Application

    Fusszeile.Einrichten(lblTreffer)
    InitControl()
  End Sub
#End Region

#Region "Eigenschaften"
  ''' <summary>
  ''' Dictionary mit den Overlay-Maps
  ''' </summary>
  Public Property OverlayMaps As Dictionary(Of String, NORNERIO.Standard.GIS.clsWMSService)
    Get
      Return _OverlayMaps
    End Get
    Set(value As Dictionary(Of String, NORNERIO.Standard.GIS.clsWMSService))
      _OverlayMaps = value
    End Set
  End Property

  ''' <summary>
  ''' Name von allen sichtbaren Overlay-Maps
  ''' </summary>
  Public Property OverlayMapsVisible As Dictionary(Of String, Boolean)
    Get
      Return _OverlayMapsVisible
    End Get
    Set(value As Dictionary(Of String, Boolean))
      _OverlayMapsVisible = value
    End Set
  End Property
#End Region

#Region "Methoden"
#Region "Steuerelementeigenschaften"
  ''' <summary>
  ''' Wird ausgelöst, wenn das Formular geladen wird.
  ''' </summary>
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)

    ' The sizing is applied once now and queued once more, to run after the messages already
    ' waiting on the UI thread have been handled.
    UebernehmeMasse()

    If IsHandleCreated Then
      BeginInvoke(New MethodInvoker(AddressOf UebernehmeMasse))
    End If
  End Sub

  Private Sub UebernehmeMasse()
    '# Die Mindesthöhe des LayoutItems "itemFilter" vom FilterControl übernehmen, damit die Suchfelder ungequetscht dargestellt werden!
    Dim intFilterHeight As Integer = SimpleFilterBar.MinimumSize.Height

    ' Without a positive minimum height the layout is left unchanged, so a zero-height filter bar
    ' never collapses the group.
    If intFilterHeight <= 0 Then Exit Sub

    ' BeginUpdate and EndUpdate bracket the size changes so the layout is recalculated once rather
    ' than after each constraint.
    LayoutMain.BeginUpdate()

    '# Das LayoutItem "itemFilter" auf die Filterhöhe festlegen
    itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    ' Equal MinSize and MaxSize fix the item's height, while width 0 leaves the width
    ' unconstrained.
    itemFilter.MinSize = New Size(0, intFilterHeight)
    itemFilter.MaxSize = New Size(0, intFilterHeight)

    '# Die Filterhöhe + 2x 4 Pixel (LayoutGroup grpFilter hat interne Abstände zum LayoutItem "itemFilter") als Mindesthöhe dem grpFilter zuweisen.
    Dim intFilterHeightPlus As Integer = intFilterHeight + 8

    ' Example: a filter bar MinimumSize height of 24 gives itemFilter 24 and grpFilter 24 + 8 =
    ' 32.
    grpFilter.MinSize = New Size(0, intFilterHeightPlus)
    grpFilter.MaxSize = New Size(0, intFilterHeightPlus)

    LayoutMain.EndUpdate()
  End Sub

  Public Sub InitControl()

    AutoAcceptButton = False

    '# Datagrid konfigurieren
    With GridGroupingControl
      ' AppTitle and RegistryName together identify where the grid keeps its column and layout
      ' settings.
      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName
      .IsUseInternColumnRemove = True
      .IsUseInternColumnSelection = True
      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = True
      .InternContextmenuOnHeaders_Enabled = True
      .InternContextmenuOnHeaders_ShowEnableFilterBar = True
      .IsReadOnly = True
      .IsUseAutoColumnWidths = True
      .AllowUserResizeRows = False
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
      .SelectionBackColor = _App.System.SelectionColor
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
      ' Captions are keyed by DataTable column name, so they must match the column names created
      ' in RefreshData.
      .ColumnCaptions.Add("ScaleHintMin", "ScaleHint (Minimum)")
      .ColumnCaptions.Add("ScaleHintMax", "ScaleHint (Maximum)")
      ' The Key column is needed for matching rows to services but is hidden here and, below, from
      ' the filter bar.
      .ExcludeColumns.Add("Key")
    End With

    '# Layout: Root-Item
    Dim objSchriftart As Font = NORNERIO.Standard.Controls.clsFunctions.GetListItemFont(_App.Optionen.ViewSettings.ListItemSize, _App.Optionen.ViewSettings.ListItemFont)

    ' The group font is only overridden when a list font can be built from the options, otherwise
    ' the designer font stays.
    If objSchriftart IsNot Nothing Then
      Root.AppearanceGroup.Font = New Font(objSchriftart, FontStyle.Bold)
      Root.AppearanceGroup.Options.UseFont = True
    End If

    '# Suchbar: Feldnamen einsetzen
    With SimpleFilterBar
      ' NumericFields is cleared, so none of the columns, including the two Double ScaleHint
      ' columns, is registered as numeric in the search bar.
      .NumericFields.Clear()

      .FieldCaptions.Add("ScaleHintMin", "ScaleHint (Minimum)")
      .FieldCaptions.Add("ScaleHintMax", "ScaleHint (Maximum)")
      .ExcludeColumns.Add("Key")
    End With

    '# Kontextmenü hinzufügen
    ContextMenu_Init()

    ' Window size and position come from the stored form status, with 800x600 centred on screen as
    ' the default; frmSelectOverlayLayers_Closing saves them again.
    _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
  End Sub

#Region "Kontextmenü"
  ''' <summary>
  ''' Kontextmenü einrichten
  ''' </summary>
  Private Sub ContextMenu_Init()
    '# ContextMenu der Grid-Steuerlemente überschreiben

    '# Einträge 
    _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

    ' Credentials and the two ScaleHint entries call Menu_Clicked, while the ScaleHint submenu
    ' itself only groups them.
    _MenuHelfer.EintragAnlegen(_ContextMenu, frmMasterData_CMNU_SetCredentials, "Zugangsdaten festlegen", Nothing, "Zugangsdaten für den Kartendienst festlegen", AddressOf Menu_Clicked)
    Dim mnuScaleHint As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelfer.UntermenuAnlegen(_ContextMenu, frmMasterData_CMNU_SetScaleHint, "ScaleHint festlegen", Nothing)
    _MenuHelfer.EintragAnlegen(mnuScaleHint, frmMasterData_CMNU_SetScaleHintMin, "Minimum-Wert festlegen", Nothing, "ScaleHintMin für den Kartendienst festlegen", AddressOf Menu_Clicked)
    _MenuHelfer.EintragAnlegen(mnuScaleHint, frmMasterData_CMNU_SetScaleHintMax, "Maximum-Wert festlegen", Nothing, "ScaleHintMax für den Kartendienst festlegen", AddressOf Menu_Clicked)

    ' Assigning the menu to the grid replaces its default context menu.
    GridGroupingControl.ContextMenuDev = _ContextMenu
  End Sub

  ''' <summary>
  ''' Kontextmenü
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
    Dim objTag As Object = Nothing

    ' Any sender that is not a DXMenuItem leaves the Tag empty, so the numeric check below exits.
    Dim mnu As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
    If mnu IsNot Nothing Then
      objTag = mnu.Tag
    End If

    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(objTag) = False Then Exit Sub

    ' The submenu ID 1002 and any other number match no case and do nothing.
    Select Case CInt(objTag)
      Case frmMasterData_CMNU_SetCredentials
        SetSelectedCredentials()
      Case frmMasterData_CMNU_SetScaleHintMin
        SetScaleHint(True)
      Case frmMasterData_CMNU_SetScaleHintMax
        SetScaleHint(False)
    End Select
  End Sub

#End Region

  ''' <summary>
  ''' Dialog zum Anzeigen und setzen der ScaleHint (Min und Max)
  ''' </summary>
  ''' <param name="SetMinValue">Wenn True, soll MinimaleValue gesetzt weden, sonst MaxValue</param>
  Public Sub SetScaleHint(ByVal SetMinValue As Boolean)
    Dim strWMSName As String = ""
    Dim strValue As String = ""

    Using frmInput As New frmInput
      '# zu bearbeitenden WMS ermitteln
      strWMSName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "Key"), "").ToString

      '# aktuellen Value ermitteln
      '# ScaleHintMin oder Max?
      If SetMinValue = True Then strValue = _App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", strWMSName.ToLower, "ScaleHintMin", "")
      If SetMinValue = False Then strValue = _App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", strWMSName.ToLower, "ScaleHintMax", "")

      ' An empty registry value means no override yet, so the service's own ScaleHint is offered
      ' as the starting value.
      If strValue.Trim = "" Then
#Region "ScaleHint aus WMS-Dictionary ermitteln"
        For Each kvpOverlayMap As KeyValuePair(Of String, NORNERIO.Standard.GIS.clsWMSService) In _OverlayMaps
          ' Keys are compared trimmed and lowercased, and only the first match is used.
          If kvpOverlayMap.Key.Trim.ToLower = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "Key"), "").ToString.Trim.ToLower Then
            If SetMinValue = True Then strValue = CStr(kvpOverlayMap.Value.ScaleHint_Min)
            If SetMinValue = False Then strValue = CStr(kvpOverlayMap.Value.ScaleHint_Max)
            Exit For
          End If
        Next
#End Region
      End If

      '# Einen Wert über einen Input-Dialog angeben
      With frmInput
        .Title = "MultiBaseCS"
        If SetMinValue = True Then .HeaderText = "ScaleHint-Minimum festlegen"
        If SetMinValue = False Then .HeaderText = "ScaleHint-Maximum festlegen"
        .IsHeaderVisible = True

        ' Input is limited to digits, so the saved override is a non-negative whole number or
        ' empty.
        .InputType = NORNERIO.Standard.Controls.DevEx.frmInput.eInputType.Integer
        .AllowedChars = "0123456789"
        .Value = strValue
      End With

      ' Cancelling leaves the registry and the grid unchanged.
      If frmInput.ShowDialog(Me.ParentForm) <> DialogResult.OK Then Exit Sub

      strValue = CStr(frmInput.Value)
    End Using

    '# Alle ausgewählten WMS's aktualisieren
    For intCount As Integer = GridGroupingControl.AnzahlAusgewaehlt - 1 To 0 Step -1
      ' The loop runs from the last selection index down to 0, writing the same value under each
      ' selected row's lowercased key.
      strWMSName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(intCount, "Key"), "").ToString

      If SetMinValue = True Then _App.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", strWMSName.ToLower, "ScaleHintMin", strValue)
      If SetMinValue = False Then _App.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", strWMSName.ToLower, "ScaleHintMax", strValue)
    Next

    ' RefreshData rebuilds Sichtbar from OverlayMapsVisible, which does not yet hold checkbox
    ' changes made in this dialog, so the current values are saved by Key and restored afterwards.
    Dim dicSichtbar As New Dictionary(Of String, Boolean)
    For Each objRow As DataRowView In GridGroupingControl.Zeilen
      dicSichtbar(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRow("Key"), "").ToString) = CBool(objRow("Sichtbar"))
    Next

    ' RefreshData must run before RefreshList, because RefreshList binds the grid to the
    ' BindingSource that RefreshData has just given to the filter bar.
    RefreshData()
    RefreshList()

    For Each objRow As DataRowView In GridGroupingControl.Zeilen
      strWMSName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRow("Key"), "").ToString
      ' Rows whose key was not in the snapshot keep the visibility taken from OverlayMapsVisible.
      If dicSichtbar.ContainsKey(strWMSName) Then objRow.Row("Sichtbar") = dicSichtbar(strWMSName)
    Next
  End Sub

  ''' <summary>
  ''' Im Dictionary bei den ausgwählten WMS-Diensten die Zugangsdaten festlegen (User fragen)
  ''' </summary>
  Public Sub SetSelectedCredentials()
    ' The entered values are copied out before the login dialog is disposed at the end of the
    ' Using block.
    Dim strUsername As String
    Dim strPassword As String

    Using frmLogin As New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
      With frmLogin
        .Text = _App.Version.AppTitle
        .HeaderText = "Zugangsdaten festlegen"
        .CaptionText = "Bitte geben Sie Ihre Zugangsdaten für den Kartendienst an."
        .Username = ""
        .Kennwort = ""

        ' Cancelling changes no service entry.
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        strUsername = .Username
        strPassword = .Kennwort
      End With
    End Using

    '# Alle ausgewählten WMS's aktualisieren
    Dim strWMSName As String

    ' For each selected row, the first service whose trimmed, lowercased key matches gets the same
    ' username and password; rows with no matching service are skipped.
    For intCount As Integer = GridGroupingControl.AnzahlAusgewaehlt - 1 To 0 Step -1
      strWMSName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(intCount, "Key"), "").ToString
      For Each kvpOverlayMap As KeyValuePair(Of String, NORNERIO.Standard.GIS.clsWMSService) In _OverlayMaps
        If kvpOverlayMap.Key.Trim.ToLower = strWMSName.Trim.ToLower Then
          ' Credentials go only into the service entries of the dictionary and are not written to
          ' the registry here.
          kvpOverlayMap.Value.UsernameIntern = strUsername
          kvpOverlayMap.Value.PasswordIntern = strPassword
          Exit For
        End If
      Next
    Next
  End Sub

  Public Sub RefreshData()
    '# vorhandenes DataTable entsorgen
    If _DataTable IsNot Nothing Then
      ' The previous table is disposed before a new one is built, because RefreshData also runs
      ' again after each ScaleHint change.
      _DataTable.Dispose()
      _DataTable = Nothing
    End If

    _DataTable = New DataTable

    With _DataTable
      ' Column order puts Sichtbar first, and GridGroupingControl_CellClick treats column index 0
      ' as the visibility checkbox.
      .Columns.Add("Sichtbar", Type.GetType("System.Boolean"))
      .Columns.Add("Bundesland", Type.GetType("System.String"))
      .Columns.Add("Bezeichnung", Type.GetType("System.String"))
      .Columns.Add("Layer", Type.GetType("System.String"))
      .Columns.Add("ScaleHintMin", Type.GetType("System.Double"))
      .Columns.Add("ScaleHintMax", Type.GetType("System.Double"))
      .Columns.Add("Key", Type.GetType("System.String"))
    End With

    Dim neueZeile As DataRow
    Dim dblScaleHint As Double

#Region "DataTable mit Overlay-Maps füllen"
    For Each kvpOverlayMap As KeyValuePair(Of String, NORNERIO.Standard.GIS.clsWMSService) In _OverlayMaps
      neueZeile = _DataTable.NewRow

      With neueZeile
        ' Throws if OverlayMapsVisible has no entry for this key.
        .Item("Sichtbar") = _OverlayMapsVisible(kvpOverlayMap.Key)
        .Item("Bundesland") = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(kvpOverlayMap.Value.Bundesland)
        .Item("Bezeichnung") = kvpOverlayMap.Value.Titel
        .Item("Layer") = kvpOverlayMap.Value.Layer
        .Item("Key") = kvpOverlayMap.Key
      End With

      ' A registry value of "-1" means no override; commas are replaced so that a stored "2,5"
      ' parses invariantly as 2.5.
      dblScaleHint = Double.Parse(CStr(_App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", kvpOverlayMap.Key.Trim.ToLower, "ScaleHintMin", "-1")).Replace(",", "."), Global.System.Globalization.CultureInfo.InvariantCulture)
      ' Example: no override and a service ScaleHint_Min of 5000 gives 5000; if the service value
      ' is 0 or less, the -1 remains and the cell stays DBNull.
      If dblScaleHint = -1 AndAlso kvpOverlayMap.Value.ScaleHint_Min > 0 Then dblScaleHint = kvpOverlayMap.Value.ScaleHint_Min
      If dblScaleHint > -1 Then neueZeile.Item("ScaleHintMin") = dblScaleHint

      dblScaleHint = Double.Parse(CStr(_App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", kvpOverlayMap.Key.Trim.ToLower, "ScaleHintMax", "-1")).Replace(",", "."), Global.System.Globalization.CultureInfo.InvariantCulture)
      If dblScaleHint = -1 AndAlso kvpOverlayMap.Value.ScaleHint_Max > 0 Then dblScaleHint = kvpOverlayMap.Value.ScaleHint_Max
      If dblScaleHint > -1 Then neueZeile.Item("ScaleHintMax") = dblScaleHint

      _DataTable.Rows.Add(neueZeile)
    Next
#End Region

    ' ReturnBindingSource makes the filter bar provide the BindingSource that RefreshList binds to
    ' the grid.
    SimpleFilterBar.ReturnBindingSource = True
    SimpleFilterBar.SetDataTable(_DataTable, False)

    ' Focus goes back to the search text after every rebuild, including the one after a ScaleHint
    ' change.
    SimpleFilterBar.SetFocusToFilterText()
  End Sub

  Public Sub RefreshList()
    GridGroupingControl.BeginUpdate()

    GridGroupingControl.SetDataSource(SimpleFilterBar.BindingSource, False, True)
    ' Any previous sort is cleared first, so rows always end up sorted by Bundesland and then by
    ' Bezeichnung.
    GridGroupingControl.SortierungAufheben()

    GridGroupingControl.SortierenNach("Bundesland", False, True)
    GridGroupingControl.SortierenNach("Bezeichnung", False, True)

    ' The count is shown after EndUpdate, so it reflects the rebound and filtered rows.
    GridGroupingControl.EndUpdate(True)
    GridGroupingControl.Refresh()

    TrefferzahlAnzeigen()
  End Sub
  ''' <summary>
  ''' Die Anzahl der gefilterte Zeilen im GridControl als Trefferzahl anzeigen.
  ''' </summary>
  Private Sub TrefferzahlAnzeigen()
    ' Returns quietly when there is no label, so RefreshList can also run before the footer is set
    ' up.
    If lblTreffer Is Nothing Then Exit Sub

    lblTreffer.Text = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingControl.AnzahlZeilenGefiltert) & " Treffer"
  End Sub

#Region "Dispose"
  ''' <summary>
  ''' Objekte entsorgen
  ''' </summary>
  Public Overloads Sub Dispose()
    '# BindingQuelle entkoppeln
    GridGroupingControl.DataSource = Nothing

    ' The grid is unbound first, so it no longer points at the table being disposed.
    If _DataTable IsNot Nothing Then
      _DataTable.Dispose()
      _DataTable = Nothing
    End If

#Region "ContextMenu entsorgen"
    If _ContextMenu IsNot Nothing Then
      _ContextMenu.Dispose()
      _ContextMenu = Nothing
    End If
#End Region

    ' The base Dispose runs last, after the table and menu have been released.
    MyBase.Dispose()
  End Sub

#End Region
#End Region

#Region "Form- und Steuerelementeereignisse"
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    ' Dispose runs after Close, so the window status is saved before the form is released.
    Close()
    Dispose()
  End Sub

  ''' <summary>
  ''' Only rows whose key already exists in OverlayMapsVisible are written back; keys are neither
  ''' added nor removed.
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    '# Sichtbarkeit der (einzelnen) ausgewählten Overlay-Maps übernehmen
    Dim strKey As String

    For Each objRow As DataRowView In GridGroupingControl.Zeilen
      strKey = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(objRow("Key"), "").ToString

      If _OverlayMapsVisible.ContainsKey(strKey) = False Then Continue For

      _OverlayMapsVisible(strKey) = CBool(objRow("Sichtbar"))
    Next

    ' DialogResult is set before Close, so the caller sees OK, and the Closing handler saves the
    ' window status before Dispose.
    DialogResult = DialogResult.OK
    Close()

    Dispose()
  End Sub

  ''' <summary>
  ''' Each new BindingSource from the filter bar, for example after a search, is rebound through
  ''' RefreshList.
  ''' </summary>
  Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
    RefreshList()
  End Sub

  Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
    RefreshList()
  End Sub

  ''' <summary>
  ''' Einzelne oder mehrere Zeilen aktivieren/deakitvieren
  ''' </summary>
  ''' <param name="Button"></param>
  ''' <param name="RowIndex"></param>
  ''' <param name="ColumnIndex"></param>
  ''' <param name="CellValue"></param>
  Private Sub GridGroupingControl_CellClick(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellClick
    ' Only a left click in the first column, Sichtbar, toggles anything; other columns and buttons
    ' are ignored.
    If ColumnIndex = 0 And Button = MouseButtons.Left Then
      '# Mit der linken Maustaste - alle ausgewählten!!! Zeilen umkehren
      For intCount As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
        ' Each selected row is inverted on its own, so a selection of checked and unchecked rows
        ' becomes unchecked and checked rather than all equal.
        GridGroupingControl.AusgewaehlterWert(intCount, "Sichtbar") = Not CBool(GridGroupingControl.AusgewaehlterWert(intCount, "Sichtbar"))
      Next
    End If
  End Sub

  Private Sub frmSelectOverlayLayers_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    ' The window status is saved under the same names that InitControl uses to restore it.
    If _App IsNot Nothing Then
      _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End If
  End Sub
#End Region

#End Region
End Class
End Namespace
