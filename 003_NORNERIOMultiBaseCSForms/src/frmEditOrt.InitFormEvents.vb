' Runs the place editor form: a one-time setup, switching between content pages, and the handlers
' behind its controls. InitForm runs only once an application object and a known DBMS are present.
' It restores the window state, builds the ribbon buttons and context menu, and passes the
' application to the embedded detail controls. It then lays out the base-data table to suit the
' edition and whether shape info is available. SelectPage hides every section panel and shows the
' one for an index, refreshing either the form's data or the matching child control, then the
' design and buttons. The _IsInit flag is shared state: it makes InitForm run only once and keeps
' the splitter handler from saving until setup has finished.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports ComponentFactory.Krypton.Toolkit

Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls


Partial Public Class frmEditOrt
  Inherits KryptonForm


#Region "Objekt-Variablen"

#End Region


#Region "Props-Variablen"

#End Region





#Region "Init/End der Form"
  Private Sub InitForm()
    Dim IWidth As Integer = 0

    ' Without an application or with an unknown DBMS this returns before _IsInit is set, so a
    ' later call can still complete the setup.
    If _App Is Nothing OrElse _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt Then Return
    If _IsInit = True Then Return

    _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRibbon_Group_Bearbeiten, 800, -1, -1)
    cmdHasErrors.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_16_Error)

    Create_ModulRibbonButtons()
    CreateContextMenu()

    ' All section panels fill the same area and overlap; SelectPage keeps exactly one of them
    ' visible at a time.
    panGrundDaten.Dock = DockStyle.Fill
    panHabitatDaten.Dock = DockStyle.Fill
    panWeitereDaten.Dock = DockStyle.Fill
    panJournal.Dock = DockStyle.Fill
    panTimeLine.Dock = DockStyle.Fill
    panRegionen.Dock = DockStyle.Fill
    panFFHMonitoring.Dock = DockStyle.Fill
    panOrtstypen.Dock = DockStyle.Fill
    panShapeData.Dock = DockStyle.Fill


    ' The embedded controls get the application object here, before SelectPage or any later page
    ' switch asks them to refresh their grids or data.
    With Gebiete_Details
      .Application = _App
      .GMap_StatusBarVisible = False
      .GMap_ToolBarVisible = True
      .RegistryType = "OrtBearbeiten"
    End With

    With Gebiete_TimeLine
      .Application = _App
      .IsToolbarVisible = True
    End With

    With Gebiete_Journal
      .Application = _App
      .IsToolbarVisible = True
      ' This journal type is only a starting value; SelectPage overwrites it on pages 5, 6 and 7
      ' before the grid is reloaded.
      .ID_JournalTyp = eOrtJournalType.Gefaehrung
    End With

    With Gebiete_Ortstypen
      .Application = _App
      .IsToolbarVisible = True
    End With
    With Gebiete_Regionen
      .Application = _App
      .IsToolbarVisible = True
    End With
    With Gebiete_ShapeData
      .Application = _App
    End With


    'letzte Auswahl laden, ansonsten den Inhalt:
    RefreshListBereiche()

    ' Index 1 has no case of its own in SelectPage, so it falls into Case Else and shows the
    ' base-data panel.
    SelectPage(1)

    'Splitter Positionen festlegen:
    IWidth = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance_Main", 200)
    ' The registry value holds the width of the right-hand panel, not the splitter distance. A
    ' stored 200 in a 1000-pixel container gives SplitterDistance 800. A stored 50 against a
    ' Panel2MinSize of 150 is raised to 150 first.
    If IWidth < SplitContainer_Main.Panel2MinSize Then IWidth = SplitContainer_Main.Panel2MinSize
    SplitContainer_Main.SplitterDistance = SplitContainer_Main.Width - IWidth


    ' In the TestsetGenerator edition most location fields are hidden. Coordinates, tolerance,
    ' quality and remark move up into rows 1 to 4 so no empty rows remain above them.
    Select Case Application.Version.AppEdition
      Case eAppEdition.TestsetGenerator
        lblSynonyme.Visible = False
        txtSynonyme.Visible = False
        lblNummer.Visible = False
        txtNummer.Visible = False
        lblRegion.Visible = False
        txtRegion.Visible = False
        lblBiotop.Visible = False
        txtShapeInfo.Visible = False
        txtBiotop.Visible = False
        txtHoehe.Visible = False
        lblMTB.Visible = False
        txtMTB.Visible = False
        lblLAEA.Visible = False
        txtLAEA.Visible = False
        lblHoehe.Visible = False
        txtHoehe.Visible = False
        ' Labels stay in column 0 and inputs go in columns 1 and 2; the remark box spans two
        ' columns and eight rows to fill the space freed below.
        tlpGrundDaten.SetCellPosition(lblKoordinaten, New TableLayoutPanelCellPosition(0, 1))
        tlpGrundDaten.SetCellPosition(txtX, New TableLayoutPanelCellPosition(1, 1))
        tlpGrundDaten.SetCellPosition(txtY, New TableLayoutPanelCellPosition(2, 1))
        tlpGrundDaten.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, 2))
        tlpGrundDaten.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, 2))
        tlpGrundDaten.SetCellPosition(lblQualitaet, New TableLayoutPanelCellPosition(0, 3))
        tlpGrundDaten.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(1, 3))
        tlpGrundDaten.SetColumnSpan(txtQualitaet, 2)
        tlpGrundDaten.SetCellPosition(lblBemerkung, New TableLayoutPanelCellPosition(0, 4))
        tlpGrundDaten.SetCellPosition(txtBemerkung, New TableLayoutPanelCellPosition(1, 4))
        tlpGrundDaten.SetColumnSpan(txtBemerkung, 2)
        tlpGrundDaten.SetRowSpan(txtBemerkung, 8)

      Case Else
        ' Row 7 is shared. With shape info, region sits in column 1 and the shape field in column
        ' 2, and the label names both. Without it, region spans columns 1 and 2 alone.
        If Application.ShapeInfo.CanGetShapeInfo = True Then
          txtShapeInfo.Visible = True
          tlpGrundDaten.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, 7))
          tlpGrundDaten.SetColumnSpan(txtRegion, 1)
          tlpGrundDaten.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(2, 7))
          tlpGrundDaten.SetColumnSpan(txtShapeInfo, 1)
          lblRegion.Text = "Region / " & _App.ShapeInfo.ShapeInfoFieldCaption
        Else
          txtShapeInfo.Visible = False
          tlpGrundDaten.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, 7))
          tlpGrundDaten.SetColumnSpan(txtRegion, 2)
          lblRegion.Text = "Region"
        End If
    End Select


    'txtArt darf nicht geändert werden, kann nur per Klick geändert werden (neuen Ort anlegen):
    txtArt.IsReadOnly = True

    ' _IsInit is set only after these calls and after the SplitterDistance assignment above, so
    ' SplitterMoved events raised during setup do not overwrite the stored width.
    RefreshDesign()
    RefreshButtons()


    _IsInit = True
  End Sub

