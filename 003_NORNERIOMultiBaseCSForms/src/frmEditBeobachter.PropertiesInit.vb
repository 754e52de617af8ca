' Holds the property layer and one-time setup of an observer edit form built on a Krypton form.
' Assigning Application stores the application object and runs Init. Init needs a database
' connection, then assigns button images, docks the data panels, configures the licence grid,
' refreshes the design, builds the display-mode context menu and restores splitter and window
' state. DisplayMode combines a stored registry setting with the person type typed into
' txtPersonentyp to choose a view, and its setter writes the form data back before saving the new
' mode. The other properties pass values straight through to backing fields.
Partial Public Class frmEditBeobachter
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Const

    'Zugriffsobjekte

    'Properties

    Private _New_Beobachter As String = ""
    ''' <summary>
    ''' Pass-through to a backing field that starts as an empty string rather than Nothing.
    ''' </summary>
    Public Property New_Beobachter() As String
        Get
            Return _New_Beobachter
        End Get
        Set(ByVal value As String)
            _New_Beobachter = value
        End Set
    End Property
    ''' <summary>
    ''' Pass-through with no check that the value is a defined member of the person type enum.
    ''' </summary>
    Public Property New_Personentyp() As BaseClasses.clsEnums.ePersonentyp
        Get
            Return _New_Personentyp
        End Get
        Set(ByVal value As BaseClasses.clsEnums.ePersonentyp)
            _New_Personentyp = value
        End Set
    End Property

    ''' <summary>
    ''' Derives the person type from the text field on each read. For example, a numeric value such
    ''' as 3 converts to the enum member with value 3, while non-numeric text returns Nothing, which
    ''' for an enum is its zero-valued member.
    ''' </summary>
    Public ReadOnly Property ID_Personentyp() As BaseClasses.clsEnums.ePersonentyp
        Get
            ' Keeps non-numeric text from reaching CType, where the conversion would fail.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtPersonentyp.Value) = False Then Return Nothing
            Return CType(Me.txtPersonentyp.Value, BaseClasses.clsEnums.ePersonentyp)
        End Get
    End Property

    'IDs
    Private _DialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel 'Intern

    ''' <summary>
    ''' Declared WithEvents so handlers in the class can react to it; its items are built by
    ''' CreateContextMenu.
    ''' </summary>
    Private WithEvents _ContextMenu_DisplayMode As New System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' The setter saves the mode as CInt(value), which is the integer the getter later compares
    ''' against 2 and 4.
    ''' </summary>
    Public Property DisplayMode As eDisplayMode
        Get
            ' Reads the stored mode, passing 1 as the fallback. Only the EWF ringer-group branch
            ' below actually consults this value.
            Dim asInteger As Integer = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", 1), Integer)

            ' Maps the person type to a view. For the EWF ringer group, a stored 4 gives
            ' Gruppenzuordnung, a stored 2 gives Lizenzen, and anything else, including the
            ' fallback 1, gives Details. The ringer group always shows Gruppenmitglieder, whatever
            ' is stored.
            Select Case Me.ID_Personentyp
                Case BaseClasses.clsEnums.ePersonentyp.KeineAuswahl
                    Return eDisplayMode.Details
                Case BaseClasses.clsEnums.ePersonentyp.BatBase_Beringer
                    Return eDisplayMode.Details
                Case BaseClasses.clsEnums.ePersonentyp.BirdBase_EWFBeringerGruppe
                    If asInteger = 4 Then Return eDisplayMode.BirdBase_Gruppenzuordnung
                    If asInteger = 2 Then Return eDisplayMode.BirdBase_Lizenzen
                    Return eDisplayMode.Details
                Case BaseClasses.clsEnums.ePersonentyp.BirdBase_BeringerGruppe
                    Return eDisplayMode.BirdBase_Gruppenmitglieder
                Case BaseClasses.clsEnums.ePersonentyp.BirdBase_BeringerGruppe
                    Return eDisplayMode.BirdBase_Gruppenmitglieder
                Case BaseClasses.clsEnums.ePersonentyp.Behoerde
                    Return eDisplayMode.Details
            End Select
            ' Reached for person types not listed above, and returns the zero-valued display mode.
            Return Nothing
        End Get
        Set(ByVal value As eDisplayMode)
            'Erst die Daten schreiben
            WriteDataToBeobachter()

            'Dann die neuen Anzeige-Einstellungen speichern
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' Assigning this property is what prepares the form, because it calls Init right away.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            Init()
        End Set
    End Property

    ''' <summary>
    ''' The public-directory button starts hidden. Init gives it an image and tooltip but does not
    ''' make it visible.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        cmdAddBeobachterPublicDirectory.Visible = False
    End Sub

    ''' <summary>
    ''' Pass-through to the observer ID field, with no range check.
    ''' </summary>
    Public Property ID_Beobachter() As Integer
        Get
            Return _ID_Beobachter
        End Get
        Set(ByVal value As Integer)
            _ID_Beobachter = value
        End Set
    End Property

    ''' <summary>
    ''' Runs at most once successfully, guarded by _IsInit.
    ''' </summary>
    Public Sub Init()
        ' Without the application or its OLEDB connection, Init returns before setting _IsInit, so
        ' a later call can still finish setup.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        'Schon ausgeführt?
        If _IsInit Then Exit Sub

        'Buttonimages zuweisen
        Me.cmdDetailMode.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Wrench19)

        ' Uses the disabled key icon as the starting image for this button.
        Me.cmdEWFSetAB.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Key11_Disabled)

        Me.cmdLizenzEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DocumentWrite2)
        Me.cmdLockStatus.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LockClose)
        Me.cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Earth_1)
        Me.cmdLizenzRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        Me.cmdEWFRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        Me.cmdBatBaseMitgliederRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        Me.cmdLizenzClear.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Cleaning)
        Me.cmdEWFClear.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Cleaning)
        Me.cmdBatBaseMitgliederClear.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Cleaning)
        Me.cmdAddBeobachterPublicDirectory.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.WebAdd2)
        Me.cmdAddBeobachterPublicDirectory.ToolTipTitle = "Beobachter aus öffentlichem Verzeichnis hinzufügen"
        Me.cmdAddBeobachterPublicDirectory.ToolTipBody = "Fügt einen Beobachter aus dem öffentlichem Verzeichnis von MultiBaseCS hinzu."
        Me.cmdAddBeobachterPublicDirectory.ToolTipImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Beobachter2)

        ' All four data panels fill the same area, so they overlap in one space.
        Me.PanelDataBatBase.Dock = DockStyle.Fill
        Me.PanelDataBirdBase.Dock = DockStyle.Fill
        Me.PanelDataBirdBaseLizenzen.Dock = DockStyle.Fill
        Me.PanelDataBirdBaseGruppen.Dock = DockStyle.Fill

        'Lokalisierung auf Deutsch umstellen
        Dim LocalizationProvider As New NORNERIO.Standard.Controls.Localizer
        ' LocalizationProvider.Provider is a static property, so this replaces the provider for
        ' every Syncfusion control in the process, not only this form.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = LocalizationProvider

        'Lizenzen-Grid-Einstellungen
        With Me.GridGroupingControlLizenzen
            ' AppTitle, RegistryName and RegistryType together key the grid's persisted layout,
            ' separating it from other grids under the same form name.
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = "Lizenzen"
            ' The grid is read-only; licence changes go through the dedicated edit, remove and
            ' clear buttons.
            .IsReadOnly = True
            .FixedColumnWidths_Set("Datum", 100)
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions_Set("DatumStart", "Gültig ab")
            .ColumnCaptions_Set("DatumEnde", "Gültig bis")

            ' Hides the key and state ID columns so only user-facing fields appear.
            .ExcludeColumns.Add("GUID_BeobachterLizenz")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Bundesland")
        End With

        'Das Design aktualisieren
        RefreshDesign()

        'Das Kontextmenü erzeugen
        CreateContextMenu()

        ' The secondary panel starts collapsed.
        Me.SplitterMain.Panel2Collapsed = True
        ' The stored value is the width from the right edge. For example, a width of 950 and the
        ' default 250 give a SplitterDistance of 700.
        Me.SplitterMain.SplitterDistance = CInt(Me.SplitterMain.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterMain", 250))

        'Die Fenstereinstellungen wieder herstellen
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 950, 680, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' Set last, so an exception in any earlier step leaves the form uninitialised.
        _IsInit = True
    End Sub

    Private Sub CreateContextMenu()
        If _App Is Nothing Then Exit Sub

        'Kontextmenü erzeugen
        With _ContextMenu_DisplayMode
            ' Clearing first keeps repeated calls from duplicating the menu items.
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        ' All four items share Menu_Clicked as their handler and are told apart by the menu
        ' constant passed with each.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DisplayMode, cMenu_DisplayMode_Details.ToString, "Details", cMenu_DisplayMode_Details, Nothing, "Details", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DisplayMode, cMenu_DisplayMode_Lizenzen.ToString, "Lizenzen", cMenu_DisplayMode_Lizenzen, Nothing, "Lizenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DisplayMode, cMenu_DisplayMode_Gruppenmitglieder.ToString, "Gruppenmitglieder", cMenu_DisplayMode_Gruppenmitglieder, Nothing, "Gruppenmitglieder", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DisplayMode, cMenu_DisplayMode_Gruppenzuordnung.ToString, "Gruppenzuordnung", cMenu_DisplayMode_Gruppenzuordnung, Nothing, "Gruppenzuordnung", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
    End Sub

End Class
