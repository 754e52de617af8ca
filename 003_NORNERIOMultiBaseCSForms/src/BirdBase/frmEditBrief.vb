' Runs a dialog for editing the text blocks of one letter type in four languages: a checked list
' shows each block's Bezeichnung with its Flag_Visible state, and txtContent shows the selected
' block's text in the current language. _Textbaustein_Loaded and _ID_Sprache_Loaded record which
' block and language the editor text belongs to. Every action that reloads the list first calls
' Store to write that text back, because RefreshContent refills txtContent from the block objects
' and would otherwise drop unsaved typing. The language is kept in the registry and picked from a
' context menu. Assigning Application sets the button icons and builds that menu, and the Shown
' event fills the list.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase
Public Class frmEditBrief

    ''' <summary>
    ''' Registry section under which the chosen editing language is saved.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditBrief"


#Region "Members"
    ''' <summary>
    ''' Starts as a fresh instance and is replaced when Application is assigned.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = New BaseClasses.clsApplication
    ''' <summary>
    ''' Created on first use by the Textbausteine property.
    ''' </summary>
    Private _Textbausteine As BaseClasses.clsTextbausteine
    ''' <summary>
    ''' True while RefreshForm rebuilds the list, so lstItems_ItemCheck ignores the SetItemChecked
    ''' calls made during the rebuild.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Block whose text is currently in txtContent. Store writes to this object, not to the current
    ''' selection, so it must still point at the previous block when the selection changes.
    ''' </summary>
    Private _Textbaustein_Loaded As BaseClasses.clsTextbaustein = Nothing
    ''' <summary>
    ''' Language in which txtContent was filled. Store uses this instead of ID_Sprache, so text
    ''' typed before a language switch lands in the old language's field.
    ''' </summary>
    Private _ID_Sprache_Loaded As BaseClasses.clsEnums.eSprache = BaseClasses.clsEnums.eSprache.German

#End Region