#End Region

#Region "Seiten-Bezogen"

  Private Sub SelectPage(Index As Integer)

    ' Hiding all panels first guarantees that only the panel chosen below is visible, whatever
    ' page was shown before.
    panGrundDaten.Visible = False
    panWeitereDaten.Visible = False
    panHabitatDaten.Visible = False
    panTimeLine.Visible = False
    panJournal.Visible = False
    panShapeData.Visible = False
    panOrtstypen.Visible = False
    panRegionen.Visible = False
    panFFHMonitoring.Visible = False


    Select Case Index

      Case 5 'Seite Journal Geologie, Bodenkunde, Hydrologie
        ' Pages 5, 6 and 7 share one journal panel and control. The journal type must be set
        ' before RefreshGrid so the grid loads entries of that type.
        Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Gefaehrung
        Gebiete_Journal.RefreshGrid()
        panJournal.Visible = True


      Case 6 'Seite Journal Bestand, Population, Gefährdung, Schutz
        Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Konflikt
        Gebiete_Journal.RefreshGrid()
        panJournal.Visible = True


      Case 7 'Seite Journal Sonstiges
        Gebiete_Journal.ID_JournalTyp = eOrtJournalType.Massnahme
        Gebiete_Journal.RefreshGrid()
        panJournal.Visible = True


      Case 4 'Seite TimeLine
        Gebiete_TimeLine.RefreshGrid()
        panTimeLine.Visible = True


      Case 3 'Seite Habitat:
        ' Pages 2, 3 and 10 and the default page call the form's own RefreshData; the remaining
        ' pages refresh their embedded control instead.
        panHabitatDaten.Visible = True
        RefreshData()

      Case 2 'Seite weitere Angaben:
        panWeitereDaten.Visible = True
        RefreshData()

      Case 11 'Seite ShapeData
        Gebiete_ShapeData.RefreshData()
        panShapeData.Visible = True

      Case 10 'Seite FFH-Monitoring
        panFFHMonitoring.Visible = True
        RefreshData()

      Case 8
        Gebiete_Ortstypen.RefreshData()
        panOrtstypen.Visible = True

      Case 9
        Gebiete_Regionen.RefreshData(False)
        panRegionen.Visible = True


      Case Else
        panGrundDaten.Visible = True
        RefreshData()
    End Select

    ' Design and button state are recomputed after every page switch, including the first one made
    ' from InitForm.
    RefreshDesign()
    RefreshButtons()

  End Sub

