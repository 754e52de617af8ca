' Edits the ordered text blocks of one letter type, each with German, English, French and Spanish
' content, a visibility check and bold, italic and underline flags. RefreshForm rebuilds the list,
' selects a block again by its GUID, then calls RefreshContent and RefreshButtons. RefreshContent
' loads the selected block's text for the current language into txtContent and remembers that
' block and language. Before any rebuild, selection change, language switch or OK, Store(False)
' writes the edited text back into that remembered pair. The language is kept in the registry, and
' the header buttons and language menu exist only after Application has been set.
Namespace BirdBase.DevEx
Public Class frmEditBrief

#Region "Membervariablen und Konstanten"

    ''' <summary>
    ''' Registry key under which both the window size and position and the chosen language are
    ''' saved.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditBrief"

    ''' <summary>
    ''' Starts as a new instance rather than Nothing, so the Nothing checks in Load and Closing only
    ''' matter if Application is explicitly set to Nothing.
    ''' </summary>
    Private _App As New BaseClasses.clsApplication
    Private _Textbausteine As BaseClasses.clsTextbausteine
    ''' <summary>
    ''' True while RefreshForm rebuilds the list, so the check events and font toggles fired by that
    ''' rebuild are ignored.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' The block and language whose text txtContent currently shows. Store writes to this pair, not
    ''' to the current selection or ID_Sprache, because those may already have changed when Store
    ''' runs.
    ''' </summary>
    Private _Textbaustein_Loaded As BaseClasses.clsTextbaustein = Nothing
    Private _ID_Sprache_Loaded As BaseClasses.clsEnums.eSprache = BaseClasses.clsEnums.eSprache.German

    Private _ContextMenu_Sprache As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    Private _Menue As Standard.DevEx.clsContextMenu = Nothing

    ''' <summary>
    ''' Set while RefreshButtons puts the toggle buttons into a block's font state, so the Checked
    ''' and Unchecked events this raises do not flip the flags again.
    ''' </summary>
    Private _SetztZustandSelbst As Boolean = False

    ''' <summary>
    ''' Tag values of the language menu items, which Menu_Clicked compares against the clicked
    ''' item's Tag.
    ''' </summary>
    Private Const cMenu_Sprache_French As Integer = 100001
    Private Const cMenu_Sprache_Spanish As Integer = 100002
    Private Const cMenu_Sprache_English As Integer = 100003
    Private Const cMenu_Sprache_German As Integer = 100004

#Region "Schaltflächen im Kopf"

    ''' <summary>
    ''' Button identifiers, which KennungVon returns in the header button handlers to tell the
    ''' buttons apart.
    ''' </summary>
    Private Const cKnopfNeu As String = "Baustein.Neu"
    Private Const cKnopfLoeschen As String = "Baustein.Loeschen"
    Private Const cKnopfHoch As String = "Baustein.Hoch"
    Private Const cKnopfRunter As String = "Baustein.Runter"

    Private Const cKnopfFett As String = "Schrift.Fett"
    Private Const cKnopfKursiv As String = "Schrift.Kursiv"
    Private Const cKnopfUnterstrichen As String = "Schrift.Unterstrichen"

    Private Const cKnopfSprache As String = "Sprache.Menue"

#End Region

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Gives Nothing when no list item is selected or when the selected item's value is not a text
    ''' block.
    ''' </summary>
    Private ReadOnly Property AusgewaehlterBaustein As BaseClasses.clsTextbaustein
        Get
            Dim tmpItem = TryCast(lstItems.SelectedItem, DevExpress.XtraEditors.Controls.CheckedListBoxItem)
            If tmpItem Is Nothing Then
                Return Nothing
            End If
            Return TryCast(tmpItem.Value, BaseClasses.clsTextbaustein)
        End Get
    End Property

    ''' <summary>
    ''' Gives "" without a selection. Callers pass it to RefreshForm so the same block is selected
    ''' again after the list is rebuilt.
    ''' </summary>
    Private ReadOnly Property GUID_Textbaustein_Selected As String
        Get
            Dim WbM = AusgewaehlterBaustein
            If WbM Is Nothing Then
                Return ""
            End If
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(WbM.GUID_Textbaustein)
        End Get
    End Property

    ''' <summary>
    ''' Geladene Textbausteine
    ''' </summary>
    Private ReadOnly Property Textbausteine As BaseClasses.clsTextbausteine
        Get
            ' Created on first use. ID_Brieftyp is assigned again on every access, so a changed
            ' letter type takes effect the next time the list is read.
            If _Textbausteine Is Nothing Then
                _Textbausteine = New BaseClasses.clsTextbausteine(_App)
            End If
            _Textbausteine.ID_Brieftyp = ID_Brieftyp
            Return _Textbausteine
        End Get
    End Property

    ''' <summary>
    ''' Anwendung für die der Brief bearbeitet werden soll
    ''' </summary>
    ''' <returns>Anwendung die momentan zugewiesen ist</returns>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Setting the application runs InitForm, which creates the header buttons and a new
            ' language menu for it.
            _App = value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Typ des Briefes
    ''' </summary>
    ''' <returns>Aktueller Brieftyp</returns>    
    Public Property ID_Brieftyp As BaseClasses.clsEnums.eBrieftypen

    ''' <summary>
    ''' Not held in a field: every read goes to the registry, and German is the default when nothing
    ''' has been stored yet.
    ''' </summary>
    Public Property ID_Sprache As BaseClasses.clsEnums.eSprache
        Get
            Return CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Sprache", CStr(BaseClasses.clsEnums.eSprache.German)))
        End Get
        Set(value As BaseClasses.clsEnums.eSprache)
            ' An unchanged value is not written again.
            If ID_Sprache = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Sprache", CStr(CInt(value)))
        End Set
    End Property

    Private ReadOnly Property DarfAendern As Boolean
        Get
            ' Editing is allowed when there is no application, or when the user's group is
            ' anything other than Readonly.
            Return _App Is Nothing OrElse Not _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.Readonly
        End Get
    End Property

