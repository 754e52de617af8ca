' Event handlers of the frmEditBeobachter form, most of which forward a button click to a helper
' method that works on the shared _Beobachter object. The cmdEWF Add, Clear and Remove buttons
' serve two views, so each handler picks its helper from DisplayMode. Lock status, the Offiziell
' owner toggle and the import from the public directory each check _Beobachter and the user rights
' first, then change it and finish with RefreshButtons. _DialogResult collects changes that were
' saved while the form was open and becomes the form's result on Closing, and _IsInit keeps the
' splitter position from being saved before the form has finished loading.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class frmEditBeobachter
  Inherits KryptonForm

#Region " Windows Form Designer generated code "

#End Region

  ''' <summary>
  ''' Views of the form, compared with DisplayMode by the button handlers and by the check marks in
  ''' the display-mode menu.
  ''' </summary>
  Public Enum eDisplayMode As Integer
    Details = 1
    BirdBase_Lizenzen = 2
    BirdBase_Gruppenmitglieder = 3
    BirdBase_Gruppenzuordnung = 4
  End Enum

#Region "BirdBase - Gruppen"

  ''' <summary>
  ''' Items whose Tag is not a GUID are skipped without notice, and the grid is refilled only once,
  ''' after every selected item has been handled.
  ''' </summary>
  Private Sub RemoveSelectedGruppe_BirdBase()

    ' When editing is not allowed, the method leaves silently, because the error text from CanEdit
    ' is neither collected nor shown.
    If _Beobachter.CanEdit("", False) = False Then Exit Sub

    For Each o As KryptonListItem In lstGruppe.SelectedItems
      If clsGlobalFunctions.IsGUID(o.Tag) = True Then _Beobachter.GruppenRemove(o.Tag)
    Next
    FillGridGruppen_BirdBase()

  End Sub

#End Region

#Region "Button - Mitglieder"

  Private Sub cmdBatBaseMitgliederAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBatBaseMitgliederAdd.Click

    AddMitglied_BatBase()

  End Sub

#End Region