#Region "Properties"
    ''' <summary>
    ''' Context-Menu für Sprachauswahl
    ''' </summary>
    Private WithEvents _ContextMenu_Sprache As New ContextMenuStrip()
    ''' <summary>
    ''' Each ID is used twice: its string form is the menu item's Name, which the Opening handler
    ''' looks up, and the number is its Tag, which Menu_Clicked reads.
    ''' </summary>
    Const cMenu_Sprache_French As Integer = 100001 'Französisch
    Const cMenu_Sprache_Spanish As Integer = 100002 'Spanisch
    Const cMenu_Sprache_English As Integer = 100003 'Englisch
    Const cMenu_Sprache_German As Integer = 100004 'Deutsch

    ''' <summary>
    ''' Gives the selected block's GUID in standard format, or "" when nothing is selected or the
    ''' item's tag is not a block. Callers pass it to RefreshForm so the same block is selected
    ''' again after the rebuild.
    ''' </summary>
    Private ReadOnly Property GUID_Textbaustein_Selected As String
        Get
            If lstItems.SelectedItem Is Nothing Then Return ""
            If TypeOf lstItems.SelectedItem.tag Is BaseClasses.clsTextbaustein Then
                Dim nTextbaustein As BaseClasses.clsTextbaustein = CType(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
                Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(nTextbaustein.GUID_Textbaustein)
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates the collection once, with the _App current at that moment. ID_Brieftyp is copied
    ''' onto it on every access, so a letter type set after creation still takes effect.
    ''' </summary>
    Private ReadOnly Property Textbausteine As BaseClasses.clsTextbausteine
        Get
            If _Textbausteine Is Nothing Then _Textbausteine = New BaseClasses.clsTextbausteine(_App)
            With _Textbausteine
                .ID_Brieftyp = ID_Brieftyp
            End With

            Return _Textbausteine
        End Get
    End Property

    ''' <summary>
    ''' Assigning runs InitForm. This is the only path that sets the icons and fills the language
    ''' menu.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    Public Property ID_Brieftyp As BaseClasses.clsEnums.eBrieftypen = BaseClasses.clsEnums.eBrieftypen.KeinBrief

    ''' <summary>
    ''' Read from the registry on every access, with German as the default, so there is no cached
    ''' copy to keep in sync. The setter skips the write when the value is unchanged.
    ''' </summary>
    Public Property ID_Sprache As eSprache
        Get
            Return CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Sprache", BaseClasses.clsEnums.eSprache.German))
        End Get
        Set(value As eSprache)
            If ID_Sprache = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Sprache", CInt(value))
        End Set
    End Property

#End Region

#Region "Methoden"

    Private Sub InitForm()
        ' Sets the toolbar icons, then builds the language menu, which needs _App for its item
        ' factory.
        cmdMenuSprache.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_C_Sprache)
        cmdMoveDown.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_M_DeckBelow)
        cmdMoveUp.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_M_MoveUp)
        cmdBold.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_T_Bold)
        cmdItalic.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_T_Italic)
        cmdUnderline.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_T_Underline)
        cmdDeleteItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_R_Remove)
        CreateContextMenu()
    End Sub
    Private Sub CreateContextMenu()

        If _App Is Nothing Then Exit Sub

        With _ContextMenu_Sprache
            ' Clearing first keeps a repeated Application assignment from adding the four items
            ' again.
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        With _App.NetObjects.Controls
            ' Arguments in order: menu, item name (ID as string), caption, tag (numeric ID), no
            ' image, tooltip, text-only display, click handler Menu_Clicked, no shortcut key.
            .AddToolStripMenuItem(_ContextMenu_Sprache, cMenu_Sprache_German.ToString, "Deutsch", cMenu_Sprache_German, Nothing, "Deutsch", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_Sprache, cMenu_Sprache_English.ToString, "Englisch", cMenu_Sprache_English, Nothing, "Englisch", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_Sprache, cMenu_Sprache_French.ToString, "Französisch", cMenu_Sprache_French, Nothing, "Französisch", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_Sprache, cMenu_Sprache_Spanish.ToString, "Spanisch", cMenu_Sprache_Spanish, Nothing, "Spanisch", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

    End Sub
    ''' <summary>
    ''' Switching language follows a fixed order. Store(False) saves the text under the still-loaded
    ''' old language, the new ID_Sprache is written to the registry, and RefreshForm reselects the
    ''' same block and loads its text in the new language.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim nID As Object = Nothing
        Dim nMenuitem As ToolStripMenuItem
        Dim ncaption As String = ""
        Dim nForm As frmInputExt = Nothing

        nMenuitem = TryCast(sender, ToolStripMenuItem)
        If nMenuitem IsNot Nothing Then nID = nMenuitem.Tag

        ' Exits when the sender is not a menu item or its Tag is not numeric.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(nID) = False Then Exit Sub
        Select Case CInt(nID)
            Case cMenu_Sprache_German
                Call Store(False)
                ID_Sprache = eSprache.German
                RefreshForm(GUID_Textbaustein_Selected)

            Case cMenu_Sprache_English
                Call Store(False)
                ID_Sprache = eSprache.English
                RefreshForm(GUID_Textbaustein_Selected)

            Case cMenu_Sprache_French
                Call Store(False)
                ID_Sprache = eSprache.French
                RefreshForm(GUID_Textbaustein_Selected)

            Case cMenu_Sprache_Spanish
                Call Store(False)
                ID_Sprache = eSprache.Spanish
                RefreshForm(GUID_Textbaustein_Selected)

        End Select

    End Sub
    ''' <summary>
    ''' Add needs CanAddItems. Delete and move need both a selection and CanAddItems. The format
    ''' toggles mirror the selected block's flags, and the header names the current language.
    ''' </summary>
    Private Sub RefreshButtons()

        'Neue Items hinzufügen freischalten?
        If Textbausteine.CanAddItems Then cmdAddItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True Else cmdAddItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        If lstItems.SelectedItems.Count > 0 And Textbausteine.CanAddItems Then
            cmdDeleteItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdMoveUp.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdMoveDown.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdDeleteItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdMoveUp.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdMoveDown.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If
        ' The format buttons change only when a block is selected; otherwise they keep their
        ' previous check states.
        If lstItems.SelectedItem IsNot Nothing Then
            If TypeOf lstItems.SelectedItem.tag Is BaseClasses.clsTextbaustein Then
                Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
                If nTextbaustein.Flag_Bold Then cmdBold.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else cmdBold.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.UnChecked
                If nTextbaustein.Flag_Italic Then cmdItalic.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else cmdItalic.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.UnChecked
                If nTextbaustein.Flag_Underline Then cmdUnderline.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else cmdUnderline.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.UnChecked
            End If
        End If

        Select Case ID_Sprache
            Case eSprache.German
                KryptonHeader.Values.Heading = "Brief bearbeiten (Deutsch)"
            Case eSprache.English
                KryptonHeader.Values.Heading = "Brief bearbeiten (Englisch)"
            Case eSprache.Spanish
                KryptonHeader.Values.Heading = "Brief bearbeiten (Spanisch)"
            Case eSprache.French
                KryptonHeader.Values.Heading = "Brief bearbeiten (Französisch)"

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the collection. Each item is tagged with its block and checked from
    ''' Flag_Visible. Inside this method the parameter hides the property of the same name. Example:
    ''' with three blocks and the second block's GUID passed in, nIndexToSelect becomes 1 and that
    ''' item is selected.
    ''' </summary>
    Public Sub RefreshForm(Optional GUID_Textbaustein_Selected As String = "")
        Dim nListItem As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim nIndex As Integer
        Dim nIndexToSelect As Integer = -1
        _IsLoading = True
        ' Clearing drops the selection, so the fallback below always picks the first item when no
        ' GUID matches.
        lstItems.Items.Clear()

        For Each Textbaustein In Textbausteine.Textbausteine
            nListItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem(Textbaustein.Bezeichnung)
            With nListItem
                .Tag = Textbaustein
            End With

            nIndex = lstItems.Items.Add(nListItem)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Textbaustein_Selected, Textbaustein.GUID_Textbaustein) Then nIndexToSelect = nIndex
            lstItems.SetItemChecked(nIndex, Textbaustein.Flag_Visible)
        Next

        If nIndexToSelect > -1 Then
            lstItems.SelectedItem = lstItems.Items(nIndexToSelect)
        Else
            ' With no match, the first item is selected, if there is one.
            If lstItems.SelectedItems.Count = 0 And lstItems.Items.Count > 0 Then lstItems.SelectedItem = lstItems.Items(0)
        End If


        ' Content is loaded only after the selection is final, so it belongs to the selected
        ' block.
        RefreshContent()
        RefreshButtons()
        _IsLoading = False
    End Sub

    Private Sub frmEditBrief_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' No GUID is passed, so the first block is selected when the form opens.
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Loads the selected block's text for the current language and records the block and language
    ''' as loaded. With no selection it clears the editor and the loaded block. If the tag is not a
    ''' block, the editor and the loaded pair stay unchanged. A language outside the four cases
    ''' yields "".
    ''' </summary>
    Private Sub RefreshContent()
        Dim nTextbaustein As BaseClasses.clsTextbaustein
        Dim nContent As String = ""

        If lstItems.SelectedItem Is Nothing Then
            txtContent.Text = ""
            _Textbaustein_Loaded = Nothing
        Else
            If TypeOf lstItems.SelectedItem.tag Is BaseClasses.clsTextbaustein Then
                nTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
                Select Case ID_Sprache
                    Case eSprache.German
                        nContent = nTextbaustein.Content_German
                    Case eSprache.English
                        nContent = nTextbaustein.Content_English
                    Case eSprache.French
                        nContent = nTextbaustein.Content_French
                    Case eSprache.Spanish
                        nContent = nTextbaustein.Content_Spanish
                End Select
                txtContent.Text = nContent
                _Textbaustein_Loaded = nTextbaustein
                _ID_Sprache_Loaded = ID_Sprache


            End If
        End If
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        ' At this point _Textbaustein_Loaded is still the previously selected block, so its text
        ' is saved before the new one is loaded.
        Call Store(False)
        RefreshContent()
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Each True argument inverts one flag of the selected block. The block is saved and the list
    ''' is rebuilt by GUID, so the toggle buttons show the new flags.
    ''' </summary>
    Private Sub ChangeSelectedItemFont(ChangeBold As Boolean, ChangeItalic As Boolean, ChangeUnderline As Boolean)
        Dim nID As String

        'Informationen beim letzen Textbaustein speichern
        Call Store(False)
        If lstItems.SelectedItem Is Nothing Then Exit Sub
        If TypeOf lstItems.SelectedItem.tag IsNot BaseClasses.clsTextbaustein Then Exit Sub
        Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
        nID = nTextbaustein.GUID_Textbaustein
        If ChangeBold Then nTextbaustein.Flag_Bold = Not nTextbaustein.Flag_Bold
        If ChangeItalic Then nTextbaustein.Flag_Italic = Not nTextbaustein.Flag_Italic
        If ChangeUnderline Then nTextbaustein.Flag_Underline = Not nTextbaustein.Flag_Underline
        nTextbaustein.Store()
        RefreshForm(nID)
    End Sub

    Private Sub MoveSelectedItemDown()
        Dim nID As String
        ' Expects a selected item; RefreshButtons enables the move buttons only when one exists.
        If Textbausteine.CanAddItems = False Then Exit Sub

        'Informationen beim letzen Textbaustein speichern
        Call Store(False)
        If TypeOf lstItems.SelectedItem.tag IsNot BaseClasses.clsTextbaustein Then Exit Sub
        Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
        nID = nTextbaustein.GUID_Textbaustein

        Textbausteine.MoveItemDown(nID)
        ' Rebuilding by GUID keeps the moved block selected at its new position.
        RefreshForm(nID)
    End Sub
    Private Sub MoveSelectedItemUp()
        Dim nID As String

        ' Same flow as MoveSelectedItemDown, moving the block one place up.
        If Textbausteine.CanAddItems = False Then Exit Sub

        'Informationen beim letzen Textbaustein speichern
        Call Store(False)
        If TypeOf lstItems.SelectedItem.tag IsNot BaseClasses.clsTextbaustein Then Exit Sub
        Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
        nID = nTextbaustein.GUID_Textbaustein

        Textbausteine.MoveItemUp(nID)
        RefreshForm(nID)
    End Sub

    Private Sub DeleteSelectedItem()
        Dim nID As String
        If Textbausteine.CanAddItems = False Then Exit Sub
        If TypeOf lstItems.SelectedItem.tag IsNot BaseClasses.clsTextbaustein Then Exit Sub
        ' The user confirms before anything is stored or deleted; answering No leaves everything
        ' untouched.
        If MessageBox.Show("Möchten Sie den ausgewählten Textbaustein wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        'Informationen beim letzen Textbaustein speichern
        Call Store(False)
        Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.SelectedItem.tag, BaseClasses.clsTextbaustein)
        nID = nTextbaustein.GUID_Textbaustein

        Textbausteine.DeleteTextbaustein(nID)
        ' The loaded block no longer exists, so it is cleared and the next Store returns without
        ' writing.
        _Textbaustein_Loaded = Nothing
        _ID_Sprache_Loaded = Nothing

        ' No GUID is passed, so the first remaining block is selected.
        RefreshForm()

    End Sub


    Private Sub AddNewItem()
        Dim nForm As New frmInputExt
        Dim nName As String = ""


        ' Pending text is stored before the modal input dialog opens, because the list is rebuilt
        ' afterwards.
        If Textbausteine.CanAddItems = False Then Exit Sub
        Store(False)
        With nForm
            .Text = _App.Version.AppTitle
            .HeaderText = "Neue Textbaustein hinzufügen"
            .Caption = "Geben Sie eine Bezeichnung für den neuen Textbaustein an."
            .Value = ""
            .IsShowCaption = True
            .Height = 145
            .IsMultiLine = False
            ' The dialog is owned by the main window. Cancelling exits without adding; an empty
            ' name is passed on as it is.
            If .ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
            nName = .Value
        End With

        Textbausteine.AddTextbaustein(nName)
        RefreshForm()

    End Sub

    Private Sub cmdMenuSprache_Click(sender As Object, e As EventArgs) Handles cmdMenuSprache.Click
        ' Takes the header's right edge minus 5 and its top plus 24, maps that through the
        ' header's PointToScreen, and opens the menu below-left of it. Example: Left 10, Width
        ' 400, Top 0 gives (405, 24) before mapping.
        Dim nPoint As New Point(KryptonHeader.Left + KryptonHeader.Width - 5, KryptonHeader.Top + 24)
        nPoint = KryptonHeader.PointToScreen(nPoint)
        _ContextMenu_Sprache.Show(nPoint, ToolStripDropDownDirection.BelowLeft)
    End Sub
#End Region

    Private Sub cmdMoveDown_Click(sender As Object, e As EventArgs) Handles cmdMoveDown.Click
        MoveSelectedItemDown()
    End Sub

    Private Sub cmdMoveUp_Click(sender As Object, e As EventArgs) Handles cmdMoveUp.Click
        MoveSelectedItemUp()
    End Sub

    ''' <summary>
    ''' Checks exactly the item that matches the language stored in the registry, looking each item
    ''' up by its Name string.
    ''' </summary>
    Private Sub _ContextMenu_Sprache_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Sprache.Opening
        Dim nMenuItem As ToolStripMenuItem

        nMenuItem = CType(_ContextMenu_Sprache.Items(cMenu_Sprache_German.ToString), ToolStripMenuItem)
        nMenuItem.Checked = CBool(IIf(ID_Sprache = eSprache.German, True, False))

        nMenuItem = CType(_ContextMenu_Sprache.Items(cMenu_Sprache_English.ToString), ToolStripMenuItem)
        nMenuItem.Checked = CBool(IIf(ID_Sprache = eSprache.English, True, False))

        nMenuItem = CType(_ContextMenu_Sprache.Items(cMenu_Sprache_Spanish.ToString), ToolStripMenuItem)
        nMenuItem.Checked = CBool(IIf(ID_Sprache = eSprache.Spanish, True, False))

        nMenuItem = CType(_ContextMenu_Sprache.Items(cMenu_Sprache_French.ToString), ToolStripMenuItem)
        nMenuItem.Checked = CBool(IIf(ID_Sprache = eSprache.French, True, False))



    End Sub

    ''' <summary>
    ''' ItemCheck fires before the box changes, so the new state is read from e.NewValue. Changes
    ''' made during RefreshForm are ignored.
    ''' </summary>
    Private Sub lstItems_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstItems.ItemCheck
        If _IsLoading = True Then Exit Sub
        If TypeOf lstItems.Items(e.Index).tag IsNot BaseClasses.clsTextbaustein Then Exit Sub
        Dim nTextbaustein As BaseClasses.clsTextbaustein = DirectCast(lstItems.Items(e.Index).tag, BaseClasses.clsTextbaustein)

        ' When items cannot be added, the check is forced back to Checked, so blocks cannot be
        ' hidden.
        If Textbausteine.CanAddItems = False Then
            e.NewValue = CheckState.Checked
            Exit Sub
        End If
        Store(False)
        Select Case e.NewValue
            Case CheckState.Checked
                nTextbaustein.Flag_Visible = True
            Case CheckState.Unchecked
                ' An Indeterminate state leaves Flag_Visible as it is.
                nTextbaustein.Flag_Visible = False
        End Select

        nTextbaustein.Store()
        RefreshForm(GUID_Textbaustein_Selected)
    End Sub

    ''' <summary>
    ''' Writes txtContent into the field of _Textbaustein_Loaded chosen by _ID_Sprache_Loaded and
    ''' saves the block. It returns at once when nothing is loaded. Callers that rebuild the list
    ''' themselves pass False; True rebuilds it and reselects the stored block.
    ''' </summary>
    Private Sub Store(Optional ReloadData As Boolean = True)

        Dim nContent As String
        If _Textbaustein_Loaded Is Nothing Then Exit Sub

        'Bestimmen, welches Feld ist sichtbar, welches Feld verwendet werden muss
        nContent = txtContent.Text

        Select Case _ID_Sprache_Loaded
            Case eSprache.German
                _Textbaustein_Loaded.Content_German = nContent
            Case eSprache.English
                _Textbaustein_Loaded.Content_English = nContent
            Case eSprache.French
                _Textbaustein_Loaded.Content_French = nContent
            Case eSprache.Spanish
                _Textbaustein_Loaded.Content_Spanish = nContent
        End Select
        _Textbaustein_Loaded.Store()

        If ReloadData Then RefreshForm(_Textbaustein_Loaded.GUID_Textbaustein)
    End Sub

    Private Sub cmdAddItem_Click(sender As Object, e As EventArgs) Handles cmdAddItem.Click
        AddNewItem()
    End Sub

    Private Sub cmdDeleteItem_Click(sender As Object, e As EventArgs) Handles cmdDeleteItem.Click
        DeleteSelectedItem()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The current text is stored before the dialog closes with an OK result.
        Store(False)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdSaveData_Click(sender As Object, e As EventArgs)
        Store(True)
    End Sub

    Private Sub cmdBold_Click(sender As Object, e As EventArgs) Handles cmdBold.Click
        ' Toggles bold only; italic and underline are left as they are.
        ChangeSelectedItemFont(True, False, False)
    End Sub
    
    Private Sub cmdItalic_Click(sender As Object, e As EventArgs) Handles cmdItalic.Click
        ChangeSelectedItemFont(False, True, False)
     
    End Sub
    
    Private Sub cmdUnderline_Click(sender As Object, e As EventArgs) Handles cmdUnderline.Click
        ChangeSelectedItemFont(False, False, True)
    End Sub
End Class
End Namespace