#End Region

#Region "Private Methoden"

    Private Sub InitForm()
        KopfschaltflaechenEinrichten()
        CreateContextMenu()
    End Sub

    Private Sub KopfschaltflaechenEinrichten()
        Dim Res = _App.NetObjects.RessourcenFiles
        ' Buttons made with Anlegen raise CustomButtonClick. The three font buttons below are made
        ' with AnlegenUmschalter and raise Checked and Unchecked instead.
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.TextLinks_Grey_16x16), "Neuen Textbaustein hinzufuegen", cKnopfNeu)
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.TextEntfernen_grey_16x16), "Ausgewaehlten Textbaustein loeschen", cKnopfLoeschen)
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.pfeil_nach_oben_16x16), "Textbaustein nach oben schieben", cKnopfHoch)
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.pfeil_nach_unten_16x16), "Textbaustein nach unten schieben", cKnopfRunter)

        Standard.Controls.DevEx.Kopfschaltflaechen.AnlegenUmschalter(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.Font_Bold), "Textbaustein fett ausgeben", cKnopfFett)
        Standard.Controls.DevEx.Kopfschaltflaechen.AnlegenUmschalter(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.Font_Italic), "Textbaustein kursiv ausgeben", cKnopfKursiv)
        Standard.Controls.DevEx.Kopfschaltflaechen.AnlegenUmschalter(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.Font_Underline), "Textbaustein unterstrichen ausgeben", cKnopfUnterstrichen)

        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Res.GetImage(Standard.RessourcenFiles.eIcons16.Language), "Sprache auswaehlen", cKnopfSprache)
    End Sub

    ''' <summary>
    ''' Kontextmenüs erzeugen
    ''' </summary>
    Private Sub CreateContextMenu()
        ' Without an application no menu is built.
        If Me._App Is Nothing Then Exit Sub

        _Menue = New Standard.DevEx.clsContextMenu
        _ContextMenu_Sprache = _Menue.MenueAnlegen(LayoutMain)

        ' The id passed here becomes the item's Tag, which Menu_Clicked reads.
        _Menue.HakenAnlegen(_ContextMenu_Sprache, cMenu_Sprache_German, "Deutsch", Nothing, "Deutsch", AddressOf Me.Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_Sprache, cMenu_Sprache_English, "Englisch", Nothing, "Englisch", AddressOf Me.Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_Sprache, cMenu_Sprache_French, "Französisch", Nothing, "Französisch", AddressOf Me.Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_Sprache, cMenu_Sprache_Spanish, "Spanisch", Nothing, "Spanisch", AddressOf Me.Menu_Clicked)
    End Sub

    ''' <summary>
    ''' Store(False) runs before the language changes, so the text is saved under the old language.
    ''' RefreshForm then reloads the same block in the new one. Example: while editing German text,
    ''' choosing Englisch saves that text to Content_German, and txtContent then shows
    ''' Content_English.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim mID As Object = Nothing
        Dim mMenu = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mMenu IsNot Nothing Then mID = mMenu.Tag
        ' Menu items without a numeric Tag are ignored.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(mID) Then Exit Sub
        Select Case CInt(mID)
            Case cMenu_Sprache_German
                Store(False)
                ID_Sprache = BaseClasses.clsEnums.eSprache.German
                RefreshForm(GUID_Textbaustein_Selected)
            Case cMenu_Sprache_English
                Store(False)
                ID_Sprache = BaseClasses.clsEnums.eSprache.English
                RefreshForm(GUID_Textbaustein_Selected)
            Case cMenu_Sprache_French
                Store(False)
                ID_Sprache = BaseClasses.clsEnums.eSprache.French
                RefreshForm(GUID_Textbaustein_Selected)
            Case cMenu_Sprache_Spanish
                Store(False)
                ID_Sprache = BaseClasses.clsEnums.eSprache.Spanish
                RefreshForm(GUID_Textbaustein_Selected)
        End Select
    End Sub

    Private Sub RefreshButtons()
        ' New needs a list that accepts changes and a user who may edit. Delete, up and down
        ' additionally need a selected block.
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfNeu, Textbausteine.CanAddItems AndAlso DarfAendern)
        Dim mEnDis = lstItems.SelectedItems.Count > 0 AndAlso Textbausteine.CanAddItems AndAlso DarfAendern
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfLoeschen, mEnDis)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfHoch, mEnDis)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfRunter, mEnDis)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfFett, DarfAendern)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfKursiv, DarfAendern)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopfUnterstrichen, DarfAendern)
        txtContent.Properties.ReadOnly = Not DarfAendern
        FormFooter.OKButtonEnabled = DarfAendern
        KeinRechtAnzeigen(DarfAendern, "", "Sie besitzen keine Berechtigung, Briefe zu bearbeiten.", False)


        ' Zustand der Schriftknöpfe anzeigen
        Dim mWbM = AusgewaehlterBaustein
        ' Shows the selected block's flags on the toggle buttons. Finally clears
        ' _SetztZustandSelbst even if setting a state fails, so later toggles are not swallowed.
        If mWbM IsNot Nothing Then
            _SetztZustandSelbst = True
            Try
                Standard.Controls.DevEx.Kopfschaltflaechen.ZustandSetzen(Root, cKnopfFett, mWbM.Flag_Bold)
                Standard.Controls.DevEx.Kopfschaltflaechen.ZustandSetzen(Root, cKnopfKursiv, mWbM.Flag_Italic)
                Standard.Controls.DevEx.Kopfschaltflaechen.ZustandSetzen(Root, cKnopfUnterstrichen, mWbM.Flag_Underline)
            Finally
                _SetztZustandSelbst = False
            End Try
        End If

        ' The group caption names the language being edited.
        Select Case ID_Sprache
            Case BaseClasses.clsEnums.eSprache.German
                Root.Text = "Brief: Deutsch"
            Case BaseClasses.clsEnums.eSprache.English
                Root.Text = "Brief: Englisch"
            Case BaseClasses.clsEnums.eSprache.Spanish
                Root.Text = "Brief: Spanisch"
            Case BaseClasses.clsEnums.eSprache.French
                Root.Text = "Brief: Französisch"
        End Select
    End Sub

