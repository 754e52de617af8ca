' Shows the ID mapping entries of one Art node in a read-only grid and lets the user add or remove
' them through header buttons and context menus. Setting Application and ReferenzEditor each calls
' InitControl, but the menus and buttons are only built once both are set. RefreshData selects the
' node's ID_Art in the editor, loads the mapping table, binds it to the grid and updates the
' buttons. Adding and removing write through ReferenzEditor, then reload the grid and raise
' RefreshButtons. ArtNode must be assigned before RefreshData, AddItem or RemoveSelectedItems do
' anything.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class ctlReferenzEditArtDataIDMapping

  ''' <summary>
  ''' Assigned to GridGroupingEx.RegistryName on every RefreshData.
  ''' </summary>
  Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataIDMapping"

#Region "Member"

  Private _App As BaseClasses.clsApplication
  Private _RefEditor As BaseClasses.clsReferenzEditor = Nothing
  ''' <summary>
  ''' Table currently bound to the grid; RefreshData disposes it and replaces it each time.
  ''' </summary>
  Private _DataTable As System.Data.DataTable = Nothing
  ''' <summary>
  ''' Builds the grid's context menu and is later asked for the remove entry by its id, so its state
  ''' can be toggled when the menu opens.
  ''' </summary>
  Private ReadOnly _MenuHelfer As New Standard.DevEx.clsContextMenu
  ''' <summary>
  ''' Builds the popup behind the add button, with one entry per sub-system.
  ''' </summary>
  Private ReadOnly _MenuHelferAdd As New Standard.DevEx.clsContextMenu

  Private _ContextMenu_List As DevExpress.Utils.Menu.DXPopupMenu = Nothing
  Private _ContextMenu_Add As DevExpress.Utils.Menu.DXPopupMenu = Nothing

#End Region

#Region "Events"

  ''' <summary>
  ''' Raised after a successful add or remove, so the host can update its own controls.
  ''' </summary>
  Public Event RefreshButtons()