#Region "EventHandler - BirdBase - Gruppe - Mitglieder"

  ''' <summary>
  ''' Clicks in the Details and Lizenzen views fall through the Select and do nothing; the same
  ''' holds for the Clear and Remove handlers below.
  ''' </summary>
  Private Sub cmdEWFAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEWFAdd.Click

    Select Case DisplayMode
      Case eDisplayMode.BirdBase_Gruppenmitglieder
        AddMitglied_BirdBase()

      Case eDisplayMode.BirdBase_Gruppenzuordnung
        AddGruppe_BirdBase()

    End Select

  End Sub

  Private Sub cmdBatBaseMitgliederClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBatBaseMitgliederClear.Click

    ClearMitglieder_BatBase()
  End Sub

  Private Sub cmdEWFClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEWFClear.Click

    Select Case DisplayMode
      Case eDisplayMode.BirdBase_Gruppenmitglieder
        ClearMitglieder_BirdBase()

      Case eDisplayMode.BirdBase_Gruppenzuordnung
        ClearGruppen_BirdBase()

    End Select

  End Sub

  Private Sub cmdBatBaseMitgliederRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBatBaseMitgliederRemove.Click
    RemoveSelectedMitglied_BatBase()

  End Sub


  Private Sub cmdEWFRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEWFRemove.Click

    Select Case DisplayMode
      Case eDisplayMode.BirdBase_Gruppenmitglieder
        RemoveSelectedMitglied_BirdBase()

      Case eDisplayMode.BirdBase_Gruppenzuordnung
        RemoveSelectedGruppe_BirdBase()

    End Select

  End Sub

  ''' <summary>
  ''' Stores the distance from the right edge rather than SplitterDistance, so the right panel keeps
  ''' its size after a resize; for example, a width of 800 and a distance of 550 store "250".
  ''' </summary>
  Private Sub SplitterMain_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterMain.SplitterMoved

    If _IsInit = False Then Exit Sub
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterMain", CStr(Me.SplitterMain.Width - Me.SplitterMain.SplitterDistance))

  End Sub

  Private Sub cmdDetailMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetailMode.Click

    Dim p As Point

    ' Anchors the menu 5 pixels inside the header's right edge and 24 pixels below its top, and
    ' PointToScreen turns this into screen coordinates, because Show expects them; BelowLeft makes
    ' the menu open leftwards from there.
    p = New Point(Header.Left + Me.Header.Width - 5, Header.Top + 24)
    p = Header.PointToScreen(p)

    _ContextMenu_DisplayMode.Show(p, ToolStripDropDownDirection.BelowLeft)

  End Sub

  ''' <summary>
  ''' All four entries are hidden first, and only ePersonentyp.KeineAuswahl shows three of them
  ''' again, so for any other Personentyp the menu stays empty and Gruppenmitglieder is never
  ''' offered.
  ''' </summary>
  Private Sub _ContextMenu_DisplayMode_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_DisplayMode.Opening

    Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Details.ToString).Visible = False
    Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Gruppenmitglieder.ToString).Visible = False
    Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Gruppenzuordnung.ToString).Visible = False
    Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Lizenzen.ToString).Visible = False

    Dim o As ToolStripMenuItem

    Select Case ID_Personentyp

      Case ePersonentyp.KeineAuswahl
        Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Details.ToString).Visible = True
        Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Gruppenzuordnung.ToString).Visible = True
        Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Lizenzen.ToString).Visible = True

        ' Each shown entry is checked only when it matches the current DisplayMode, so at most one
        ' carries a check mark.
        o = CType(Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Details.ToString), ToolStripMenuItem)
        If Not o Is Nothing Then o.Checked = Me.DisplayMode = eDisplayMode.Details
        o = CType(Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Gruppenzuordnung.ToString), ToolStripMenuItem)
        If Not o Is Nothing Then o.Checked = Me.DisplayMode = eDisplayMode.BirdBase_Gruppenzuordnung
        o = CType(Me._ContextMenu_DisplayMode.Items.Item(cMenu_DisplayMode_Lizenzen.ToString), ToolStripMenuItem)
        If Not o Is Nothing Then o.Checked = Me.DisplayMode = eDisplayMode.BirdBase_Lizenzen

    End Select
  End Sub

#End Region

#Region "BirdBase - Lizenzen"


  Private Sub cmdLizenzAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLizenzAdd.Click

    AddLizenz()

  End Sub

  Private Sub cmdLizenzClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLizenzClear.Click

    ClearLizenzen()

  End Sub

  ''' <summary>
  ''' Only record field cells of the DatumStart and DatumEnde columns get a date format; other
  ''' record cells keep their format, and cells without a column, or cells that are not record
  ''' cells, leave the event unhandled.
  ''' </summary>
  Private Sub GridGroupingControlLizenzen_QueryCellStyleInfo(ByVal sender As System.Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControlLizenzen.QueryCellStyleInfo

    Dim c As Color = e.Style.TextColor
    Dim d As String = e.Style.Format

    ' Nur für Spalte DatumStart oder DatumEnde Datumsformat setzen
    If e.TableCellIdentity.Column Is Nothing = True Then Exit Sub
    If e.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell And e.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell Then Exit Sub

    Select Case e.TableCellIdentity.Column.Name
      Case "DatumStart"
        d = "dd/MM/yyyy"

      Case "DatumEnde"
        d = "dd/MM/yyyy"
    End Select

    e.Style.TextColor = c
    e.Style.WrapText = False
    e.Style.Format = d

    ' The event is marked handled for every record field cell, including those in columns other
    ' than the date columns.
    e.Handled = True

  End Sub

  Private Sub cmdLizenzEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLizenzEdit.Click

    EditSelectedLizenz()

  End Sub

  Private Sub cmdLizenzRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLizenzRemove.Click

    RemoveSelectedLizenz()

  End Sub

#End Region

  ''' <summary>
  ''' Copying _DialogResult here returns OK to the caller even when the user closes the form in
  ''' another way after a lock or Offiziell change has been saved.
  ''' </summary>
  Private Sub frmEditBeobachter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    MyBase.DialogResult = _DialogResult
    _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

  End Sub

  Private Sub cmdEWFSetAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEWFSetAB.Click

    SetNewABFromSelectedMitglied_BirdBase()

  End Sub

  Private Sub cmdLockStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLockStatus.Click

    SetNewLockStatus()

  End Sub

  ''' <summary>
  ''' bl holds the requested state, where True means lock. Without a Beobachter, with an empty GUID,
  ''' with ID 0 or without either lock right, the method only refreshes the buttons.
  ''' </summary>
  Private Sub SetNewLockStatus()

    Dim f As frmEditLockStatus = Nothing
    Dim bl As Boolean = False

    If _Beobachter Is Nothing Then
      RefreshButtons()
      Exit Sub
    End If

    bl = Not _Beobachter.IsLocked

    If clsGlobalFunctions.GUID_Empty(_Beobachter.GUID_Beobachter) Then
      RefreshButtons()
      Exit Sub
    End If
    If _Beobachter.ID_Beobachter = 0 Then
      RefreshButtons()
      Exit Sub
    End If

    If _App.UserRights.AllowLockItems = False Then
      RefreshButtons()
      Exit Sub
    End If

    If _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "") = False Then
      RefreshButtons()
      Exit Sub
    End If


    Me.UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor

    ' Lets the wait cursor show before the dialog or the delete starts.
    System.Windows.Forms.Application.DoEvents()

    If bl = True Then

      ' Store is called only before locking; the unlock branch deletes the lock item without
      ' calling it.
      Store(False)

      f = New frmEditLockStatus
      With f
        .Application = Me._App
        .ID_Entity = eLockEntity.Beobachter

        .GUIDs_Clear()
        .GUID_Add(Me._Beobachter.GUID_Beobachter)

        ' Only an OK from the lock dialog marks the form result as changed.
        If .ShowDialog() = DialogResult.OK Then _DialogResult = DialogResult.OK
      End With
      f.Dispose()

    Else

      If MessageBox.Show("Möchten Sie den Änderungsschutz für diesen Beobachter wirklich ausschalten?" _
                    , _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
        ' The cursor has to be reset here as well, because this exit skips the reset at the end of
        ' the method.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Exit Sub
      End If


      ' Objekt löschen
      _App.NetObjects.LockItems.Item_Delete(_Beobachter.GUID_Beobachter)
      _DialogResult = DialogResult.OK

    End If

    Me.UseWaitCursor = False
    Me.Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' Toggles ownership: an owner of 0 becomes the user's owner and is stored, and the user's own
  ''' owner goes back to 0; for example, with user owner 42 a first click stores 42 and a second
  ''' click stores 0. A Beobachter that belongs to another owner is left unchanged.
  ''' </summary>
  Private Sub cmdOffiziell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOffiziell.Click

    Dim bl As Boolean
    Dim strError As String = ""

    If _Beobachter Is Nothing Then
      RefreshButtons()
      Exit Sub
    End If
    If clsGlobalFunctions.GUID_Empty(_Beobachter.GUID_Beobachter) Then
      RefreshButtons()
      Exit Sub
    End If
    If _Beobachter.ID_Beobachter = 0 Then
      RefreshButtons()
      Exit Sub
    End If

    ' Owner 1511 is the value cmdAddBeobachterPublicDirectory_Click assigns, and the message tells
    ' the user that such entries come from the public directory and cannot change this status.
    If _Beobachter.ID_Owner = 1511 Then
      RefreshButtons()
      MessageBox.Show("Dieser Beobachter stammt aus dem öffentlichen Verzeichnis von MultiBaseCS." & vbNewLine & vbNewLine & _
                      "Sie können diesen Status nicht ändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' CanEdit fills strError, which is then shown to the user.
    If _Beobachter.CanEdit(strError, False) = False Then
      RefreshButtons()
      MessageBox.Show(strError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    ' Users whose owner is 0 or less never get the right, whatever their user rights say.
    If _App.UserRights.ID_Owner > 0 Then
      bl = _App.User.HasRights(eUserRights.eEditOffiziellStatus, "", "", "")
    Else
      bl = False
    End If

    If bl = True Then
      If _Beobachter.ID_Owner = 0 Then
        _Beobachter.ID_Owner = _App.UserRights.ID_Owner
        Store(True)
      Else
        If _Beobachter.ID_Owner = _App.UserRights.ID_Owner Then
          _Beobachter.ID_Owner = 0
          Store(True)
        End If
      End If
    End If

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' Works only on a Beobachter that has not been stored yet (_ID_Beobachter 0). The search form is
  ''' disposed on each path, and BeobachterData is read before the dispose.
  ''' </summary>
  Private Sub cmdAddBeobachterPublicDirectory_Click(sender As Object, e As EventArgs) Handles cmdAddBeobachterPublicDirectory.Click

    Dim f As New frmSearchUserAccount(Application)
    Dim nd As Nullable(Of frmSearchUserAccount.udtBeobachterData)


    If _ID_Beobachter <> 0 Then
      f.Dispose()
      Exit Sub
    End If
    If f.ShowDialog <> DialogResult.OK Then
      f.Dispose()
      Exit Sub
    End If

    nd = f.BeobachterData
    f.Dispose()
    If nd Is Nothing Then Exit Sub


    With _Beobachter
      .GUID_Beobachter = nd.Value.GUID_Beobachter
      ' The display name is built as Nachname, comma, Vorname, so "X" and "Y" give "X, Y".
      .Beobachter = nd.Value.Nachname & ", " & nd.Value.Vorname
      .Vorname = nd.Value.Vorname
      .Nachname = nd.Value.Nachname
      .PLZ = nd.Value.PLZ
      .Ort = nd.Value.Ort
      .eMail = nd.Value.EMail
      .Institution = nd.Value.Institution
      ' Marks the entry with the owner value that cmdOffiziell_Click later refuses to change.
      .ID_Owner = 1511

      ' Anrede is trimmed before the lookup in the memory data, so surrounding spaces do not
      ' prevent a match.
      .ID_Anrede = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Anrede, nd.Value.Anrede.Trim)

      .Flag_Deleted = False
      .Flag_Visible = True

      .Clear_GUID_Replace()
    End With

    ' Puts the form into the state of a new entry: heading, a checked visibility box, the imported
    ' GUID and a synchronisation value of "0".
    Me.Header.Values.Heading = "Beobachter hinzufügen"

    chkIsVisible.Checked = True
    txtGUIDBeobachter.Value = _Beobachter.GUID_Beobachter
    txtSynchronisation.Value = "0"

    ' RefreshData runs before RefreshButtons, so the buttons are set from the newly loaded data.
    RefreshData()
    RefreshButtons()

  End Sub

End Class