#End Region

#Region "Öffentliche Methoden"

    ''' <summary>
    ''' The parameter has the same name as the GUID_Textbaustein_Selected property and hides it
    ''' inside this method. Example: with three blocks and a GUID matching the second, index 1 is
    ''' selected. With no match, or an empty GUID, index 0 is selected.
    ''' </summary>
    Public Sub RefreshForm(Optional GUID_Textbaustein_Selected As String = "")
        Dim mIndex As Integer
        Dim mIndexSelected As Integer = -1
        ' Suppresses ItemCheck, ItemChecking and the font toggles while items are replaced.
        _IsLoading = True
        lstItems.Items.Clear()
        For Each Item As BaseClasses.clsTextbaustein In Me.Textbausteine.Textbausteine()
            ' The item holds the block object itself as its value, and its check mark reflects
            ' Flag_Visible.
            mIndex = lstItems.Items.Add(New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Item, Item.Bezeichnung, If(Item.Flag_Visible, CheckState.Checked, CheckState.Unchecked)))

            If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Textbaustein_Selected, Item.GUID_Textbaustein) Then
                mIndexSelected = mIndex
            End If
        Next

        If mIndexSelected > -1 Then

            lstItems.SelectedIndex = mIndexSelected
        Else
            If lstItems.SelectedItems.Count = 0 And lstItems.Items.Count > 0 Then
                lstItems.SelectedIndex = 0
            End If
        End If

        ' RefreshContent must run first, because it sets the loaded block that later Store calls
        ' write to. RefreshButtons then reads the selected block's flags.
        RefreshContent()
        RefreshButtons()

        _IsLoading = False
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' The list is filled for the first time when the form is shown.
    ''' </summary>
    Private Sub frmEditBrief_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RefreshForm()
    End Sub

    Private Sub frmEditBrief_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _App Is Nothing Then Exit Sub
        ' Restores the size and position saved under cRegistryName in Closing.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, MyBase.Width, MyBase.Height)
    End Sub

    Private Sub frmEditBrief_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Only sets _ID_Sprache_Loaded when a block is loaded. Its value matters only while
    ''' _Textbaustein_Loaded is set.
    ''' </summary>
    Private Sub RefreshContent()
        Dim mWbM = AusgewaehlterBaustein
        Dim mContent As String = ""

        ' With no selection the text and the loaded block are cleared, so Store writes nothing
        ' until another block is loaded.
        If mWbM Is Nothing Then
            txtContent.Text = ""
            _Textbaustein_Loaded = Nothing
        Else
            Select Case ID_Sprache
                Case BaseClasses.clsEnums.eSprache.German
                    mContent = mWbM.Content_German
                Case BaseClasses.clsEnums.eSprache.English
                    mContent = mWbM.Content_English
                Case BaseClasses.clsEnums.eSprache.French
                    mContent = mWbM.Content_French
                Case BaseClasses.clsEnums.eSprache.Spanish
                    mContent = mWbM.Content_Spanish
            End Select
            txtContent.Text = mContent
            _Textbaustein_Loaded = mWbM
            _ID_Sprache_Loaded = ID_Sprache
        End If

    End Sub

    ''' <summary>
    ''' When this runs the selection has already moved, but Store(False) still writes to the block
    ''' loaded before, because _Textbaustein_Loaded is only updated by RefreshContent.
    ''' </summary>
    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        Store(False)
        RefreshContent()
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Saves pending text first, flips only the requested flags, stores the block and rebuilds the
    ''' list. Example: ChangeBold with Flag_Bold False makes it True and leaves italic and underline
    ''' unchanged.
    ''' </summary>
    Private Sub ChangeSelectedItemFont(ChangeBold As Boolean, ChangeItalic As Boolean, ChangeUnderline As Boolean)
        Store(False)
        Dim mWbM = AusgewaehlterBaustein
        If mWbM Is Nothing Then
            Exit Sub
        End If

        ' The GUID is taken now because the rebuild replaces the list items and their selection.
        Dim mGuid = mWbM.GUID_Textbaustein

        If ChangeBold Then
            mWbM.Flag_Bold = Not mWbM.Flag_Bold
        End If
        If ChangeItalic Then
            mWbM.Flag_Italic = Not mWbM.Flag_Italic
        End If
        If ChangeUnderline Then
            mWbM.Flag_Underline = Not mWbM.Flag_Underline
        End If

        mWbM.Store()
        RefreshForm(mGuid)
    End Sub

    Private Sub MoveSelectedItemDown()
        ' Reordering is gated by CanAddItems like the other list changes. Store(False) keeps
        ' edited text from being lost in the rebuild.
        If Not Textbausteine.CanAddItems Then Exit Sub
        Store(False)
        Dim mWbM = AusgewaehlterBaustein
        If mWbM Is Nothing Then
            Exit Sub
        End If

        Dim mGUID = mWbM.GUID_Textbaustein

        Textbausteine.MoveItemDown(mGUID)
        RefreshForm(mGUID)
    End Sub

    Private Sub MoveSelectedItemUp()
        If Not Textbausteine.CanAddItems Then Exit Sub
        Store(False)
        Dim mWbM = AusgewaehlterBaustein
        If mWbM Is Nothing Then
            Exit Sub
        End If

        Dim mGUID = mWbM.GUID_Textbaustein

        Textbausteine.MoveItemUp(mGUID)
        RefreshForm(mGUID)
    End Sub

    ''' <summary>
    ''' The confirmation comes before Store, so answering No leaves everything unsaved and
    ''' unchanged.
    ''' </summary>
    Private Sub DeleteSelectedItem()
        If Not Textbausteine.CanAddItems Then Exit Sub
        Dim mWbM = AusgewaehlterBaustein
        If mWbM Is Nothing Then
            Exit Sub
        End If

        If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Textbaustein löschen?", "Möchten Sie den ausgewählten Textbaustein wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
            Exit Sub
        End If

        Store(False)
        Dim mGUID = mWbM.GUID_Textbaustein

        Textbausteine.DeleteTextbaustein(mGUID)
        ' Cleared so no later Store writes text into the deleted block.
        _Textbaustein_Loaded = Nothing
        _ID_Sprache_Loaded = Nothing

        ' No GUID is passed, so the first remaining block is selected.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Exit Sub inside Using still disposes the dialog. On cancel the list is neither changed nor
    ''' rebuilt.
    ''' </summary>
    Private Sub AddNewItem()
        Using mFrm As New Standard.Components.Forms.DevEx.frmInputExt
            Dim tmpTextbaustein As String = ""

            If Not Textbausteine.CanAddItems Then Exit Sub
            Store(False)

            With mFrm
                .Text = _App.Version.AppTitle
                .HeaderText = "Neuen Textbaustein hinzufügen"
                .Caption = "Geben Sie eine Bezeichnung für den neuen Textbaustein an."
                .Value = ""
                .IsShowCaption = True
                .Height = 145
                .IsMultiLine = False
                If .ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
                    Exit Sub
                Else
                    tmpTextbaustein = .Value
                End If
            End With

            ' The entered name is passed to AddTextbaustein, and the following RefreshForm selects
            ' the first item rather than the new one.
            Textbausteine.AddTextbaustein(tmpTextbaustein)
        End Using
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Only push buttons arrive here. The font toggles are handled by the Checked and Unchecked
    ''' handlers.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As System.Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopfNeu
                AddNewItem()
            Case cKnopfLoeschen
                DeleteSelectedItem()
            Case cKnopfHoch
                MoveSelectedItemUp()
            Case cKnopfRunter
                MoveSelectedItemDown()
            Case cKnopfSprache
                SprachmenueOeffnen()
        End Select
    End Sub

    ''' <summary>
    ''' Checked and Unchecked both go to the same toggle, because ChangeSelectedItemFont flips the
    ''' stored flag rather than copying the button state.
    ''' </summary>
    Private Sub Root_CustomButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonChecked
        SchriftUmschalten(Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e))
    End Sub

    Private Sub Root_CustomButtonUnchecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonUnchecked
        SchriftUmschalten(Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e))
    End Sub

    ''' <summary>
    ''' Ignores toggles set by RefreshButtons, toggles fired during a list rebuild, and toggles from
    ''' read-only users.
    ''' </summary>
    Private Sub SchriftUmschalten(ByVal Kennung As String)
        If _SetztZustandSelbst Then Exit Sub
        If _IsLoading Then Exit Sub
        If Not DarfAendern Then Exit Sub

        Select Case Kennung
            Case cKnopfFett
                ChangeSelectedItemFont(True, False, False)

            Case cKnopfKursiv
                ChangeSelectedItemFont(False, True, False)

            Case cKnopfUnterstrichen
                ChangeSelectedItemFont(False, False, True)
        End Select
    End Sub

    Private Sub SprachmenueOeffnen()
        ContextMenu_Vorbereiten()
        ' Places the popup near the top right of LayoutMain. The 5 and 24 offsets are scaled by
        ' LogicalToDeviceUnits, so at 100% scaling they are 5 and 24 pixels.
        Dim mPstn As New Point(LayoutMain.Width - LayoutMain.LogicalToDeviceUnits(5), LayoutMain.LogicalToDeviceUnits(24))
        _ContextMenu_Sprache.ShowPopup(LayoutMain, mPstn)
    End Sub

    ''' <summary>
    ''' Check marks are set from the registry-stored language each time the menu opens.
    ''' </summary>
    Private Sub ContextMenu_Vorbereiten()
        _Menue.HakenSetzen(cMenu_Sprache_German, ID_Sprache = BaseClasses.clsEnums.eSprache.German)
        _Menue.HakenSetzen(cMenu_Sprache_English, ID_Sprache = BaseClasses.clsEnums.eSprache.English)
        _Menue.HakenSetzen(cMenu_Sprache_Spanish, ID_Sprache = BaseClasses.clsEnums.eSprache.Spanish)
        _Menue.HakenSetzen(cMenu_Sprache_French, ID_Sprache = BaseClasses.clsEnums.eSprache.French)
    End Sub

    ''' <summary>
    ''' Vetoes a user's check change when the list cannot be changed or the user is read-only, so
    ''' Flag_Visible keeps its value.
    ''' </summary>
    Private Sub lstItems_ItemChecking(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles lstItems.ItemChecking
        If _IsLoading Then Exit Sub

        If Not Textbausteine.CanAddItems OrElse Not DarfAendern Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the change was accepted. e.State is the new state, which is written to
    ''' Flag_Visible and stored before the list is rebuilt.
    ''' </summary>
    Private Sub lstItems_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstItems.ItemCheck
        If _IsLoading Then Exit Sub

        Dim mWbM As BaseClasses.clsTextbaustein = TryCast(lstItems.Items.Item(e.Index).Value, BaseClasses.clsTextbaustein)

        If mWbM Is Nothing Then Exit Sub

        ' Saves the edited text before the rebuild reloads txtContent.
        Store(False)
        Select Case e.State
            Case CheckState.Checked
                mWbM.Flag_Visible = True
            Case CheckState.Unchecked
                mWbM.Flag_Visible = False
        End Select
        mWbM.Store()
        RefreshForm(GUID_Textbaustein_Selected)
    End Sub

    ''' <summary>
    ''' Copies txtContent into the field of the language the text was loaded in, then stores the
    ''' block. Every caller in this form passes False, so the reload branch does not run from here.
    ''' </summary>
    Private Sub Store(Optional ReloadData As Boolean = True)
        If _Textbaustein_Loaded Is Nothing Then Exit Sub
        ' With no loaded block or a read-only user, nothing is written.
        If Not DarfAendern Then Exit Sub
        Dim Content As String = txtContent.Text
        Select Case _ID_Sprache_Loaded
            Case BaseClasses.clsEnums.eSprache.German
                _Textbaustein_Loaded.Content_German = Content
            Case BaseClasses.clsEnums.eSprache.English
                _Textbaustein_Loaded.Content_English = Content
            Case BaseClasses.clsEnums.eSprache.French
                _Textbaustein_Loaded.Content_French = Content
            Case BaseClasses.clsEnums.eSprache.Spanish
                _Textbaustein_Loaded.Content_Spanish = Content
        End Select
        _Textbaustein_Loaded.Store()

        If ReloadData Then
            RefreshForm(_Textbaustein_Loaded.GUID_Textbaustein)
        End If
    End Sub

    ''' <summary>
    ''' OK saves the current text before closing. Closing the form any other way does not call
    ''' Store.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Store(False)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


#End Region

End Class
End Namespace