#End Region

  Public Sub New()

    ' Starts as Nothing, so the data and edit methods return early until the host assigns a node.
    ArtNode = Nothing

    ' Dieser Aufruf ist für den Designer erforderlich.

    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu

  End Sub

  <Browsable(False)>
  Public Property ArtNode() As BaseClasses.clsArtNodeData

  <Browsable(False)>
  Public Property Application() As BaseClasses.clsApplication
    Set(value As BaseClasses.clsApplication)
      ' A Nothing value is ignored and the current application is kept.
      If value Is Nothing Then
        Return
      End If

      _App = value
      InitControl()
    End Set
    Get
      Return _App
    End Get
  End Property


  <Browsable(False)>
  Public Property ReferenzEditor() As BaseClasses.clsReferenzEditor
    Set(value As BaseClasses.clsReferenzEditor)
      If value Is Nothing Then
        Return
      End If

      _RefEditor = value
      InitControl()
    End Set
    Get
      Return _RefEditor
    End Get
  End Property


  ''' <summary>
  ''' Whichever of the two setters runs second does the actual setup. Calling it before both are set
  ''' has no effect.
  ''' </summary>
  Public Sub InitControl()
    If _App Is Nothing Then Return
    If _RefEditor Is Nothing Then Return

    ContextMenu_Init()
    Kopfschaltflaechen_Init()
  End Sub

  Private Sub Kopfschaltflaechen_Init()
    Dim objIcons As Standard.RessourcenFiles.clsRessourcen = _App.NetObjects.RessourcenFiles

    Kopfschaltflaechen.Anlegen(Me.Root, objIcons.GetImage(RessourcenFiles.eIcons16.Hinzufuegen), "Mapping-Eintrag hinzufügen", cKnopf_Add)
    Kopfschaltflaechen.Anlegen(Me.Root, objIcons.GetImage(RessourcenFiles.eIcons16.Entfernen), "Ausgewählte Mapping-Einträge entfernen", cKnopf_Remove)
  End Sub

  Private Sub ContextMenu_Init()
    Dim aEnumValues As Array
    ' Keyed by description, so the add menu lists sub-systems alphabetically by description. Two
    ' members with the same description would make Add throw.
    Dim aMenuValues As New SortedList(Of String, BaseClasses.clsEnums.eSubSystem)

    _ContextMenu_Add = _MenuHelferAdd.MenueAnlegen(Me)

    aEnumValues = System.Enum.GetValues(GetType(BaseClasses.clsEnums.eSubSystem))

    For Each iEnum As BaseClasses.clsEnums.eSubSystem In aEnumValues
      aMenuValues.Add(BaseClasses.clsEnums.GetEnumDescription(iEnum), iEnum)
    Next

    For Each iItem As KeyValuePair(Of String, BaseClasses.clsEnums.eSubSystem) In aMenuValues
      ' The entry id is the enum value itself, which Menu_Clicked compares against every
      ' eSubSystem value.
      _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, iItem.Value, iItem.Key, Nothing, "Mapping Eintrag für " & iItem.Key & " hinzufügen", Sub(a, y) Menu_Clicked(a, y))
    Next

    _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingEx)

    ' Menu_Clicked tests sub-system values before this id. The remove action therefore only fires
    ' while no eSubSystem member has the value 1001.
    _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveData, "Einträge entfernen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Entfernen), "Ausgewählte Einträge entfernen", Sub(a, y) Menu_Clicked(a, y))

    GridGroupingEx.ContextMenuDev = _ContextMenu_List
  End Sub

  Private Sub SetGridOptions()
    With GridGroupingEx
      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowEnableFilterBar = True
      .IsUseInternColumnSelection = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = False
      .InternContextmenuOnHeaders_Enabled = True

      .MultiSelect = True

      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
      .SelectionBackColor = _App.System.SelectionColor
      .AlternatingRowColor = _App.System.AlternatingRowColor

      .IsReadOnly = True

      .AllowUserResizeRows = False
      .AllowUserResizeColumns = True

      .ShowColumnHeaders = True
      .ShowRowHeaders = False
      .SortierenErlaubt = False

      .BildlaufWaagerecht = GridEx.eBildlauf.Automatisch
      .BildlaufSenkrecht = GridEx.eBildlauf.Automatisch

      ' Application returns _App, which SetGridOptions also reads directly.
      .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
      .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
    End With
  End Sub

  ''' <summary>
  ''' The id comes from sTag when it is not blank, otherwise from the clicked menu entry.
  ''' Non-numeric ids are ignored. Example: an add entry created for a sub-system with value 3
  ''' yields id 3, matches in the loop and calls AddItem.
  ''' </summary>
  Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
    Dim aKennung As Object = Nothing

    If sTag.Trim = "" Then
      aKennung = Standard.DevEx.clsContextMenu.KennungVon(sender)

      If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(aKennung) Then
        Return
      End If
    Else
      If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then
        Return
      End If
      aKennung = sTag
    End If

    ' Processes pending window messages before the input dialog or the confirmation box opens.
    System.Windows.Forms.Application.DoEvents()

    For Each eSubSystem As BaseClasses.clsEnums.eSubSystem In System.Enum.GetValues(GetType(BaseClasses.clsEnums.eSubSystem))
      If CType(aKennung, Integer) = eSubSystem Then
        AddItem(eSubSystem)

        Return
      End If
    Next

    Select Case CType(aKennung, Integer)
      Case cCMenu_RemoveData
        RemoveSelectedItems()
        Return
    End Select
  End Sub

  Private Sub AddItem(ID_SubSystem As BaseClasses.clsEnums.eSubSystem)
    ' A negative ID_Art means no usable node. Adding also needs edit rights and a successful
    ' selection of the node in the editor.
    If ArtNode Is Nothing OrElse ArtNode.ID_Art < 0 Then Return
    If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
    If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

    Dim aSubSystemID As String

    ' For these four sub-systems the external ID is the node's own ID_Art, so there is no prompt.
    ' All others ask the user for the ID.
    Select Case ID_SubSystem
      Case BaseClasses.clsEnums.eSubSystem.ALB,
           BaseClasses.clsEnums.eSubSystem.ATKIS,
           BaseClasses.clsEnums.eSubSystem.NtKIS,
           BaseClasses.clsEnums.eSubSystem.Version4
        aSubSystemID = ArtNode.ID_Art
      Case Else
        Using frm As Standard.Components.Forms.DevEx.frmInputExt = New Standard.Components.Forms.DevEx.frmInputExt(_App.Version.AppTitle, "Neuen Mapping-Eintrag hinzufügen", "")
          frm.IsShowHeader = True
          frm.HeaderText = "Neuen Mapping-Eintrag hinzufügen"
          frm.IsShowCaption = True
          frm.Caption = "Mapping-Eintrag für " & BaseClasses.clsEnums.GetEnumDescription(ID_SubSystem)
          frm.IsMultiLine = False
          frm.Height = 180
          frm.Width = 520

          frm.Text = _App.Version.AppTitle
          frm.Value = ""

          ' Any result other than OK leaves the Using block, which disposes the form, and nothing
          ' is written.
          If Not frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Return

          aSubSystemID = frm.Value
        End Using
    End Select

    ReferenzEditor.Arten_AddIDMapping(ID_SubSystem, aSubSystemID)
    RefreshData()

    RaiseEvent RefreshButtons()
  End Sub

  Public Sub RefreshData()
    Dim aColumnList As New List(Of String)

    If ReferenzEditor Is Nothing Then Return

    If ArtNode Is Nothing Then Return
    ' The node must be selected in the editor before Arten_GetIDMappingTable reads the mapping
    ' table for it.
    If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

    If Not _DataTable Is Nothing Then
      _DataTable.Dispose()
      _DataTable = Nothing
    End If

    _DataTable = ReferenzEditor.Arten_GetIDMappingTable
    SetGridOptions()


    ' Only these two columns are made visible. ID_ArtenIDMapping, which RemoveSelectedItems reads,
    ' remains in the data source.
    aColumnList.Add("SubSystem")
    aColumnList.Add("ID_Art_SubSystem")

    With GridGroupingEx
      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName

      ' Paired with the EndUpdate below, which runs only after the button state has been
      ' refreshed.
      .BeginUpdate()

      .SetDataSource(_DataTable, False, True)

      ' Sorts by sub-system first and then by external ID, both with the same direction flag.
      .SortColumn("SubSystem", False)
      .SortColumn("ID_Art_SubSystem", False)

      .SpalteUeberschrift("SubSystem") = "Fremdsystem"
      .SpalteUeberschrift("ID_Art_SubSystem") = "ID_Art Fremdsystem"

      .SetVisibleColumns(aColumnList)

    End With
    RefreshButtonsIntern()

    GridGroupingEx.EndUpdate(True)
    GridGroupingEx.Refresh()

    ' Resets any wait cursor the host may have set before the reload.
    Cursor = Cursors.Default
    UseWaitCursor = False

  End Sub

  Private Sub RefreshButtonsIntern()
    Dim bSetButtonsFree As Boolean

    ' Both buttons are enabled together, and only when the editor allows editing and ID_Art is not
    ' negative. ArtNode is non-null here because RefreshData checks it first.
    bSetButtonsFree = ReferenzEditor.Arten_CanEdit(ArtNode, False) AndAlso ArtNode.ID_Art >= 0

    Kopfschaltflaechen.Freigeben(Me.Root, cKnopf_Add, bSetButtonsFree)
    Kopfschaltflaechen.Freigeben(Me.Root, cKnopf_Remove, bSetButtonsFree)

    ' The caption is reset on every refresh to the description of the IDMapping edit mode.
    Me.Root.Text = BaseClasses.clsEnums.GetEnumDescription(BaseClasses.clsEnums.eReferenzArtEditMode.IDMapping)

    ' Reads Flag_Sync for Bund. The values "0", "nein" and "False" show the lock icon; any other
    ' value clears it.
    Select Case ReferenzEditor.Arten_GetValue(BaseClasses.clsReferenzEditor.eArtenTables.Arten, "Flag_Sync", Standard.BaseClasses.Enums.eBundeslaender.Bund)
      Case "0", "nein", "False"
        Me.Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.StammdatenSperre)
      Case Else
        Me.Root.CaptionImageOptions.Image = Nothing
    End Select
  End Sub

  Private Sub RemoveSelectedItems()
    Dim aID_ArtenIDMapping As Integer
    Dim sTextKPL As String
    Dim sQuestionsKPL As String

    If ArtNode Is Nothing OrElse ArtNode.ID_Art < 0 Then Return
    If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
    If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

    ' With no selection the method returns silently. Otherwise the wording of the confirmation
    ' depends on whether one or several rows are selected.
    Select Case GridGroupingEx.AnzahlAusgewaehlt
      Case 0
        Return
      Case 1
        sTextKPL = "Mapping-Eintrag entfernen?"
        sQuestionsKPL = "Möchten Sie den ausgewählten Mapping-Eintrag wirklich entfernen?"

        If clsTaskDialog.ZeigeMeldung(Nothing, sTextKPL, sQuestionsKPL, _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
          Return
        End If
      Case Else
        sTextKPL = "Mapping-Einträge entfernen?"
        sQuestionsKPL = "Möchten Sie die ausgewählten Mapping-Einträge wirklich entfernen?"

        If clsTaskDialog.ZeigeMeldung(Nothing, sTextKPL, sQuestionsKPL, _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
          Return
        End If
    End Select

    ' Deletes each selected row by its ID_ArtenIDMapping and skips values that are not numeric.
    ' The grid is reloaded only once, after the loop.
    For Each sItem As String In GridGroupingEx.SelectedValuesList("ID_ArtenIDMapping")
      If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sItem.Trim) Then Continue For

      aID_ArtenIDMapping = CInt(sItem.Trim)
      ReferenzEditor.Arten_DeleteIDMapping(aID_ArtenIDMapping)
    Next

    RefreshData()

    RaiseEvent RefreshButtons()
  End Sub

  ''' <summary>
  ''' The add button opens the sub-system popup at the mouse position in this control's coordinates.
  ''' The remove button calls RemoveSelectedItems directly, which runs its own checks.
  ''' </summary>
  Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
    Select Case Kopfschaltflaechen.KennungVon(e)
      Case cKnopf_Add
        If _ContextMenu_Add Is Nothing Then
          Return
        End If
        _ContextMenu_Add.ShowPopup(Me, PointToClient(MousePosition))
      Case cKnopf_Remove
        RemoveSelectedItems()
    End Select
  End Sub


  Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
    Dim bEnable As Boolean = False

    If Not ArtNode Is Nothing Then
      bEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
    End If

    ' The remove entry is enabled only when rows are selected and the editor allows editing.
    ' Without an ArtNode it stays disabled.
    _MenuHelfer.Eintrag(cCMenu_RemoveData).Enabled = If(GridGroupingEx.AnzahlAusgewaehlt <= 0, False, bEnable)
  End Sub


#Region "Member"

  ''' <summary>
  ''' Menu id of the remove entry, which Menu_Clicked checks after the sub-system values.
  ''' </summary>
  Private Const cCMenu_RemoveData As Integer = 1001

  ''' <summary>
  ''' Button ids used by Kopfschaltflaechen for creating, enabling and identifying the two header
  ''' buttons.
  ''' </summary>
  Private Const cKnopf_Add As String = "Hinzufuegen"
  Private Const cKnopf_Remove As String = "Entfernen"


#End Region

End Class
End Namespace
