' Edits the descriptive memo texts of one species node, either EU-wide or for a selected federal
' state, by reading and writing them through a clsReferenzEditor. Setting Application loads the
' header button icons and fills the mode combo lists, while ReferenzEditor and ID_Bundesland must
' be set before RefreshData or Store are used. SetNewArtNode saves the current node before
' switching to another one. RefreshData copies field values into the memo and combo controls and
' then recalculates edit rights. Store copies the controls back into the editor and persists them
' only when changes exist; it runs on focus loss, after the HTML dialog and from the store button,
' and CancelSave turns all of these into no-ops.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class ctlReferenzEditArtDataBeschreibung

  Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
  Public Event DataStored()
  Public Event RefreshButtons()

  Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataBeschreibung"

  Private _App As clsApplication = Nothing
  Private _RefEditor As clsReferenzEditor = Nothing
  Private _ArtNode As clsArtNodeData = Nothing
  ''' <summary>
  ''' The default is EuropaeischeUnion; in that case texts go to the EU table, and the mode combos
  ''' are forced to NichtAnzeigen and disabled.
  ''' </summary>
  Private _ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
  ''' <summary>
  ''' When True, Store returns True without writing, so implicit saves on focus loss, dialog close
  ''' or node switch do nothing.
  ''' </summary>
  Private _CancelSave As Boolean = False

  ''' <summary>
  ''' These keys are the only link between the header buttons created in New, their icons set
  ''' through Sinnbild, Freigeben and the click handler, so all of them must match.
  ''' </summary>
  Private Const cKnopf_Store As String = "Speichern"
  Private Const cKnopf_ShowLogs As String = "Protokoll"

  Public Sub New()
    InitializeComponent()

    ' The buttons are created here without icons because the image source is only available once
    ' Application has been set.
    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Daten speichern", cKnopf_Store)
    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungsprotokoll anzeigen", cKnopf_ShowLogs)
  End Sub

  <ComponentModel.Browsable(False)>
  Public Property ID_Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
    Get
      Return _ID_Bundesland
    End Get
    Set(value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
      _ID_Bundesland = value
    End Set
  End Property


  <ComponentModel.Browsable(False)>
  Public Property CancelSave As Boolean
    Get
      Return _CancelSave
    End Get
    Set(value As Boolean)
      _CancelSave = value
    End Set
  End Property


  <ComponentModel.Browsable(False)>
  Public ReadOnly Property ArtNode As clsArtNodeData
    Get
      Return _ArtNode
    End Get
  End Property

  <ComponentModel.Browsable(False)>
  Public Overloads Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set
      ' A Nothing assignment is ignored and keeps the previous application; each non-null
      ' assignment reruns InitControl, which clears and refills the combos.
      If Value Is Nothing Then Exit Property
      _App = Value

      InitControl()
    End Set
  End Property

  <ComponentModel.Browsable(False)>
  Public Overloads Property ReferenzEditor() As clsReferenzEditor
    Get
      Return _RefEditor
    End Get
    Set
      ' Setting the editor does not reload anything, so the caller must still call RefreshData.
      If Value Is Nothing Then Exit Property

      _RefEditor = Value
    End Set
  End Property


  Private Sub InitControl()
    With _App.NetObjects.RessourcenFiles
      ' Me(key) goes through the default Sinnbild property, which looks the button up by its key.
      Me(cKnopf_Store) = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SaveAll)
      Me(cKnopf_ShowLogs) = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Print)
    End With

    Dim oAuswahl As Standard.Controls.DevEx.EingabeComboListBox
    For Each oAuswahl In Auswahllisten()
      Anzeigemodus_Fuellen(oAuswahl)
    Next

  End Sub


  ''' <summary>
  ''' The four mode combos are filled, reset and enabled together as one group; txtBeschreibung has
  ''' no matching combo.
  ''' </summary>
  Private Function Auswahllisten() As Standard.Controls.DevEx.EingabeComboListBox()
    Return New Standard.Controls.DevEx.EingabeComboListBox() {Me.cboBemerkung,
                                                             Me.cboBiologie,
                                                             Me.cboKennzeichen,
                                                             Me.cboVerbreitung}
  End Function

  ''' <summary>
  ''' Each item is keyed by the integer value of the enum and labelled with its description, so a
  ''' combo's Value holds that integer.
  ''' </summary>
  Private Shared Sub Anzeigemodus_Fuellen(oAuswahl As Standard.Controls.DevEx.EingabeComboListBox)
    oAuswahl.Clear()
    Dim oModus As clsEnums.eModusArtenMemoBundesland
    For Each oModus In {clsEnums.eModusArtenMemoBundesland.NichtAnzeigen,
                        clsEnums.eModusArtenMemoBundesland.Rubrik,
                        clsEnums.eModusArtenMemoBundesland.Langtext}
      oAuswahl.AddItem(CInt(oModus), clsEnums.GetEnumDescription(oModus))
    Next
  End Sub

  Default WriteOnly Property Sinnbild(Kennung As String) As Image
    Set(value As Image)
      Dim oKnopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, Kennung)
      ' An unknown key is ignored silently.
      If oKnopf Is Nothing Then Exit Property

      oKnopf.ImageOptions.Image = value
    End Set
  End Property

  Public Function SetNewArtNode(ArtNode As clsArtNodeData) As Boolean
    ' Pending edits are saved against the old node before the swap, because after it Store would
    ' write the old text to the new species. The result of Store is not checked, and the new node
    ' is not loaded; RefreshData does that.
    Store()
    Me._ArtNode = ArtNode

    Return True
  End Function


  Public Function RefreshData() As Boolean
    If Me._RefEditor Is Nothing Then Return False
    If Me._ArtNode Is Nothing Then Return False
    ' The editor must be positioned on this species first; if that fails, the controls keep their
    ' previous content.
    If Not Me._RefEditor.Arten_SetItem(Me._ArtNode.ID_Art) Then Return False

    Me.txtBemerkung.Text = Feldwert("BemerkungTaxonomie")
    Me.txtBiologie.Text = Feldwert("BiologieOekologie")
    Me.txtKennzeichen.Text = Feldwert("Erscheinung")
    Me.txtVerbreitung.Text = Feldwert("VerbreitungHerkunft")
    Me.txtBeschreibung.Text = Feldwert("Bemerkung")

    ' "0", "nein" or "False" put a warning icon on the caption; any other value, including an
    ' empty one, removes it.
    Select Case Feldwert("Flag_Sync")
      Case "0", "nein", "False"
        Me.Root.CaptionImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.warning)
      Case Else
        Me.Root.CaptionImageOptions.Image = Nothing
    End Select

    Select Case Me.ID_Bundesland
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
        ' Assigning the enum to a String gives its numeric text, which matches the integer keys
        ' added by Anzeigemodus_Fuellen.
        Dim NoneValue As String = clsEnums.eModusArtenMemoBundesland.NichtAnzeigen
        For Each cLst As Standard.Controls.DevEx.EingabeComboListBox In Auswahllisten()
          cLst.Value = NoneValue
        Next
      Case Else
        Me.cboBemerkung.Value = Moduswert("ID_Modus_BemerkungTaxonomie")
        Me.cboBiologie.Value = Moduswert("ID_Modus_BiologieOekologie")
        Me.cboKennzeichen.Value = Moduswert("ID_Modus_Erscheinung")
        Me.cboVerbreitung.Value = Moduswert("ID_Modus_VerbreitungHerkunft")
    End Select

    RefreshButtonsIntern()

    Return True
  End Function

  Private Function Feldwert(Feldname As String) As String
    Return Me._RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtenMemos, Feldname, Me.ID_Bundesland)
  End Function

  Private Function Moduswert(Feldname As String) As String
    Dim Wert As String = Feldwert(Feldname)
    ' A blank value becomes "0". CInt then normalises the text, for example " 2 " comes back as
    ' "2", and non-numeric text makes CInt throw.
    If Wert.Trim() = "" Then Wert = "0"

    Return CInt(Wert)
  End Function

  ''' <summary>
  ''' Each check can only turn CanEdit off: no node, a Synonym node, no rights on the species, no
  ''' rights on the state, or no rights on the table. The table is tblArtenText for EU and
  ''' tblArtenTextBundesland for any state.
  ''' </summary>
  Private Sub RefreshButtonsIntern()
    Dim CanEdit As Boolean = True

    If Me._ArtNode Is Nothing Then
      CanEdit = False
    Else
      If Me._ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Synonym Then CanEdit = False
      If CanEdit Then CanEdit = Me._RefEditor.Arten_CanEdit(Me._ArtNode, False)
      If CanEdit Then CanEdit = Me._RefEditor.Arten_CanEditBundesland(Me.ID_Bundesland)
      If CanEdit Then
        Select Case Me.ID_Bundesland
          Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
            CanEdit = Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenText)
          Case Else
            CanEdit = Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenTextBundesland)
        End Select
      End If
    End If

    cmdEditBemerkung.Enabled = CanEdit
    cmdEditBiologie.Enabled = CanEdit
    cmdEditKennzeichen.Enabled = CanEdit
    cmdEditVerbreitung.Enabled = CanEdit
    cmdEditBeschreibung.Enabled = CanEdit

    txtBemerkung.Properties.ReadOnly = Not CanEdit
    txtBeschreibung.Properties.ReadOnly = Not CanEdit
    txtKennzeichen.Properties.ReadOnly = Not CanEdit
    txtVerbreitung.Properties.ReadOnly = Not CanEdit
    txtBiologie.Properties.ReadOnly = Not CanEdit

    Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Store, CanEdit)
    ' The log button follows the same flag, so a read-only view cannot open the change log.
    Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_ShowLogs, CanEdit)

    ' The combos need a state level as well as edit rights; for example, EU with full rights still
    ' leaves them disabled.
    Dim CanEditBundesland = CBool(Me.ID_Bundesland <> NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion) And
                            CanEdit
    For Each cLst As Standard.Controls.DevEx.EingabeComboListBox In Auswahllisten()
      cLst.Enabled = CanEditBundesland
    Next

    Me.Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Metadaten) & " (" & Standard.Components.clsGlobalFunctions.GetBundeslandName(Me.ID_Bundesland) & ")"
  End Sub

  ''' <summary>
  ''' True means either nothing had to be written or the save succeeded. False means no node, the
  ''' editor could not be positioned, rights were lost between the checks, or Arten_Store failed.
  ''' The early checks repeat those of RefreshButtonsIntern, so a view shown read-only never writes.
  ''' </summary>
  Public Function Store() As Boolean
    If CancelSave Then Return True

    If Me._ArtNode Is Nothing Then Return False
    If Me._ArtNode.ID_Art = 0 Then Return True

    If Me._ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Synonym Then Return True
    If Not Me._RefEditor.Arten_CanEdit(Me._ArtNode, False) Then Return True
    If Not Me._RefEditor.Arten_CanEditBundesland(Me.ID_Bundesland) Then Return True

    Select Case Me.ID_Bundesland
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
        If Not Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenText) Then Return True
      Case Else
        If Not Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenTextBundesland) Then Return True
    End Select

    ' The editor is positioned again because other calls may have moved it since RefreshData.
    If Not Me._RefEditor.Arten_SetItem(Me._ArtNode.ID_Art) Then Return False

    ' The texts are written into ArtenMemos for every level, with ID_Bundesland passed along to
    ' select the level.
    Feldwert_Setzen("BemerkungTaxonomie", Me.txtBemerkung.Text)
    Feldwert_Setzen("BiologieOekologie", Me.txtBiologie.Text)
    Feldwert_Setzen("Erscheinung", Me.txtKennzeichen.Text)
    Feldwert_Setzen("VerbreitungHerkunft", Me.txtVerbreitung.Text)
    Feldwert_Setzen("Bemerkung", Me.txtBeschreibung.Text)
    ' The EU case is empty on purpose in effect: mode values are written only for a state.
    Select Case Me.ID_Bundesland
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
      Case Else
        Modus_Setzen("ID_Modus_BemerkungTaxonomie", Me.cboBemerkung)
        Modus_Setzen("ID_Modus_BiologieOekologie", Me.cboBiologie)
        Modus_Setzen("ID_Modus_Erscheinung", Me.cboKennzeichen)
        Modus_Setzen("ID_Modus_VerbreitungHerkunft", Me.cboVerbreitung)
    End Select

    Select Case Me.ID_Bundesland
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
        ' With no changes it returns True without raising RefreshButtons. The rights are checked
        ' again right before the write, and losing them now counts as a failure.
        If Not Me._RefEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenMemos) Then Return True
        If Not Me._RefEditor.Arten_CanEdit(Me._ArtNode, False) Then Return False
        If Not Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenText) Then Return False
        If Not Me._RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenMemos, Me.ID_Bundesland) Then Return False

      Case Else
        If Not Me._RefEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenMemosBundesland) Then Return True
        If Not Me._RefEditor.Arten_CanEdit(Me._ArtNode, False) Then Return False
        If Not Me._RefEditor.Arten_CanEditBundesland(Me.ID_Bundesland) Then Return False
        If Not Me._RefEditor.Arten_CanEditTable(Tables.clsTables.eTables.tblArtenTextBundesland) Then Return False
        If Not Me._RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenMemosBundesland, Me.ID_Bundesland) Then Return False
    End Select

    ' Raised only after a write has actually happened.
    RaiseEvent RefreshButtons()
    Return True
  End Function


  Private Sub Modus_Setzen(Feldname As String, Auswahl As Standard.Controls.DevEx.EingabeComboListBox)
    ' A Nothing value becomes "" through the concatenation.
    Dim Modus As String = Auswahl.Value?.ToString() & ""

    ' A record that stays blank is not touched. For example, stored "" with a selection of "0"
    ' writes nothing, so merely showing a record creates no change, while stored "2" with a
    ' selection of "0" writes "0".
    If Feldwert(Feldname).Trim() = "" AndAlso (Modus = "" OrElse Modus = "0") Then Return
    Feldwert_Setzen(Feldname, Modus)
  End Sub

  Private Sub Feldwert_Setzen(Feldname As String, Wert As String)
    Me._RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtenMemos, Feldname, Wert, Me.ID_Bundesland)
  End Sub


  Private Sub ctlReferenzEditArtDataBeschreibung_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
    ' Losing focus on the whole control saves the texts as well, so edits survive when the user
    ' moves elsewhere.
    Store()
  End Sub

  Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
    Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
      Case cKnopf_Store
        ' On failure a warning is shown and the reload is skipped; on success the data are
        ' reloaded from the editor before DataStored is raised.
        If Not Store() Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If
        RefreshData()
        RaiseEvent DataStored()
      Case cKnopf_ShowLogs
        ShowLogsIntern()
    End Select
  End Sub

  Private Sub ShowLogsIntern()
    ' Without a node there is nothing to query, and no event is raised.
    If _ArtNode Is Nothing Then Exit Sub

    Dim Logs As DataTable
    Select Case Me.ID_Bundesland
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.EuropaeischeUnion
        ' The EU log is read with a state argument of 0, and the state log with the numeric state
        ' value; both are filtered on the node's ID_Art.
        Logs = _RefEditor.Server_GetLogData("tblArtenMemos",
                                            "ID_Art",
                                            0, 0, 0, _ArtNode.ID_Art)
      Case Else
        Logs = _RefEditor.Server_GetLogData("tblArtenMemosBundesland",
                                            "ID_Art",
                                            0, 0, CInt(Me.ID_Bundesland), _ArtNode.ID_Art)
    End Select
    ' The heading comes from the node's Art_Wissenschaftlich_Autor; the text is shown when the
    ' returned table has no rows.
    RaiseEvent ShowLogs(Logs, _ArtNode.Art_Wissenschaftlich_Autor, "Für diese Art sind noch keine Änderungen von Beschreibungsdaten vorhanden.")
  End Sub

  Private Sub Schaltflaechen_Click(sender As Object, e As EventArgs) Handles cmdEditBemerkung.Click, cmdEditBeschreibung.Click, cmdEditBiologie.Click, cmdEditKennzeichen.Click, cmdEditVerbreitung.Click
    ' The sender is mapped to its memo; an unmapped sender ends the handler without opening the
    ' dialog.
    Dim txtData As DevExpress.XtraEditors.MemoEdit = Nothing
    If sender Is cmdEditBemerkung Then txtData = txtBemerkung
    If sender Is cmdEditBeschreibung Then txtData = txtBeschreibung
    If sender Is cmdEditBiologie Then txtData = txtBiologie
    If sender Is cmdEditKennzeichen Then txtData = txtKennzeichen
    If sender Is cmdEditVerbreitung Then txtData = txtVerbreitung

    If txtData Is Nothing Then Exit Sub

    Dim oForm As New NORNERIO.Standard.Components.Forms.DevEx.frmEditHTMLRichEdit
    With oForm
      .HTMLText = txtData.Text
      ' Only OK takes over the edited HTML, trimmed. Store still runs after Cancel, which writes
      ' the unchanged text again and is caught by HasChanges.
      If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then txtData.Text = .HTMLText.Trim()
    End With
    Store()
    oForm?.Dispose()
  End Sub


  Private Sub Textfelder_LostFocus(sender As Object, e As EventArgs) Handles cboBiologie.LostFocus, cboBemerkung.LostFocus, cboKennzeichen.LostFocus, cboVerbreitung.LostFocus, txtBeschreibung.LostFocus, txtBiologie.LostFocus, txtKennzeichen.LostFocus, txtVerbreitung.LostFocus, txtBemerkung.LostFocus
    ' This handler saves whenever any combo or memo loses focus, so Store may run many times in a
    ' row and relies on HasChanges to avoid needless writes.
    Store()
  End Sub

End Class
End Namespace
