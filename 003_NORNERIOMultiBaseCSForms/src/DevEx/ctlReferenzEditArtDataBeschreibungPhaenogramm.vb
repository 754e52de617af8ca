' Shows and edits one species' phenogram text and, for every Bundesland except Bund, a phenology
' display mode, reading and writing both through a clsReferenzEditor. The host first sets
' Application, which loads the button icons and fills the mode list, then ReferenzEditor and
' ID_Bundesland, then calls SetNewArtNode and RefreshData. RefreshData loads the values and calls
' RefreshButtonsIntern, which decides whether anything is editable. Store writes changes back when
' a field or the control loses focus, when the HTML dialog closes, when the store button is
' clicked, and before the node is swapped. Events tell the host about stored data, button
' refreshes and log display.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Namespace DevEx
''' <summary>
''' Daten Beschreibung Phäogramm
''' </summary>
Public Class ctlReferenzEditArtDataBeschreibungPhaenogramm
  Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


  Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataBeschreibungPhaenogramm"

  Private _App As clsApplication = Nothing
  Private _RefEditor As clsReferenzEditor = Nothing
  Private _ArtNode As clsArtNodeData = Nothing
  ''' <summary>
  ''' Starts at Bund, so until the host sets another value the mode combo stays disabled and only
  ''' the Arten table is stored.
  ''' </summary>
  Private _ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
  ''' <summary>
  ''' When True, Store returns True at once without writing, so every implicit save (focus loss,
  ''' node change, dialog close) is skipped.
  ''' </summary>
  Private _CancelSave As Boolean = False

  Private Const cKnopf_Store = "Speichern"
  Private Const cKnopf_ShowLogs = "Protokoll"

  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Creates the two header buttons; the keys given here are the ones Sinnbild, Freigeben and
    ' KennungVon use later to find them.
    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Daten speichern", cKnopf_Store)
    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungsprotokoll anzeigen", cKnopf_ShowLogs)

  End Sub

  <ComponentModel.Browsable(False)>
  Public Property ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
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

  ''' <summary>
  ''' App
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <ComponentModel.Browsable(False)>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' Nothing is ignored, so the previous application object stays in place.
      If value Is Nothing Then Exit Property
      _App = value
      ' Runs on every assignment, so the combo is cleared and refilled each time Application is
      ' set.
      InitControl()
    End Set
  End Property
  <ComponentModel.Browsable(False)>
  Public Property ReferenzEditor As clsReferenzEditor
    Get
      Return _RefEditor
    End Get
    Set(value As clsReferenzEditor)
      ' Nothing is ignored and the previous editor is kept.
      If value Is Nothing Then Exit Property
      _RefEditor = value
    End Set
  End Property

  ''' <summary>
  ''' Überschwungserignisse
  ''' </summary>
  ''' <remarks></remarks>
  Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
  Public Event DataStored()
  Public Event RefreshButtons()


  ''' <summary>
  ''' Initialisiert das Kontrollelement
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitControl()

    ' Needs _App to be set; InitControl is only called from the Application setter, after that
    ' assignment.
    Dim Files As NORNERIO.Standard.RessourcenFiles.clsRessourcen = _App.NetObjects.RessourcenFiles

    With Me

      .Sinnbild(cKnopf_Store) = Files.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.StoreDataDevEx)
      .Sinnbild(cKnopf_ShowLogs) = Files.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ShowLogsDevEx)

      With cboPhaenogramm
        ' Cleared first so repeated initialisation does not add the three modes twice; each item's
        ' key is the enum value and its text is the enum description.
        .Clear()
        .AddItem(eModusArtenMemoBundesland.Anzeige_bei_einheitlichen_Vorgaben, clsEnums.GetEnumDescription(eModusArtenMemoBundesland.Anzeige_bei_einheitlichen_Vorgaben))
        .AddItem(eModusArtenMemoBundesland.Anzeige_falls_vorhanden, clsEnums.GetEnumDescription(eModusArtenMemoBundesland.Anzeige_falls_vorhanden))
        .AddItem(eModusArtenMemoBundesland.Keine_Anzeige, clsEnums.GetEnumDescription(eModusArtenMemoBundesland.Keine_Anzeige))

      End With

    End With

  End Sub

  ''' <summary>
  ''' Setzt die Sinnbilder für die Schaltfläche
  ''' </summary>
  ''' <param name="Kennung">Kennung der Schaltfläche</param>
  ''' <value>Sinnbild für de Schaltfläche</value>
  ''' <remarks></remarks>
  Private WriteOnly Property Sinnbild(Kennung As String) As Image
    Set(value As Image)
      ' Finds the header button by its key; if no such button exists, the image is silently
      ' dropped.
      Dim Knopf = NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, Kennung)
      If Knopf Is Nothing Then Exit Property
      Knopf.ImageOptions.Image = value
    End Set
  End Property


  ''' <summary>
  ''' neuen Knoten setzen.....
  ''' </summary>
  ''' <param name="ArtNode"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function SetNewArtNode(ArtNode As clsArtNodeData) As Boolean

    ' Saves the current edits while _ArtNode still points at the previous species, so they are
    ' written to that species and not the new one. The result of Store is ignored, and the
    ' function always returns True.
    Store()
    _ArtNode = ArtNode

    Return True

  End Function


  ''' <summary>
  ''' Daten aktualisieren....
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function RefreshData() As Boolean
    Dim Value As String = ""


    ' Without an editor or a node the fields are left as they are and False is returned.
    If ReferenzEditor Is Nothing Then Return False
    If ArtNode Is Nothing Then Return False

    ' Positions the editor on the species; all later Arten_GetValue calls read from that item.
    If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return False

    txtPhaenogramm.Text = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "Phaenologie", ID_Bundesland)

    ' A stored flag of "0", "nein" or "False" puts the Abseits icon in the caption; any other
    ' value, including an empty one, removes the icon.
    Select Case ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "Flag_Sync", ID_Bundesland)
      Case "0", "nein", "False"
        Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Abseits)

      Case Else
        Root.CaptionImageOptions.Image = Nothing

    End Select

    '--------------------------------------------------------------------------------------------------------------------
    Select Case ID_Bundesland

      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

        cboPhaenogramm.Value = CStr(0)

      Case Else

        Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "ID_Modus_Phaenologie", ID_Bundesland)
        ' A blank stored mode counts as "0". CStr(CInt(...)) normalises the text to the combo's
        ' key format, for example "02" becomes "2"; a non-numeric value makes CInt throw.
        If Value.Trim = "" Then Value = "0"

        cboPhaenogramm.Value = CStr(CInt(Value))

    End Select

    RefreshButtonsIntern()

    Return True

  End Function


  ''' <summary>
  ''' Statussymbole für Schaltflächen aktualisieren....
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub RefreshButtonsIntern()
    ' Editing is allowed by default, and each check below can only switch it off: deleted status,
    ' no species rights, no Bundesland rights, then no rights on the table that matches the
    ' Bundesland.
    Dim Flag As Boolean = True

    If ArtNode Is Nothing Then
      Flag = False
    Else
      If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Geloescht Then Flag = False

      If Flag Then Flag = ReferenzEditor.Arten_CanEdit(ArtNode, False)
      If Flag Then Flag = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)

      If Flag Then
        Select Case ID_Bundesland
          '--------------------------------------------------------------------------------------------------------------------
          Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
            '--------------------------------------------------------------------------------------------------------------------

            Flag = ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArten)

          Case Else
            Flag = ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenBundesland)


        End Select

      End If

    End If

    cmdEditBemerkung.Enabled = Flag

    txtPhaenogramm.Properties.ReadOnly = Not Flag

    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Store, Flag)
    NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_ShowLogs, Flag)

    ' For Bund the combo is always disabled whatever the rights, because Store never writes a mode
    ' for Bund.
    Select Case ID_Bundesland
      '--------------------------------------------------------------------------------------------------------------------
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

        cboPhaenogramm.Enabled = False

      Case Else
        cboPhaenogramm.Enabled = Flag

    End Select

    ' The caption is the description of the Beschreibung_Phaenogramm edit mode followed by the
    ' Bundesland name in brackets.
    Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Beschreibung_Phaenogramm) & " (" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"

  End Sub


  ''' <summary>
  ''' Speichert die Daten....
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function Store() As Boolean

    ' Most of the early exits return True, so callers treat an impossible or suppressed save as a
    ' successful one. Only a missing node, a failed SetItem or a failed store check returns False.
    If CancelSave Then Return True

    If ArtNode Is Nothing Then Return False
    ' An ID_Art of 0 means there is nothing to save to, so the method returns without writing.
    If ArtNode.ID_Art = 0 Then Return True

    If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Geloescht Then Return True
    If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return True
    If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return True

    Select Case ID_Bundesland
      '--------------------------------------------------------------------------------------------------------------------
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

        If Not ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArten) Then Return True

      Case Else
        If Not ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenBundesland) Then Return True

    End Select

    ' Positions the editor on the species before writing, because the values are set against the
    ' current item.
    If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return False

    ' The text is always handed to the editor; whether anything is persisted depends on the
    ' HasChanges check further down.
    ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "Phaenologie", txtPhaenogramm.Text, ID_Bundesland)


    '--------------------------------------------------------------------------------------------------------------------
    Select Case ID_Bundesland
      '--------------------------------------------------------------------------------------------------------------------
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

      Case Else
        ' A combo with no selection is treated as an empty string.
        Dim Value1 As String = If(cboPhaenogramm.Value?.ToString(), "")
        Dim OldValue As String = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "ID_Modus_Phaenologie", ID_Bundesland)

        ' Writes the mode only when a value already exists or a real mode is chosen. For example,
        ' stored "" with combo "0" writes nothing, so no empty default entry is created; stored
        ' "2" with combo "0" writes "0".
        If OldValue.Trim <> "" OrElse (Value1 <> "" AndAlso Value1 <> "0") Then
          ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "ID_Modus_Phaenologie", Value1, ID_Bundesland)
        End If

    End Select

    '--------------------------------------------------------------------------------------------------------------------
    Select Case ID_Bundesland
      '--------------------------------------------------------------------------------------------------------------------
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

        If Not ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.Arten) Then Return True

        ' Rights are checked again just before persisting, but here a refusal returns False so the
        ' caller can report the failure.
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return False
        If Not ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArten) Then Return False

        If Not ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, ID_Bundesland) Then Return False

      Case Else
        ' For a Bundesland other than Bund, the ArtenBundesland change set is the one checked and
        ' stored.
        If Not ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenBundesland) Then Return True

        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return False
        If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return False
        If Not ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenBundesland) Then Return False

        If Not ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenBundesland, ID_Bundesland) Then Return False

    End Select

    ' Raised only after an actual store succeeded.
    RaiseEvent RefreshButtons()

    Return True

  End Function

  ''' <summary>
  ''' speichern....
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub ctlReferenzEditArtDataBeschreibung_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus

    Store()

  End Sub


  ''' <summary>
  ''' Schaltfläche geklickt....
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick


    Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)

      Case cKnopf_Store
        'Daten wenn sie geändert wurden Store..
        If Not Store() Then
          NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                                "Daten nicht gespeichert",
                                                                "Die Daten konnten nicht gespeichert werden.",
                                                                _App.Version.AppTitle,
                                                                MessageBoxButtons.OK,
                                                                MessageBoxIcon.Warning,
                                                                MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        ' Reloads from the editor so the fields and caption icon show what was actually stored
        ' before the host is told.
        RefreshData()

        RaiseEvent DataStored()

      Case cKnopf_ShowLogs
        ShowLogsIntern()

    End Select

  End Sub

  Private Sub ShowLogsIntern()

    ' Without a species there is nothing to query and no event is raised.
    If _ArtNode Is Nothing Then Exit Sub

    Dim dt As DataTable

    Select Case ID_Bundesland
      '--------------------------------------------------------------------------------------------------------------------
      Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bund
        '--------------------------------------------------------------------------------------------------------------------

        dt = ReferenzEditor.Server_GetLogData("tblArtenMemos", "ID_Art", 0, 0, 0, _ArtNode.ID_Art)

      Case Else
        ' Bund reads the tblArtenMemos log with Bundesland 0; any other Bundesland reads
        ' tblArtenMemosBundesland filtered by the enum's integer value.
        dt = ReferenzEditor.Server_GetLogData("tblArtenMemosBundesland", "ID_Art", 0, 0, CInt(ID_Bundesland), _ArtNode.ID_Art)

    End Select

    ' The host gets the log table, the species name as the heading, and the text to show when the
    ' table has no rows.
    RaiseEvent ShowLogs(dt, _ArtNode.Art_Wissenschaftlich_Autor, "Für diese Art sind noch keine Änderungen von Beschreibungsdaten vorhanden.")

  End Sub

  ''' <summary>
  ''' Format.Text bearbeiten........
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdEditBemerkung_Click(sender As Object, e As EventArgs) Handles cmdEditBemerkung.Click

    ' The Using block disposes the dialog when the handler ends.
    Using Dialog As New Standard.Components.Forms.DevEx.frmEditHTMLRichEdit


      With Dialog
        .HTMLText = txtPhaenogramm.Text

        Select Case .ShowDialog(Me)

          Case DialogResult.OK
            ' Only OK takes over the edited text, trimmed; Cancel leaves the field unchanged.
            txtPhaenogramm.Text = .HTMLText.Trim

          Case Else

        End Select

      End With

      ' Runs after every dialog result, so a text that was already changed before the dialog
      ' opened is also saved on Cancel.
      Store()

    End Using

  End Sub

  ''' <summary>
  ''' Both editors commit on focus loss, and so does the control itself; unchanged data ends at the
  ''' HasChanges check in Store.
  ''' </summary>
  Private Sub Textfelder_LostFocus(sender As Object, e As EventArgs) Handles cboPhaenogramm.LostFocus, txtPhaenogramm.LostFocus

    Store()
  End Sub

End Class
End Namespace
