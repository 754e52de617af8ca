' Options dialog that lists the setting pages allowed for the current application edition and
' type, builds each page the first time it is chosen, and saves the pages when the user confirms.
' Setting Application fills lstMain with one item per option section, and each item's Tag holds
' the section number. The Section setter and user clicks select an item. The selection handler
' then hides every page, creates the chosen page inside OptionGroup if needed, loads its data, and
' records the section and help topic. Pages stay alive after the user leaves them, so edits on
' several pages last until cmdOK calls Store on each page that exists. Application must be set
' before Section or any selection, because until then the list is empty and the handler does
' nothing.
Imports NORNERIO.Standard

Public Class frmOptions


    ''' <summary>
    ''' Application context passed to almost every page constructor and used for the edition and
    ''' type checks, header images and help. It is Nothing until the Application property is set,
    ''' and the selection and help handlers return early while it is.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Last section actually shown. It starts at AllgemeineEinstellungen and changes only at the
    ''' end of the selection handler, so a request through the Section setter that finds no list
    ''' item leaves it unchanged.
    ''' </summary>
    Private _Section As clsOptionen.eOptionSection = clsOptionen.eOptionSection.AllgemeineEinstellungen
    ''' <summary>
    ''' Set to True when the view page reports changed species settings and never reset here, so
    ''' once set it stays True for the rest of this form instance.
    ''' </summary>
    Private _RefreshArtenliste As Boolean = False
    ''' <summary>
    ''' Help topic handed to ShowHelp. Each page selection overwrites it, and before any selection
    ''' the general options topic is used.
    ''' </summary>
    Private _HelpCapitel As clsEnums.eHelpContext = clsEnums.eHelpContext.Optionen_Allgemein

    ''' <summary>
    ''' Every page control starts as Nothing and is created only when its section is first selected,
    ''' so each use elsewhere checks for Nothing first. WithEvents lets handlers such as
    ''' ctlAnsicht_ChangeArtSettings bind to whichever instance is assigned later.
    ''' </summary>
    Private WithEvents ctlInfo As ctlInfo = Nothing
    Private WithEvents ctlProxy As ctlProxy = Nothing
    Private WithEvents ctlDBUser As ctlDBUser = Nothing
    Private WithEvents ctlGMapCache As ctlGMapCache = Nothing
    Private WithEvents ctlBatBase As ctlBatBase = Nothing
    Private WithEvents ctlBirdBase As ctlBirdBase = Nothing
    Private WithEvents ctlLicense As ctlLicense = Nothing
    Private WithEvents ctlAnsicht As ctlAnsicht = Nothing
    Private WithEvents ctlOptions As ctlOptions = Nothing
    Private WithEvents ctlActions As ctlActions = Nothing
    Private WithEvents ctlSichtbarkeit As ctlSichtbarkeit = Nothing
    Private WithEvents ctlPflichtfelder As ctlPflichtfelder = Nothing
    Private WithEvents ctlErweiterungen As ctlErweiterungen = Nothing
    Private WithEvents ctlRefListPflege As ctlRefListPflege = Nothing
    Private WithEvents ctlFundpunktanzeige As ctlFundpunktanzeige = Nothing
    Private WithEvents ctlUserVerwaltung As ctlBenutzerverwaltung = Nothing
    Private WithEvents ctlSichtbarkeitGroup As ctlSichtbarkeitGroup = Nothing
    Private WithEvents ctlSichtbarkeitWolf As ctlSichtbarkeitWolf = Nothing
    Private WithEvents ctlSichtbarkeitOrte As ctlSichtbarkeitOrte = Nothing
    Private WithEvents ctlFundpunktverortung As ctlFundpunktverortung = Nothing
    Private WithEvents ctlSearchFieldsArten As ctlSearchFieldsArten = Nothing
    Private WithEvents ctlNewDataPreserveFields As ctlNewDataPreserveFields = Nothing
    Private WithEvents ctlContextMenuItems As ctlContextMenuItems = Nothing
    Private WithEvents ctlUserAccount As ctlUserAccount = Nothing

    ''' <summary>
    '''     Serverinformationen anzeigen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowServerName() As Boolean
        Get
            ' Delegates to the database info control. That control is never created by this form's
            ' handlers, so it already exists and the value can be read or set before its page is
            ' opened.
            Return CtlDBInfo.ShowServerName
        End Get
        Set(value As Boolean)
            ' Forwarded straight to the control, so a value set before the dialog is shown is in
            ' place when the Datenbankinformationen page is first displayed.
            CtlDBInfo.ShowServerName = value
        End Set
    End Property
    ''' <summary>
    '''     True, wenn KArteneinstellungen geändert wurde
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property ChangeMapSettings() As Boolean
        Get
            ' The map page exists only after the user opened it. If it was never opened, nothing
            ' on it can have changed, so False is returned.
            If Me.ctlFundpunktanzeige IsNot Nothing Then
                Return Me.ctlFundpunktanzeige.HasChanged
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read by the caller after the dialog closes to decide whether the species list must be
    ''' reloaded.
    ''' </summary>
    Public ReadOnly Property RefreshArtenliste() As Boolean
        Get
            Return _RefreshArtenliste
        End Get
    End Property
    Public Property Section() As clsOptionen.eOptionSection
        Get
            Return _Section
        End Get
        Set(ByVal Value As clsOptionen.eOptionSection)
            ' Value is not stored directly. Selecting the matching list item raises
            ' SelectedIndexChanged, which builds the page and then sets _Section. If the section
            ' was filtered out of the list, or Application was not set yet, the lookup returns
            ' Nothing, no new page is shown and _Section keeps its old value.
            lstMain.SelectedItem = GetListItemByTag(Value)
        End Set
    End Property

    ''' <summary>
    ''' Setting this rebuilds the whole section list from scratch, so it must come before Section.
    ''' Setting it again would clear the list and any selection.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            Try
                ' Stored first because the filter checks below read Version and Map from it.
                _App = Value
                ' This first item is thrown away. A fresh item is created on every pass of the
                ' loop so that each list entry is its own object.
                Dim x As ComponentFactory.Krypton.Toolkit.KryptonListItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                Dim SkipThisItem As Boolean = False

                'List mit Optionen füllen

                lstMain.Items.Clear()
                ' Walks every section number from 1 up to Info, relying on the numeric order of
                ' the enum. A section numbered above Info would never be listed, and numbers in
                ' the range that have no case fall into Case Else and are skipped.
                For i As Integer = 1 To clsOptionen.eOptionSection.Info
                    ' Reset on each pass so a skip decided for one section does not carry over to
                    ' the next.
                    SkipThisItem = False

                    ' Each section gets a new item. Its caption is set below, and it gets a Tag
                    ' only if it passes the filters.
                    x = New ComponentFactory.Krypton.Toolkit.KryptonListItem

                    Select Case i
                        Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                            x.ShortText = "Allgemeine Einstellungen"
                        Case clsOptionen.eOptionSection.AktionenPfadangaben
                            x.ShortText = "Aktionen & Pfadangaben"
                        Case clsOptionen.eOptionSection.Ansicht
                            x.ShortText = "Ansicht"
                        Case clsOptionen.eOptionSection.SuchfelderArten
                            x.ShortText = "Suchfelder für Artenauswahl"
                        Case clsOptionen.eOptionSection.NewDataPreserveFields
                            x.ShortText = "Zu erhaltene Felder"
                        Case clsOptionen.eOptionSection.Benutzerkonto
                            x.ShortText = "MultiBaseCS-Benutzerkonto"
                        ' Kontextmenüeinträge anzeigen
                        Case clsOptionen.eOptionSection.ContextMenuItems
                            x.ShortText = "Kontextmenü-Einträge"

                            ' Context menu entries are hidden for the Home application type only.
                            ' Every other type keeps them.
                            Select Case _App.Version.AppType
                                Case clsEnums.eAppType.Home
                                    SkipThisItem = True

                                Case Else
                                    Rem ""
                            End Select

                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                            x.ShortText = "Sichtbarkeit von Eingabefeldern"

                            ' Example: with the BirdBase edition, this page, the place, group and
                            ' Wolf visibility pages, Pflichtfelder, Kartenansicht and BatBase are
                            ' all left out, while the BirdBase page itself stays in the list.
                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True

                                Case Else
                                    Rem
                            End Select

                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte
                            x.ShortText = "Sichtbarkeit bei Ortsbearbeitung"

                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True

                                Case Else
                                    Rem
                            End Select
                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                            x.ShortText = "Sichtbarkeit bei Gruppeneingabe"

                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True

                                Case Else
                                    Rem
                            End Select

                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf
                            x.ShortText = "Sichtbarkeit im Modul Wolf"

                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True

                                Case Else
                                    Rem

                            End Select
                            ' This is a second, separate check. The Wolf page is also dropped for
                            ' the Home type, so it appears only when the edition is not BirdBase
                            ' and the type is not Home.
                            If _App.Version.AppType = clsEnums.eAppType.Home Then SkipThisItem = True

                        Case clsOptionen.eOptionSection.Pflichtfelder
                            x.ShortText = "Pflichtfelder"

                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True

                                Case Else
                                    Rem
                            End Select

                        Case clsOptionen.eOptionSection.Fundpunktverortung
                            x.ShortText = "Fundpunktverortung"

                        Case clsOptionen.eOptionSection.Kartenansicht
                            x.ShortText = "Kartenansicht"

                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True
                                Case Else
                                    Rem

                            End Select

                        Case clsOptionen.eOptionSection.Erweiterungen
                            x.ShortText = "Erweiterungen & Module"
                        Case clsOptionen.eOptionSection.BatBase
                            x.ShortText = "BatBase"
                            Select Case _App.Version.AppEdition
                                Case clsEnums.eAppEdition.BirdBase
                                    SkipThisItem = True
                                Case Else
                                    Rem

                            End Select

                        Case clsOptionen.eOptionSection.BirdBase
                            x.ShortText = "BirdBase"
                            Select Case _App.Version.AppEdition
                                ' Case Nothing on an enum compares against its default value of
                                ' zero. So the BirdBase page is hidden only when AppEdition is
                                ' zero and is listed for every other edition.
                                Case Nothing
                                    SkipThisItem = True

                                Case Else
                                    Rem
                            End Select

                        Case clsOptionen.eOptionSection.Proxy
                            x.ShortText = "Proxy-Einstellungen"

                            ' Proxy, user management and reference list maintenance are each
                            ' hidden for the Home type.
                            If _App.Version.AppType = clsEnums.eAppType.Home Then SkipThisItem = True

                        Case clsOptionen.eOptionSection.Benutzerverwaltung
                            x.ShortText = "Benutzerverwaltung"

                            If _App.Version.AppType = clsEnums.eAppType.Home Then SkipThisItem = True


                        Case clsOptionen.eOptionSection.Datenbankbenutzer
                            x.ShortText = "Datenbankbenutzer"
                            ' Compares the numeric value of AppType, so whether this page appears
                            ' depends on the order of the enum values rather than on one named
                            ' type. Every type whose value is below 400 hides it.
                            If _App.Version.AppType < 400 Then SkipThisItem = True

                        Case clsOptionen.eOptionSection.WebTileServerKartencache
                            x.ShortText = "WebTileServer Kartencache"

                            ' The tile cache page is offered only when the map component reports
                            ' that the cache is in use.
                            If _App.Map.GMap_IsCacheUsed = False Then SkipThisItem = True

                        Case clsOptionen.eOptionSection.Referenzlistenpflege
                            x.ShortText = "Referenzlistenpflege"
                            If _App.Version.AppType = clsEnums.eAppType.Home Then SkipThisItem = True

                        Case clsOptionen.eOptionSection.Datenbankinformationen
                            x.ShortText = "Datenbankinformationen"

                        Case clsOptionen.eOptionSection.Lizenzinformationen
                            x.ShortText = "Lizenzinformationen"

                        Case clsOptionen.eOptionSection.Info
                            x.ShortText = "Info über MultiBaseCS"

                        Case Else
                            ' Catches numbers in the loop range that have no named section, so
                            ' they never produce an empty entry.
                            SkipThisItem = True
                    End Select

                    ' Both conditions must hold: a skipped section, or one left without a caption,
                    ' never reaches the list. The Tag holds the loop's section number, which
                    ' GetListItemByTag and the selection handler later match against.
                    If Not SkipThisItem And x.ShortText <> "" Then
                        x.Tag = i
                        lstMain.Items.Add(x)
                    End If
                Next

            Catch ex As Exception
                ' Any failure while building the list is reported here and then swallowed. The
                ' list may be left only partly filled, and the caller carries on without knowing.
                MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine _
                                & "In Prozedur:" & vbTab & "oApplication.Set" & vbNewLine _
                                & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Set
    End Property

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Closes without calling Store on any page, so every edit made in the dialog is discarded.
        Me.Close()
    End Sub


    ''' <summary>
    ''' Saves each page created during this session, in the fixed order below. Pages never opened
    ''' are still Nothing and their stored settings are left untouched. The info, license, database
    ''' user, map cache, user account and database info pages have no Store call in this handler.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If Me.ctlProxy IsNot Nothing Then

            Me.ctlProxy.Store()

        End If
        If Me.ctlBatBase IsNot Nothing Then

            Me.ctlBatBase.Store()

        End If

        If Me.ctlBirdBase IsNot Nothing Then

            Me.ctlBirdBase.Store()

        End If

        If Me.ctlActions IsNot Nothing Then

            Me.ctlActions.Store()
        End If

        If Me.ctlAnsicht IsNot Nothing Then

            Me.ctlAnsicht.Store()

        End If

        If Me.ctlOptions IsNot Nothing Then

            Me.ctlOptions.Store()

        End If

        If Me.ctlSichtbarkeit IsNot Nothing Then

            Me.ctlSichtbarkeit.Store()

        End If

        If Me.ctlSichtbarkeitOrte IsNot Nothing Then

            Me.ctlSichtbarkeitOrte.Store()

        End If


        If Me.ctlRefListPflege IsNot Nothing Then

            Me.ctlRefListPflege.Store()

        End If

        If Me.ctlErweiterungen IsNot Nothing Then

            Me.ctlErweiterungen.Store()

        End If

        If Me.ctlPflichtfelder IsNot Nothing Then

            Me.ctlPflichtfelder.Store()

        End If

        ' Same existence check as the other pages, written with Not ... Is Nothing.
        If Not ctlUserVerwaltung Is Nothing Then
            ctlUserVerwaltung.Store()
        End If

        If Me.ctlFundpunktanzeige IsNot Nothing Then

            Me.ctlFundpunktanzeige.Store()

        End If

        If Me.ctlSichtbarkeitGroup IsNot Nothing Then

            Me.ctlSichtbarkeitGroup.Store()

        End If

        If Me.ctlFundpunktverortung IsNot Nothing Then

            Me.ctlFundpunktverortung.Store()

        End If

        If Me.ctlSichtbarkeitWolf IsNot Nothing Then

            Me.ctlSichtbarkeitWolf.Store()

        End If

        If Me.ctlSearchFieldsArten IsNot Nothing Then
            Me.ctlSearchFieldsArten.Store()

        End If

        If Me.ctlNewDataPreserveFields IsNot Nothing Then
            Me.ctlNewDataPreserveFields.Store()
        End If

        If Me.ctlContextMenuItems IsNot Nothing Then
            Me.ctlContextMenuItems.Store()
        End If

        ' Reached only if every Store call above returned normally. An exception from one of them
        ' leaves the form open and skips the later Store calls.
        Me.Close()
    End Sub

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()


        ' Grössenanpassung für Bildschirmauflösung Widescreen Notebooks
        Me.Size = New Size(950, 680)
        ' The window opens at 950 by 680, set just above, and the user cannot shrink it below 900
        ' by 670.
        Me.MinimumSize = New Point(900, 670)

        ' The header is cleared so no title or description shows until a page selection fills in
        ' Heading and Image.
        OptionHeader.Values.Heading = ""
        OptionHeader.Values.Description = ""
    End Sub

    ''' <summary>
    ''' Sucht nach der Option mit dem angegebenen Tag und gibt diese zurück
    ''' </summary>
    ''' <param name="Tag">Dient als Kennung</param>
    ''' <returns>Die entsprechende Option, ansonsten Nothing </returns>
    ''' <remarks></remarks>
    Private Function GetListItemByTag(ByVal Tag As Integer) As ComponentFactory.Krypton.Toolkit.KryptonListItem
        ' Linear search over the list. Entries that are not KryptonListItem are skipped by
        ' TryCast, the first item whose Tag equals the section number is returned, and Nothing
        ' comes back when none matches, such as a section filtered out in the Application setter.
        For i As Integer = 0 To lstMain.Items.Count - 1
            Dim x As ComponentFactory.Krypton.Toolkit.KryptonListItem = TryCast(lstMain.Items(i), ComponentFactory.Krypton.Toolkit.KryptonListItem)
            If x IsNot Nothing Then
                ' The Application setter stores the section number as an Integer in Tag, so this
                ' compares numbers.
                If x.Tag = Tag Then Return x
            End If
        Next

        Return Nothing
    End Function

#Region "Ereignisse"
    '__________________________________________________________________________

    '''**************************************************************************
    '''Description:Ansicht/Optionsgruppe wurde gewechselt
    '''Parameters:	-
    '''Returns:	    -
    '''Created:     03.04.2003
    '''Changed:     
    ''' 08.05.2008 Listenauswahl geändert
    '''**************************************************************************
    Private Sub lstMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMain.SelectedIndexChanged
        ' Selections made before Application is set are ignored, because the page constructors and
        ' the header images all need _App.
        If _App Is Nothing Then Exit Sub

        Dim x As ComponentFactory.Krypton.Toolkit.KryptonListItem = DirectCast(lstMain.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)
        ' A cleared selection, such as the Section setter assigning Nothing, changes nothing and
        ' keeps the current page and _Section.
        If x Is Nothing Then Exit Sub

        ' Every existing page is hidden first. The second Select below makes only the chosen page
        ' visible again, so exactly one page shows at a time.
        If Me.ctlInfo IsNot Nothing Then Me.ctlInfo.Visible = False
        If Me.ctlProxy IsNot Nothing Then Me.ctlProxy.Visible = False
        If Me.ctlDBUser IsNot Nothing Then Me.ctlDBUser.Visible = False
        If Me.ctlGMapCache IsNot Nothing Then Me.ctlGMapCache.Visible = False
        ' The database info control is hidden here like the created pages, even though this
        ' handler never creates it.
        If Me.CtlDBInfo IsNot Nothing Then Me.CtlDBInfo.Visible = False
        If Me.ctlBatBase IsNot Nothing Then Me.ctlBatBase.Visible = False
        If Me.ctlBirdBase IsNot Nothing Then Me.ctlBirdBase.Visible = False

        If Me.ctlOptions IsNot Nothing Then Me.ctlOptions.Visible = False
        If Me.ctlActions IsNot Nothing Then Me.ctlActions.Visible = False
        If Me.ctlAnsicht IsNot Nothing Then Me.ctlAnsicht.Visible = False
        If Me.ctlLicense IsNot Nothing Then Me.ctlLicense.Visible = False
        If Me.ctlSichtbarkeit IsNot Nothing Then Me.ctlSichtbarkeit.Visible = False
        If Me.ctlSichtbarkeitOrte IsNot Nothing Then Me.ctlSichtbarkeitOrte.Visible = False
        If Me.ctlRefListPflege IsNot Nothing Then Me.ctlRefListPflege.Visible = False
        If Me.ctlErweiterungen IsNot Nothing Then Me.ctlErweiterungen.Visible = False
        If Me.ctlPflichtfelder IsNot Nothing Then Me.ctlPflichtfelder.Visible = False
        If Not ctlUserVerwaltung Is Nothing Then ctlUserVerwaltung.Visible = False
        If Me.ctlFundpunktanzeige IsNot Nothing Then Me.ctlFundpunktanzeige.Visible = False
        If Me.ctlSichtbarkeitGroup IsNot Nothing Then Me.ctlSichtbarkeitGroup.Visible = False
        If Me.ctlFundpunktverortung IsNot Nothing Then Me.ctlFundpunktverortung.Visible = False
        If Me.ctlSichtbarkeitWolf IsNot Nothing Then Me.ctlSichtbarkeitWolf.Visible = False
        If Me.ctlNewDataPreserveFields IsNot Nothing Then Me.ctlNewDataPreserveFields.Visible = False
        If Me.ctlSearchFieldsArten IsNot Nothing Then Me.ctlSearchFieldsArten.Visible = False
        If Me.ctlContextMenuItems IsNot Nothing Then Me.ctlContextMenuItems.Visible = False
        If Me.ctlUserAccount IsNot Nothing Then Me.ctlUserAccount.Visible = False

        ' Layout is suspended while a page may be added and docked, and resumed only after the
        ' header and page are set, so the panel is laid out once.
        Me.SuspendLayout()

        ' This first pass only makes sure the chosen page exists. Each page is created once, added
        ' to OptionGroup and docked to fill it. Later visits reuse the same instance, so unsaved
        ' edits on a page survive switching away and back until OK or Cancel.
        Select Case x.Tag
            Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                If Me.ctlOptions Is Nothing Then
                    Me.ctlOptions = New ctlOptions(_App)
                    OptionGroup.Controls.Add(Me.ctlOptions)
                    Me.ctlOptions.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.AktionenPfadangaben
                If Me.ctlActions Is Nothing Then
                    Me.ctlActions = New ctlActions(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlActions)
                    Me.ctlActions.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.Ansicht
                If Me.ctlAnsicht Is Nothing Then
                    Me.ctlAnsicht = New ctlAnsicht(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlAnsicht)
                    Me.ctlAnsicht.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.SuchfelderArten
                If Me.ctlSearchFieldsArten Is Nothing Then
                    Me.ctlSearchFieldsArten = New ctlSearchFieldsArten(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlSearchFieldsArten)
                    Me.ctlSearchFieldsArten.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.ContextMenuItems
                If Me.ctlContextMenuItems Is Nothing Then
                    Me.ctlContextMenuItems = New ctlContextMenuItems(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlContextMenuItems)
                    Me.ctlContextMenuItems.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                If Me.ctlSichtbarkeit Is Nothing Then
                    Me.ctlSichtbarkeit = New ctlSichtbarkeit(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeit)
                    Me.ctlSichtbarkeit.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte
                If Me.ctlSichtbarkeitOrte Is Nothing Then
                    Me.ctlSichtbarkeitOrte = New ctlSichtbarkeitOrte(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeitOrte)
                    Me.ctlSichtbarkeitOrte.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                If Me.ctlSichtbarkeitGroup Is Nothing Then
                    Me.ctlSichtbarkeitGroup = New ctlSichtbarkeitGroup(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeitGroup)
                    Me.ctlSichtbarkeitGroup.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf
                If Me.ctlSichtbarkeitWolf Is Nothing Then
                    Me.ctlSichtbarkeitWolf = New ctlSichtbarkeitWolf(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeitWolf)
                    Me.ctlSichtbarkeitWolf.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.Pflichtfelder
                If Me.ctlPflichtfelder Is Nothing Then
                    Me.ctlPflichtfelder = New ctlPflichtfelder(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlPflichtfelder)
                    Me.ctlPflichtfelder.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.Fundpunktverortung
                If Me.ctlFundpunktverortung Is Nothing Then

                    Me.ctlFundpunktverortung = New ctlFundpunktverortung(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlFundpunktverortung)
                    Me.ctlFundpunktverortung.Dock = DockStyle.Fill

                End If
            Case clsOptionen.eOptionSection.Kartenansicht
                If Me.ctlFundpunktanzeige Is Nothing Then
                    Me.ctlFundpunktanzeige = New ctlFundpunktanzeige(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlFundpunktanzeige)
                    Me.ctlFundpunktanzeige.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.Erweiterungen
                If Me.ctlErweiterungen Is Nothing Then
                    Me.ctlErweiterungen = New ctlErweiterungen(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlErweiterungen)
                    Me.ctlErweiterungen.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.BatBase
                If Me.ctlBatBase Is Nothing Then
                    Me.ctlBatBase = New ctlBatBase(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlBatBase)
                    Me.ctlBatBase.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.BirdBase
                If Me.ctlBirdBase Is Nothing Then
                    Me.ctlBirdBase = New ctlBirdBase(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlBirdBase)
                    Me.ctlBirdBase.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.Proxy
                If Me.ctlProxy Is Nothing Then
                    Me.ctlProxy = New ctlProxy(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlProxy)
                    Me.ctlProxy.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.NewDataPreserveFields
                If Me.ctlNewDataPreserveFields Is Nothing Then
                    Me.ctlNewDataPreserveFields = New ctlNewDataPreserveFields(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlNewDataPreserveFields)
                    Me.ctlNewDataPreserveFields.Dock = DockStyle.Fill
                End If

            ' The user account page follows the same create-once pattern. Its list entry is never
            ' filtered out by the Application setter.
            Case clsOptionen.eOptionSection.Benutzerkonto ' nur MultiBaseCS Online 5
                If ctlUserAccount Is Nothing Then
                    ctlUserAccount = New ctlUserAccount(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlUserAccount)
                    Me.ctlUserAccount.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.Benutzerverwaltung
                If ctlUserVerwaltung Is Nothing Then
                    ctlUserVerwaltung = New ctlBenutzerverwaltung(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlUserVerwaltung)
                    ctlUserVerwaltung.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.Datenbankbenutzer
                If Me.ctlDBUser Is Nothing Then
                    Me.ctlDBUser = New ctlDBUser(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlDBUser)
                    Me.ctlDBUser.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.WebTileServerKartencache
                If Me.ctlGMapCache Is Nothing Then
                    Me.ctlGMapCache = New ctlGMapCache(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlGMapCache)
                    Me.ctlGMapCache.Dock = DockStyle.Fill
                End If


            Case clsOptionen.eOptionSection.Datenbankinformationen
                ' This control needs no creation. It receives the application object and fill
                ' docking again on every visit instead.
                Me.CtlDBInfo.Application = _App
                Me.CtlDBInfo.Dock = DockStyle.Fill

            Case clsOptionen.eOptionSection.Lizenzinformationen
                If Me.ctlLicense Is Nothing Then
                    Me.ctlLicense = New ctlLicense(_App)
                    Me.OptionGroup.Controls.Add(Me.ctlLicense)
                    Me.ctlLicense.Dock = DockStyle.Fill
                End If

            Case clsOptionen.eOptionSection.Info
                If Me.ctlInfo Is Nothing Then
                    ' The info page is built without the application object, unlike the other
                    ' pages.
                    Me.ctlInfo = New ctlInfo
                    Me.OptionGroup.Controls.Add(Me.ctlInfo)
                    Me.ctlInfo.Dock = DockStyle.Fill
                End If
            Case clsOptionen.eOptionSection.Referenzlistenpflege
                If Me.ctlRefListPflege Is Nothing Then
                    ' Built with the default constructor and given the application through its
                    ' property before it is added.
                    Me.ctlRefListPflege = New ctlRefListPflege
                    Me.ctlRefListPflege.Application = _App
                    Me.OptionGroup.Controls.Add(Me.ctlRefListPflege)
                    Me.ctlRefListPflege.Dock = DockStyle.Fill
                End If
        End Select

        ' This second pass runs on every selection and relies on the first pass having created the
        ' page. It sets the heading and icon, calls LoadData, shows the page and records the help
        ' topic that cmdHelp will use.
        Select Case x.Tag
            Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                OptionHeader.Values.Heading = "Allgemeine Einstellungen"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Optionen)
                ' LoadData runs on every visit, not only when the page is first created.
                Me.ctlOptions.LoadData()
                Me.ctlOptions.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemeine_Einstellungen

            Case clsOptionen.eOptionSection.AktionenPfadangaben
                OptionHeader.Values.Heading = "Aktionen & Pfadangaben"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Aktionen_und_Pfadangaben)
                Me.ctlActions.LoadData()
                Me.ctlActions.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Aktionen
            Case clsOptionen.eOptionSection.Ansicht
                OptionHeader.Values.Heading = "Ansicht"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Ansicht)
                Me.ctlAnsicht.LoadData()
                Me.ctlAnsicht.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Ansicht

            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                OptionHeader.Values.Heading = "Sichtbarkeit von Eingabefeldern"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern)
                Me.ctlSichtbarkeit.LoadData()
                Me.ctlSichtbarkeit.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Sichtbarkeit_Eingabefelder

            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte
                OptionHeader.Values.Heading = "Sichtbarkeit bei Ortsbearbeitung"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern)
                Me.ctlSichtbarkeitOrte.LoadData()

                Me.ctlSichtbarkeitOrte.Visible = True
                ' Pages without their own help topic fall back to the general options topic.
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                OptionHeader.Values.Heading = "Sichtbarkeit bei Gruppeneingabe"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern)
                Me.ctlSichtbarkeitGroup.LoadData()
                Me.ctlSichtbarkeitGroup.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Sichtbarkeit_Gruppeneingabe
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf
                OptionHeader.Values.Heading = "Sichtbarkeit im Modul Wolf"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern_WolfBase)
                Me.ctlSichtbarkeitWolf.LoadData()
                Me.ctlSichtbarkeitWolf.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.Pflichtfelder
                OptionHeader.Values.Heading = "Pflichtfelder"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Pflichtfelder)
                Me.ctlPflichtfelder.LoadData()
                Me.ctlPflichtfelder.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Pflichtfelder

            Case clsOptionen.eOptionSection.Fundpunktverortung
                OptionHeader.Values.Heading = "Fundpunktverortung"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Karte)
                ' Here the page is made visible before LoadData, the reverse of the order used by
                ' most other sections.
                Me.ctlFundpunktverortung.Visible = True

                Me.ctlFundpunktverortung.LoadData()

                _HelpCapitel = clsEnums.eHelpContext.Optionen_Fundpunktverortung

            Case clsOptionen.eOptionSection.Kartenansicht
                OptionHeader.Values.Heading = "Kartenansicht"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Fokus)
                Me.ctlFundpunktanzeige.LoadData()
                Me.ctlFundpunktanzeige.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Kartenansicht

            Case clsOptionen.eOptionSection.Erweiterungen
                OptionHeader.Values.Heading = "Erweiterungen & Module"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Dateinamenerweiterung)
                Me.ctlErweiterungen.LoadData()
                Me.ctlErweiterungen.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Erweiterungen

            Case clsOptionen.eOptionSection.BatBase
                OptionHeader.Values.Heading = "BatBase"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BatBase)
                Me.ctlBatBase.LoadData()
                Me.ctlBatBase.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_BatBase

            Case clsOptionen.eOptionSection.BirdBase
                OptionHeader.Values.Heading = "BirdBase"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BirdBase)
                Me.ctlBirdBase.LoadData()
                Me.ctlBirdBase.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_BirdBase

            Case clsOptionen.eOptionSection.Proxy
                OptionHeader.Values.Heading = "Proxy-Einstellungen"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Dateityp_WMS)
                Me.ctlProxy.LoadData()
                Me.ctlProxy.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Proxy_Einstellungen

            Case clsOptionen.eOptionSection.Benutzerverwaltung
                OptionHeader.Values.Heading = "Benutzerverwaltung"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Newsgroup_entfolgen)
                ctlUserVerwaltung.LoadData()
                ctlUserVerwaltung.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Benutzerverwaltung

            Case clsOptionen.eOptionSection.Datenbankbenutzer
                OptionHeader.Values.Heading = "Datenbankbenutzer"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Einstellungen)
                Me.ctlDBUser.LoadData()

                Me.ctlDBUser.Visible = True
                ' FillGrid runs after LoadData and after the page is visible. The map cache page
                ' uses the same order.
                Me.ctlDBUser.FillGrid()
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Datenbankbenutzer

            Case clsOptionen.eOptionSection.WebTileServerKartencache
                OptionHeader.Values.Heading = "WebTileServer Kartencache"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Einstellungen)
                Me.ctlGMapCache.LoadData()

                Me.ctlGMapCache.Visible = True
                Me.ctlGMapCache.FillGrid()
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.Datenbankinformationen
                OptionHeader.Values.Heading = "Datenbankinformationen"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Informationen)
                Me.CtlDBInfo.LoadData()
                Me.CtlDBInfo.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.Lizenzinformationen
                OptionHeader.Values.Heading = "Lizenzinformationen"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Suchen)
                ' The license and info pages are shown without any LoadData call, so they display
                ' whatever they were built with.
                Me.ctlLicense.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Lizenzinformationen
            Case clsOptionen.eOptionSection.Info
                OptionHeader.Values.Heading = "Info über MultiBaseCS"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Starten)
                Me.ctlInfo.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.Referenzlistenpflege
                OptionHeader.Values.Heading = "Einstellungen zur Referenzlistenpflege"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Datenbank)
                Me.ctlRefListPflege.LoadData()
                Me.ctlRefListPflege.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.NewDataPreserveFields
                OptionHeader.Values.Heading = "Zu erhaltene Felder bei neuen Beobachtungen"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Dateinamenerweiterung)
                Me.ctlNewDataPreserveFields.LoadData()
                Me.ctlNewDataPreserveFields.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein

            Case clsOptionen.eOptionSection.SuchfelderArten
                OptionHeader.Values.Heading = "Suchfelder Artenauswahl"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern_Artenliste)
                Me.ctlSearchFieldsArten.LoadData()
                Me.ctlSearchFieldsArten.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein

            Case clsOptionen.eOptionSection.ContextMenuItems
                OptionHeader.Values.Heading = "Kontextmenü-Einträge"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Sichtbarkeit_von_Eingabefeldern_WolfBase)
                Me.ctlContextMenuItems.LoadData()
                Me.ctlContextMenuItems.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
            Case clsOptionen.eOptionSection.Benutzerkonto ' nur MultiBaseCS Online 5
                OptionHeader.Values.Heading = "MultiBaseCS-Benutzerkonto"
                OptionHeader.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Menschen)
                Me.ctlUserAccount.LoadData()
                Me.ctlUserAccount.Visible = True
                _HelpCapitel = clsEnums.eHelpContext.Optionen_Allgemein
        End Select

        ' Records the section only after the page was built and shown, so the Section getter
        ' returns the last page actually displayed.
        _Section = x.Tag

        Me.ResumeLayout()

        ' Resets the cursor after the page switch. DoEvents then processes pending window messages
        ' before the handler returns.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On every resize, fill docking is applied again to each page created so far. The info and
    ''' license pages are not in this list and keep the docking set when they were created.
    ''' </summary>
    Private Sub frmOptions_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Me.ctlProxy IsNot Nothing Then Me.ctlProxy.Dock = DockStyle.Fill
        If Me.ctlDBUser IsNot Nothing Then Me.ctlDBUser.Dock = DockStyle.Fill
        If Me.ctlGMapCache IsNot Nothing Then Me.ctlGMapCache.Dock = DockStyle.Fill
        If Me.CtlDBInfo IsNot Nothing Then Me.CtlDBInfo.Dock = DockStyle.Fill
        If Me.ctlBatBase IsNot Nothing Then Me.ctlBatBase.Dock = DockStyle.Fill
        If Me.ctlBirdBase IsNot Nothing Then Me.ctlBirdBase.Dock = DockStyle.Fill
        If Me.ctlActions IsNot Nothing Then Me.ctlActions.Dock = DockStyle.Fill
        If Me.ctlAnsicht IsNot Nothing Then Me.ctlAnsicht.Dock = DockStyle.Fill
        If Me.ctlOptions IsNot Nothing Then Me.ctlOptions.Dock = DockStyle.Fill
        If Me.ctlSichtbarkeit IsNot Nothing Then Me.ctlSichtbarkeit.Dock = DockStyle.Fill
        If Me.ctlSichtbarkeitOrte IsNot Nothing Then Me.ctlSichtbarkeitOrte.Dock = DockStyle.Fill
        If Me.ctlRefListPflege IsNot Nothing Then Me.ctlRefListPflege.Dock = DockStyle.Fill
        If Me.ctlErweiterungen IsNot Nothing Then Me.ctlErweiterungen.Dock = DockStyle.Fill
        If Me.ctlPflichtfelder IsNot Nothing Then Me.ctlPflichtfelder.Dock = DockStyle.Fill
        If Not ctlUserVerwaltung Is Nothing Then ctlUserVerwaltung.Dock = DockStyle.Fill
        If Me.ctlFundpunktanzeige IsNot Nothing Then Me.ctlFundpunktanzeige.Dock = DockStyle.Fill
        If Me.ctlSichtbarkeitGroup IsNot Nothing Then Me.ctlSichtbarkeitGroup.Dock = DockStyle.Fill
        If Me.ctlSichtbarkeitWolf IsNot Nothing Then Me.ctlSichtbarkeitWolf.Dock = DockStyle.Fill
        If Me.ctlFundpunktverortung IsNot Nothing Then Me.ctlFundpunktverortung.Dock = DockStyle.Fill
        If Me.ctlNewDataPreserveFields IsNot Nothing Then Me.ctlNewDataPreserveFields.Dock = DockStyle.Fill
        If Me.ctlSearchFieldsArten IsNot Nothing Then Me.ctlSearchFieldsArten.Dock = DockStyle.Fill
        If Me.ctlContextMenuItems IsNot Nothing Then Me.ctlContextMenuItems.Dock = DockStyle.Fill
        If Me.ctlUserAccount IsNot Nothing Then Me.ctlUserAccount.Dock = DockStyle.Fill
    End Sub

    Private Sub frmOptions_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Sets a 200 ms interval but leaves the timer disabled.
        tmrMain.Interval = 200
        tmrMain.Enabled = False

    End Sub
    '''**************************************************************************
    '''Description:Timer-Ereignis ausführen
    '''Parameters:	-
    '''Returns:	    -
    '''**************************************************************************
    Private Sub tmrMain_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMain.Tick

        ' The timer turns itself off first, so each enabling produces exactly one tick.
        tmrMain.Enabled = False

        If Me.ctlActions IsNot Nothing Then
            ' Hands the application object to the actions page again and reloads its data. Nothing
            ' happens if that page was never opened.
            Me.ctlActions.Application = _App
            ctlActions.LoadData()
        End If


    End Sub

    ''' <summary>
    ''' Shows the form modally and blocks until it closes. It returns True only when the resulting
    ''' DialogResult is OK; any other result gives False.
    ''' </summary>
    Public Function ShowDialogEx() As Boolean
        Me.ShowDialog()

        If Me.DialogResult = DialogResult.OK Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ctlAnsicht_ChangeArtSettings() Handles ctlAnsicht.ChangeArtSettings
        ' Raised by the view page. The flag is read through RefreshArtenliste after the dialog
        ' closes.
        _RefreshArtenliste = True
    End Sub

#End Region

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHelp.Click
        ' Without an application object there is no help system to call.
        If _App Is Nothing Then Exit Sub

        ' Opens the help topic of the last page shown, or the general options topic if no page has
        ' been selected yet.
        _App.System.ShowHelp(_HelpCapitel, "")

    End Sub

    Private Sub frmOptions_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Sends the title-bar help button through the same help logic. Setting Cancel keeps the
        ' form from switching into its built-in context help mode.
        cmdHelp_Click(Nothing, Nothing)
        e.Cancel = True
    End Sub
End Class