#End Region


#Region "Kontextmenü - Sichtbarkeit"


#End Region

#Region "Auslesen von Iwindows - Ereignissen"

  ''' <summary>
  ''' Runs each time the menu opens, so check marks always mirror the current view settings even if
  ''' these were changed elsewhere. Items are looked up by the string form of each constant. A key
  ''' that is not in the collection yields Nothing and is skipped.
  ''' </summary>
  Private Sub Handler_ContextMenu_Sichtbarkeit_WeitereObjekte_Opening(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs)
    If Not TypeOf sender Is ContextMenuStrip Then Return
    With CType(sender, ContextMenuStrip)

      Dim box As ToolStripMenuItem = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_Habitat.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteHabitat
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_Dokumentation.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteTimeLine
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_GKM.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_FFHMonitoring.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteFFH
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_Regionen.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteRegionen
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereObjekte_ShapeData.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewSettings.IsShowGebieteShapeData
      End If

    End With

  End Sub

  ''' <summary>
  ''' Same pattern for the place-detail field toggles: every known key gets its check mark from the
  ''' matching ViewControlSettingsOrte flag, and keys missing from the menu are ignored.
  ''' </summary>
  Private Sub Handler_ContextMenu_Sichtbarkeit_WeitereDaten_Opening(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs)
    If Not TypeOf sender Is ContextMenuStrip Then Return
    With CType(sender, ContextMenuStrip)

      Dim box As ToolStripMenuItem = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Betreuer.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsBetreuer
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Biberrevierdetail.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Eigentuemer.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsEigentuemer
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Einzugsgebiet.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Gewaesser.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsGewaesser
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Gewaessertyp.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsGewaessertyp
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Gueltigkeit.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Kastennummer.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsKastennummer
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Kastentyp.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsKastentyp
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Landschaftstyp.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsLandschaftstyp
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Naturraum.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsNaturraum
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Ortsstatus.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsOrtsstatus
      End If


      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Paechter.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsPaechter
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Synchronisation.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsSynchronisation
      End If

      box = CType(.Items(cCMenu_Sichtbarkeit_WeitereDaten_Schutzwuerdigkeit.ToString), ToolStripMenuItem)
      If box IsNot Nothing Then
        box.Checked = _App.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit
      End If

    End With
  End Sub

  ''' <summary>
  ''' The base page is selected again once the form is visible, and the name field gets focus.
  ''' Resetting the cursor and calling DoEvents clears any wait cursor and lets pending messages
  ''' run.
  ''' </summary>
  Private Sub frmEditOrt_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
    If _App Is Nothing Then Return

    SelectPage(1)

    txtOrtsbezeichnung.Focus()

    System.Windows.Forms.Cursor.Current = Cursors.Default
    System.Windows.Forms.Application.DoEvents()
  End Sub

#End Region

#Region "Anzeigen von Control-Inhalt in Maps"

#Region "Arbeit mit Maps"

  ''' <summary>
  ''' Opens the map as a modal digitising dialog. The user may draw a polygon, line, point or
  ''' rectangle, but only one geometry in all. Nothing opens when CanEdit is false.
  ''' </summary>
  Private Sub SetGeometryMap()
    Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing
    Dim ParentGeometry As NetTopologySuite.Geometries.Geometry = Nothing

    If CanEdit = False Then Return

    With Map
      .AllowEdit = True

      ' set aside: clsMap has no all-layers type: .ClearGeometries(clsMap.eGeometrieTypes.All)
      .MapControlModus = clsMap.eMapControlModus.Digitalisierung
      .AllowUserDrawPolygons = True
      .AllowUserDrawLines = True
      .AllowUserDrawPoints = True
      .AllowUserDrawRects = True
      .AllowUserDrawOnlyOne = True

      'Geometrie des Parents der Geometrie holen und anzeigen:
      If GUID_Empty(ValidGUID_Parent) = False Then
        ' The parent place's geometry is only loaded when a parent GUID is set, and is added to
        ' the map as a non-editable reference.
        ParentGeometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, ValidGUID_Parent)
      End If
      If ParentGeometry IsNot Nothing Then .AddGeometrie(ParentGeometry, 30)

      'User-Geometrie:
      If ValidGeometry IsNot Nothing Then
        ' The current geometry is passed through the factory and added as the user geometry, so
        ' the user edits it rather than drawing from scratch.
        .AddUserGeometrie(_App.NetObjects.Factory.CreateGeometry(ValidGeometry))
      End If

      If .ShowDialog() = True Then
        ' Only a result of exactly one user geometry is accepted; zero geometries or a cancelled
        ' dialog leave the stored geometry unchanged.
        If .UserGeometries.Count = 1 Then
          Geometry = .UserGeometries.Item(0)

          ' A geometry drawn here is stored with tolerance ungenau. RefreshGeometryData then
          ' updates the fields derived from the geometry.
          SetNewGeometry(Geometry, eToleranz.ungenau, 5)
          RefreshGeometryData()
        End If
      End If
    End With
  End Sub

#End Region

#Region "Offiziell-Status"

  ''' <summary>
  ''' Toggles the official status through the place's owner ID. It is skipped for an unsaved place,
  ''' for a user owner ID of 0, or without the eEditOffiziellStatus right.
  ''' </summary>
  Private Sub SetOffiziellItem()
    Dim Reason As String = ""

    If GUID_Empty(_GUID_Ort) Then Return
    If _App.UserRights.ID_Owner = 0 Then Return
    If _App.User.HasRights(eUserRights.eEditOffiziellStatus) = False Then Return

    ' The button stays disabled while the change runs; RefreshButtons on both branches sets its
    ' state again.
    _btnOffiziellOrt.Enabled = False

    If Ort.CanEdit(Reason) = False Then
      MessageBox.Show(_App.System.MainWindow, Reason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      RefreshButtons()
    Else

      System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()

      If Ort.ID_Owner = 0 Then
        'Änderungsrechte-Owner übernehmen
        Ort.ID_Owner = _App.UserRights.ID_Owner
        ' Example: with a user owner 7, a place with owner 0 becomes owner 7 and is stored; a
        ' second click finds 7, resets it to 0 and stores again.
        Store(True)

      ElseIf Ort.ID_Owner = _App.UserRights.ID_Owner Then
        'Ort Records aus TableIDManager löschen, Datenbank durchsuchen und muss neu generiert werden ...
        Ort.ID_Owner = 0
        Store(True)
      End If

      ' If the place belongs to a different owner, neither branch above stores anything, yet the
      ' grid is still refreshed and the event still raised.
      Gebiete_Details.RefreshGrid(True)

      RaiseEvent OffiziellStatusChanged(Ort)

      System.Windows.Forms.Cursor.Current = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
      RefreshButtons()
    End If

  End Sub

#End Region

#Region "Änderungsschutz"

  'Änderungsschutz Status festlegen:
  Private Sub SetLockStatus()
    ' The target state is the inverse of the current lock: an unlocked place goes to the lock
    ' dialog, and a locked place goes to the confirmation for removing the lock.
    Dim frm As frmEditLockStatus = Nothing
    Dim SetLocked As Boolean = Not Ort.IsLocked

    If GUID_Empty(_GUID_Ort) Then Return
    If _App.UserRights.AllowLockItems = False Then Return
    If _App.User.HasRights(eUserRights.eEditLockStatus) = False Then Return

    _btnLockedOrt.Enabled = False

    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    System.Windows.Forms.Application.DoEvents()

    If SetLocked = True Then

      'Wechsel auf Änderungsschutz
      'Aktuelle Version temporär abspeichern, damit Änderungen nicht verloren gehen:
      If CanStore() = True Then
        ' Storing is skipped when CanStore reports the current input cannot be saved; the lock
        ' dialog still opens.
        Store(True)
      End If

      frm = New frmEditLockStatus()
      With frm
        .Application = _App

        'ähnlich wie Füllen der Felder:
        .ID_Entity = eLockEntity.OrteUndGebiete
        .GUIDs_Clear()
        .GUID_Add(GUID_Ort)

        ' After this modal dialog closes, the grid refresh and the LockStatusChanged event follow
        ' whatever the dialog result was.
        .ShowDialog(Me)
      End With

    Else

      If MessageBox.Show(Me, "Möchten Sie den Änderungsschutz für diesen Ort wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        'MultiLock-Eintrag löschen:

        _App.NetObjects.LockItems.Item_Delete(_GUID_Ort)
      Else
        ' Answering No restores the cursor and buttons and leaves early, so no grid refresh or
        ' event occurs.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        RefreshButtons()
        Exit Sub
      End If

    End If

    Gebiete_Details.RefreshGrid(True)

    RaiseEvent LockStatusChanged(Ort)

    System.Windows.Forms.Cursor.Current = Cursors.Default
    System.Windows.Forms.Application.DoEvents()

    RefreshButtons()
  End Sub

#End Region

#End Region



  ''' <summary>
  ''' Navigation here consists only of assigning GUID_Ort. An empty or whitespace-only link to the
  ''' copy is ignored.
  ''' </summary>
  Private Sub GotoCopy()

    If Ort Is Nothing Then Return
    If Ort.GUID_Ort_Copy.Trim = "" Then Return

    GUID_Ort = Ort.GUID_Ort_Copy

  End Sub

  ''' <summary>
  ''' Same as GotoCopy, but follows the link to the original place.
  ''' </summary>
  Private Sub GotoOriginal()

    If Ort Is Nothing Then Return
    If Ort.GUID_Ort_Original.Trim = "" Then Return

    GUID_Ort = Ort.GUID_Ort_Original

  End Sub

  ''' <summary>
  ''' Stores the right-hand panel width (container width minus SplitterDistance), the same quantity
  ''' InitForm reads back. Events before setup finishes are ignored.
  ''' </summary>
  Private Sub SplitContainer_Main_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer_Main.SplitterMoved
    If _IsInit = False Then Return

    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance_Main", CStr(SplitContainer_Main.Width - SplitContainer_Main.SplitterDistance))
  End Sub

  ''' <summary>
  ''' A single handler serves seven list-bound fields; it only shows a warning, and the field's own
  ''' validation decides whether the value is kept.
  ''' </summary>
  Private Sub cboBetreuer_ValidatingError() Handles txtKastentyp.ValidatingError, txtGewaessertyp.ValidatingError, txtLandschaftstyp.ValidatingError, txtBetreuer.ValidatingError, txtPaechter.ValidatingError, txtEigentuemer.ValidatingError, txtBearbeiter.ValidatingError
    MessageBox.Show("Der eingegebene Wert ist kein Element der Liste." & vbNewLine &
                  "Bitte wählen Sie ein Element aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
  End Sub

  ''' <summary>
  ''' The field button opens a date-choice context menu at the mouse pointer rather than a picker.
  ''' </summary>
  Private Sub txtGueltigAb_ButtonClick(Sender As Object) Handles txtGueltigAb.ButtonClick
    _ContextMenu_Datum_Ab.Show(MousePosition)
  End Sub

  Private Sub txtGueltigBis_ButtonClick(Sender As Object) Handles txtGueltigBis.ButtonClick
    _ContextMenu_Datum_Bis.Show(MousePosition)
  End Sub

  Private Sub txtGueltigAb_Validating(sender As Object, e As CancelEventArgs) Handles txtGueltigAb.Validating

    ' validieren:
    If txtGueltigAb.Value.Replace(".", "").Trim <> "" Then

      ' A value that is empty once dots and spaces are removed, such as an empty masked ".."
      ' entry, is accepted without checks. Otherwise each failed check sets e.Cancel so the focus
      ' stays in the field. Example: "31.02.2020" fails IsDate.
      If IsDate(txtGueltigAb.Value) = False Then

        ' Wert nicht als Datum erkannt   -   neuer Wert wird nicht angenommen:
        'Abbrechen: Fehlermeldung, Focus bleibt im Feld
        MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        e.Cancel = True
      ElseIf CDate(txtGueltigAb.Value).Year < 1753 Then

        ' Datenwert ist älter als 1753   -   neuer Wert wird nicht angenommen:
        MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Datum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        e.Cancel = True
      Else 'Wert OK     
        ' Unlike the end date, the start date may not lie after the current date and time.
        If CDate(txtGueltigAb.Value) > Now Then
          'Fehlermeldung: kein Datum in der Zukunft
          MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Datum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

          e.Cancel = True
        Else
          'Datum ist OK

        End If
      End If
    Else

      ' neuer Datenwert ist kein Datum (Leerstring z.B.):
    End If

  End Sub

  Private Sub txtGueltigBis_Validating(sender As Object, e As CancelEventArgs) Handles txtGueltigBis.Validating

    ' validieren:
    If txtGueltigBis.Value.Replace(".", "").Trim <> "" Then

      ' Same checks as the start date except the future check, so an end date may lie in the
      ' future.
      If IsDate(txtGueltigBis.Value) = False Then

        ' Wert nicht als Datum erkannt   -   neuer Wert wird nicht angenommen:
        'Abbrechen: Fehlermeldung, Focus bleibt im Feld
        MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        e.Cancel = True
      ElseIf CDate(txtGueltigBis.Value).Year < 1753 Then

        ' Datenwert ist älter als 1753   -   neuer Wert wird nicht angenommen:
        MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Datum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        e.Cancel = True
      Else 'Wert OK     

        'Datum ist OK

      End If
    Else

      ' neuer Datenwert ist kein Datum (Leerstring z.B.):
    End If
  End Sub

  Private Sub txtHoehe_ButtonClick(Sender As Object) Handles txtHoehe.ButtonClick
    CalcHoehe()
  End Sub

  ''' <summary>
  ''' Region editing is only possible while the form can edit. The region grid reloads only when the
  ''' dialog returns OK.
  ''' </summary>
  Private Sub Gebiete_Data_EditRegion(ByVal GUID_Region As String) Handles Gebiete_Regionen.EditRegion
    Dim frm As frmEditRegion

    If CanEdit = False Then Return

    frm = New frmEditRegion(_App, GUID_Region)
    If frm.ShowDialog() = DialogResult.OK Then
      Gebiete_Regionen.RefreshData(True)
    End If

  End Sub


  Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
    _App.System.ShowHelp(249)
  End Sub

  ''' <summary>
  ''' Cancelling the event keeps the form out of the title-bar help mode, so this button behaves
  ''' like the footer help button.
  ''' </summary>
  Private Sub frmEditOrt_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
    _App.System.ShowHelp(249)
    e.Cancel = True
  End Sub

  Private Sub txtArt_ButtonClick(Sender As Object) Handles txtArt.ButtonClick
    ' txtArt is read-only, so this context menu is the only way to change it from the form.
    _ContextMenu_Art_Habitat.Show(MousePosition)
  End Sub


  Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick
    _ContextMenu_Datum_Habitat.Show(MousePosition)
  End Sub

  Private Sub txtVerlustzeitpunkt_ButtonClick(Sender As Object) Handles txtVerlustzeitpunkt.ButtonClick
    _ContextMenu_Datum_Verlustzeitpunkt.Show(MousePosition)
  End Sub

  Private Sub txtErsatzzeitpunkt_ButtonClick(Sender As Object) Handles txtErsatzzeitpunkt.ButtonClick
    _ContextMenu_Datum_Ersatzzeitpunkt.Show(MousePosition)
  End Sub

  Private Sub txtHerkunftsbezeichnung_ButtonClick(Sender As Object) Handles txtHerkunftsbezeichnung.ButtonClick
    SearchHerkunft()
  End Sub

  Private Sub frmEditOrt_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
    ' Repaints the whole form once resizing ends.
    Me.Invalidate()
  End Sub

  ''' <summary>
  ''' Adding or deleting in any of the four child lists rewrites the section list text, so that list
  ''' reflects the change without a full reload.
  ''' </summary>
  Private Sub Gebiete_Journal_ItemAdded() Handles Gebiete_Journal.ItemAdded, Gebiete_Journal.ItemDeleted
    RefreshListBereicheText()
  End Sub

  Private Sub Gebiete_TimeLine_ItemAdded() Handles Gebiete_TimeLine.ItemAdded, Gebiete_TimeLine.ItemDeleted
    RefreshListBereicheText()
  End Sub

  Private Sub Gebiete_Ortstypen_ItemAdded() Handles Gebiete_Ortstypen.ItemAdded, Gebiete_Ortstypen.ItemDeleted
    RefreshListBereicheText()
  End Sub

  Private Sub Gebiete_Regionen_ItemAdded() Handles Gebiete_Regionen.ItemAdded, Gebiete_Regionen.ItemDeleted
    RefreshListBereicheText()
  End Sub
End Class
