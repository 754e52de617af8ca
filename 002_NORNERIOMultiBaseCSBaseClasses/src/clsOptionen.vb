' Holds one settings object per options section and hands each out through a read-only property
' that builds it on first read from the shared application reference. That reference is the only
' state the sections share: a constructor or the Application property sets it. The property setter
' pushes a new value into every section already built, and sections built later pick it up in
' their getters. Store walks a fixed list of sections and calls Store on each, building any
' section that has not been read yet. The enumeration numbers option sections; no member of this
' class reads it.
Imports NORNERIO.Standard.Components.clsOption
Imports System.Windows.Forms
Imports NORNERIO.Standard.PDF.clsPDFCreator
Imports NORNERIO.Standard.PDF
Imports System.Data.SqlServerCe
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsOptionen
Imports NORNERIO.MultiBaseCS.Controls
Imports NORNERIO.MultiBaseCS.Tables.clsControlSettings

''' <summary>
''' Each section object belongs to one instance of this class. Repeated property reads return the
''' same object, so changes made through a reference a caller holds are on the object that Store
''' later calls.
''' </summary>
Public Class clsOptionen
    ''' <summary>
    ''' Application reference passed to every section constructor. It stays Nothing after the
    ''' parameterless constructor until the Application property is assigned.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    ''' <summary>
    ''' Every section field starts as Nothing and is filled by its property getter on first read.
    ''' Nothing therefore means "not built yet", which is what the Application setter checks before
    ''' forwarding the reference.
    ''' </summary>
    Private _OptionenAdmin As clsAdminSettings = Nothing
    Private _OptionenOptions As clsOptions = Nothing
    Private _OptionenAnsicht As clsViewSettings = Nothing
    Private _OptionenProxy As clsProxySettings = Nothing
    Private _OptionenRequiredFields As clsRequiredFields = Nothing
    Private _OptionenActions As clsActions = Nothing
    Private _OptionenSearchFieldsArten As clsSearchFieldsArten = Nothing
    Private _OptionenViewControlSettings As clsViewControlSettings = Nothing
    Private _OptionenViewControlSettingsOrte As clsViewControlSettingsOrte = Nothing
    Private _OptionenViewControlSettingsGroup As clsViewControlSettingsGroup = Nothing
    Private _OptionenViewControlSettingsWolf As clsViewControlSettingsWolf = Nothing
    Private _OptionenViewControlSettingsFischotter As clsViewControlSettingsFischotter = Nothing
    Private _OptionenViewControlSettingsAdditionalFields As clsViewControlSettingsAdditionalFields = Nothing
    Private _OptionenAddInSettings As clsAddInSettings = Nothing
    Private _OptionenAppSettings As clsAppSettings = Nothing
    Private _OptionenMapViewSettings As clsMapViewSettings = Nothing
    Private _OptionenLocalizationSettings As clsLocalizationSettings = Nothing
    Private _OptionenUserManagementSettings As clsUserManagementSettings = Nothing
    Private _OptionenBatBase As clsBatBaseSettings = Nothing
    Private _OptionenBirdBase As clsBirdBaseSettings = Nothing
    Private _OptionenRefListPflege As clsRefListPflege = Nothing
    Private _OptionenChartSettings As clsChartSettings = Nothing
    Private _OptionenNewDataPreserveFields As clsNewDataPreserveFields = Nothing
    Private _OptionenContextMenuItems As clsContextMenuItems = Nothing

    ''' <summary>
    ''' Numbers the option sections starting at 1.
    ''' </summary>
    Public Enum eOptionSection
        AllgemeineEinstellungen = 1
        AktionenPfadangaben = 2
        Ansicht = 3
        SichtbarkeitEingabefelder = 4
        SichtbarkeitEingabefelderGruppe = 5
        SichtbarkeitEingabefelderOrte = 6
        SichtbarkeitEingabefelderWolf = 7
        ContextMenuItems = 8
        NewDataPreserveFields = 9
        Pflichtfelder = 10
        SuchfelderArten = 11
        Fundpunktverortung = 12
        Kartenansicht = 13
        Erweiterungen = 14
        BatBase = 15
        BirdBase = 16
        Monitoring = 17
        Proxy = 18
        Benutzerkonto = 19
        Benutzerverwaltung = 20
        Datenbankbenutzer = 21
        Datenbankinformationen = 22
        WebTileServerKartencache = 23
        Referenzlistenpflege = 24
        Lizenzinformationen = 25
        Info = 26
        ''' <summary>
        ''' Max has the same value as Info (26). A loop from 1 to Max covers AllgemeineEinstellungen
        ''' through Info and stops there.
        ''' </summary>
        Max = 26
        ''' <summary>
        ''' Listenspalten (27), KartenExportEinstellungen (28) and Barrierefreiheit (29) lie above
        ''' Max, so code bounded by Max does not reach them. The colon only puts two members on one
        ''' line.
        ''' </summary>
        Listenspalten = 27 : KartenExportEinstellungen = 28
        Barrierefreiheit = 29
    End Enum

    ''' <summary>
    ''' Reading returns the stored reference. Writing replaces it and updates every section built so
    ''' far.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            Me._App = value
            ' Only sections already built are updated here. The rest are still Nothing and receive
            ' the current _App through their constructor when their getter first runs. After any
            ' assignment, every built section therefore points at the same application. Assigning
            ' Nothing is forwarded the same way.
            If Me._OptionenProxy IsNot Nothing Then Me._OptionenProxy.Application = Me._App
            If Me._OptionenAdmin IsNot Nothing Then Me._OptionenAdmin.Application = Me._App
            If Me._OptionenBatBase IsNot Nothing Then Me._OptionenBatBase.Application = Me._App
            If Me._OptionenBirdBase IsNot Nothing Then Me._OptionenBirdBase.Application = Me._App
            If Me._OptionenOptions IsNot Nothing Then Me._OptionenOptions.Application = Me._App
            If Me._OptionenAnsicht IsNot Nothing Then Me._OptionenAnsicht.Application = Me._App
            If Me._OptionenActions IsNot Nothing Then Me._OptionenActions.Application = Me._App
            If Me._OptionenAppSettings IsNot Nothing Then Me._OptionenAppSettings.Application = Me._App
            If Me._OptionenAddInSettings IsNot Nothing Then Me._OptionenAddInSettings.Application = Me._App
            If Me._OptionenRefListPflege IsNot Nothing Then Me._OptionenRefListPflege.Application = Me._App
            If Me._OptionenChartSettings IsNot Nothing Then Me._OptionenChartSettings.Application = Me._App
            If Me._OptionenRequiredFields IsNot Nothing Then Me._OptionenRequiredFields.Application = Me._App
            If Me._OptionenMapViewSettings IsNot Nothing Then Me._OptionenMapViewSettings.Application = Me._App
            If Me._OptionenViewControlSettings IsNot Nothing Then Me._OptionenViewControlSettings.Application = Me._App
            If Me._OptionenViewControlSettingsOrte IsNot Nothing Then Me._OptionenViewControlSettingsOrte.Application = Me._App
            If Me._OptionenLocalizationSettings IsNot Nothing Then Me._OptionenLocalizationSettings.Application = Me._App
            If Me._OptionenUserManagementSettings IsNot Nothing Then Me._OptionenUserManagementSettings.Application = Me._App
            If Me._OptionenViewControlSettingsGroup IsNot Nothing Then Me._OptionenViewControlSettingsGroup.Application = Me._App
            If Me._OptionenViewControlSettingsWolf IsNot Nothing Then Me._OptionenViewControlSettingsWolf.Application = Me._App
            If Me._OptionenViewControlSettingsFischotter IsNot Nothing Then Me._OptionenViewControlSettingsFischotter.Application = Me._App
            If Me._OptionenViewControlSettingsAdditionalFields IsNot Nothing Then Me._OptionenViewControlSettingsAdditionalFields.Application = Me._App
            If Me._OptionenSearchFieldsArten IsNot Nothing Then Me._OptionenSearchFieldsArten.Application = Me._App
            If Me._OptionenNewDataPreserveFields IsNot Nothing Then Me._OptionenNewDataPreserveFields.Application = Me._App
            If Me._OptionenContextMenuItems IsNot Nothing Then Me._OptionenContextMenuItems.Application = Me._App

        End Set
    End Property

    ''' <summary>
    ''' Lazy getter. The first read constructs clsOptions with the current _App and caches it, and
    ''' later reads return the cached object. If _App is still Nothing at that moment, the section
    ''' is built with Nothing and only gets a real reference when Application is assigned
    ''' afterwards.
    ''' </summary>
    Public ReadOnly Property Options As clsOptions
        Get
            If Me._OptionenOptions Is Nothing Then
                Me._OptionenOptions = New clsOptions(Me._App)
            End If
            Return Me._OptionenOptions
        End Get
    End Property

    ''' <summary>
    ''' Same build-on-first-read pattern as Options. Store in this class never calls this section's
    ''' Store method.
    ''' </summary>
    Public ReadOnly Property BatBaseSettings As clsBatBaseSettings
        Get
            If Me._OptionenBatBase Is Nothing Then
                Me._OptionenBatBase = New clsBatBaseSettings(Me._App)
            End If
            Return Me._OptionenBatBase
        End Get
    End Property

    ''' <summary>
    ''' Included in Store, so the first Store call builds this section even if nothing has read it
    ''' before.
    ''' </summary>
    Public ReadOnly Property SearchFieldsArten As clsSearchFieldsArten
        Get
            If Me._OptionenSearchFieldsArten Is Nothing Then
                Me._OptionenSearchFieldsArten = New clsSearchFieldsArten(Me._App)
            End If
            Return Me._OptionenSearchFieldsArten
        End Get
    End Property

    Public ReadOnly Property NewDataPreserveFields As clsNewDataPreserveFields
        Get
            If Me._OptionenNewDataPreserveFields Is Nothing Then
                Me._OptionenNewDataPreserveFields = New clsNewDataPreserveFields(Me._App)
            End If
            Return Me._OptionenNewDataPreserveFields
        End Get
    End Property

    Public ReadOnly Property ContextMenuItems As clsContextMenuItems
        Get
            If Me._OptionenContextMenuItems Is Nothing Then
                Me._OptionenContextMenuItems = New clsContextMenuItems(Me._App)
            End If
            Return Me._OptionenContextMenuItems
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern. Like BatBaseSettings, this section is left out of Store.
    ''' </summary>
    Public ReadOnly Property BirdBaseSettings As clsBirdBaseSettings
        Get
            If Me._OptionenBirdBase Is Nothing Then
                Me._OptionenBirdBase = New clsBirdBaseSettings(Me._App)
            End If
            Return Me._OptionenBirdBase
        End Get
    End Property

    ''' <summary>
    ''' Single-line If form of the same lazy pattern. This section is backed by the field
    ''' _OptionenAnsicht.
    ''' </summary>
    Public ReadOnly Property ViewSettings As clsViewSettings
        Get
            If Me._OptionenAnsicht Is Nothing Then Me._OptionenAnsicht = New clsViewSettings(Me._App)
            Return Me._OptionenAnsicht
        End Get
    End Property

    Public ReadOnly Property ProxySettings As clsProxySettings
        Get
            If Me._OptionenProxy Is Nothing Then
                Me._OptionenProxy = New clsProxySettings(Me._App)
            End If
            Return Me._OptionenProxy
        End Get
    End Property

    Public ReadOnly Property RequiredFields As clsRequiredFields
        Get
            If Me._OptionenRequiredFields Is Nothing Then
                Me._OptionenRequiredFields = New clsRequiredFields(Me._App)
            End If
            Return Me._OptionenRequiredFields
        End Get
    End Property

    Public ReadOnly Property Actions As clsActions
        Get
            If Me._OptionenActions Is Nothing Then
                Me._OptionenActions = New clsActions(Me._App)
            End If
            Return Me._OptionenActions
        End Get
    End Property

    Public ReadOnly Property ViewControlSettingsAdditionalFields As clsViewControlSettingsAdditionalFields
        Get
            If Me._OptionenViewControlSettingsAdditionalFields Is Nothing Then
                Me._OptionenViewControlSettingsAdditionalFields = New clsViewControlSettingsAdditionalFields(Me._App)
            End If
            Return Me._OptionenViewControlSettingsAdditionalFields
        End Get
    End Property

    Public ReadOnly Property ViewControlSettingsWolf As clsViewControlSettingsWolf
        Get
            If Me._OptionenViewControlSettingsWolf Is Nothing Then
                Me._OptionenViewControlSettingsWolf = New clsViewControlSettingsWolf(Me._App)
            End If
            Return Me._OptionenViewControlSettingsWolf
        End Get
    End Property

    Public ReadOnly Property ViewControlSettingsFischotter As clsViewControlSettingsFischotter
        Get
            If Me._OptionenViewControlSettingsFischotter Is Nothing Then
                Me._OptionenViewControlSettingsFischotter = New clsViewControlSettingsFischotter(Me._App)
            End If
            Return Me._OptionenViewControlSettingsFischotter
        End Get
    End Property

    ''' <summary>
    ''' Written without Me., which refers to the same fields. Behaviour matches the other getters.
    ''' </summary>
    Public ReadOnly Property ViewControlSettings As clsViewControlSettings
        Get
            If _OptionenViewControlSettings Is Nothing Then
                _OptionenViewControlSettings = New clsViewControlSettings(_App)
            End If
            Return _OptionenViewControlSettings
        End Get
    End Property

    ''' <summary>
    ''' Built with whatever _App holds at the first read, like every other section here.
    ''' </summary>
    Public ReadOnly Property ViewControlSettingsOrte As clsViewControlSettingsOrte
        Get

            If _OptionenViewControlSettingsOrte Is Nothing Then
                _OptionenViewControlSettingsOrte = New clsViewControlSettingsOrte(_App)
            End If
            Return _OptionenViewControlSettingsOrte
        End Get
    End Property

    Public ReadOnly Property ViewControlSettingsGroup As clsViewControlSettingsGroup
        Get
            If Me._OptionenViewControlSettingsGroup Is Nothing Then
                Me._OptionenViewControlSettingsGroup = New clsViewControlSettingsGroup(Me._App)
            End If
            Return Me._OptionenViewControlSettingsGroup
        End Get
    End Property


    ''' <summary>
    ''' Single-line lazy getter. The Application setter also forwards to this field once it has been
    ''' built.
    ''' </summary>
    Public ReadOnly Property AddInSettings As clsAddInSettings
        Get
            If Me._OptionenAddInSettings Is Nothing Then Me._OptionenAddInSettings = New clsAddInSettings(Me._App)
            Return Me._OptionenAddInSettings
        End Get
    End Property

    ''' <summary>
    ''' Lazy like the others, but Store does not include this section. Its Store has to be called
    ''' through this property directly.
    ''' </summary>
    Public ReadOnly Property AdminSettings As clsAdminSettings
        Get
            If Me._OptionenAdmin Is Nothing Then
                Me._OptionenAdmin = New clsAdminSettings(Me._App)
            End If
            Return Me._OptionenAdmin
        End Get
    End Property

    Public ReadOnly Property AppSettings As clsAppSettings
        Get
            If Me._OptionenAppSettings Is Nothing Then Me._OptionenAppSettings = New clsAppSettings(Me._App)
            Return Me._OptionenAppSettings
        End Get
    End Property

    Public ReadOnly Property MapViewSettings As clsMapViewSettings
        Get
            If Me._OptionenMapViewSettings Is Nothing Then Me._OptionenMapViewSettings = New clsMapViewSettings(Me._App)
            Return Me._OptionenMapViewSettings
        End Get
    End Property

    Public ReadOnly Property LocalizationSettings As clsLocalizationSettings
        Get
            If Me._OptionenLocalizationSettings Is Nothing Then Me._OptionenLocalizationSettings = New clsLocalizationSettings(Me._App)
            Return Me._OptionenLocalizationSettings
        End Get
    End Property

    Public ReadOnly Property UserManagementSettings As clsUserManagementSettings
        Get
            If Me._OptionenUserManagementSettings Is Nothing Then Me._OptionenUserManagementSettings = New clsUserManagementSettings(Me._App)
            Return Me._OptionenUserManagementSettings
        End Get
    End Property

    ''' <summary>
    ''' Built with the current _App on first read and cached. Store reaches it fifth in its
    ''' sequence.
    ''' </summary>
    Public ReadOnly Property RefListPflege As clsRefListPflege
        Get
            If Me._OptionenRefListPflege Is Nothing Then
                Me._OptionenRefListPflege = New clsRefListPflege(Me._App)
            End If
            Return Me._OptionenRefListPflege
        End Get
    End Property

    Public ReadOnly Property ChartSettings As clsChartSettings
        Get
            If Me._OptionenChartSettings Is Nothing Then
                Me._OptionenChartSettings = New clsChartSettings(Me._App)
            End If
            Return Me._OptionenChartSettings
        End Get
    End Property

    ''' <summary>
    ''' Calls Store on 21 sections in the listed order, going through the properties. Any section
    ''' not built yet is first constructed with the current _App and then stored. AdminSettings,
    ''' BatBaseSettings and BirdBaseSettings are not called here. There is no exception handling: if
    ''' one section's Store throws, the sections after it in this list are not reached and the
    ''' exception passes to the caller.
    ''' </summary>
    Public Sub Store()
        ' For example, on a freshly constructed container this line builds clsOptions with _App
        ' and then stores it. The same happens for each following line, so after Store returns, 21
        ' of the 24 section fields are no longer Nothing.
        Options.Store()
        Actions.Store()
        AppSettings.Store()
        ViewSettings.Store()
        RefListPflege.Store()
        ChartSettings.Store()
        ProxySettings.Store()
        AddInSettings.Store()
        RequiredFields.Store()
        MapViewSettings.Store()
        ViewControlSettings.Store()
        ViewControlSettingsWolf.Store()
        ViewControlSettingsOrte.Store()
        ViewControlSettingsFischotter.Store()
        LocalizationSettings.Store()
        UserManagementSettings.Store()
        ViewControlSettingsGroup.Store()
        ViewControlSettingsAdditionalFields.Store()
        SearchFieldsArten.Store()
        NewDataPreserveFields.Store()
        ContextMenuItems.Store()

    End Sub

    ''' <summary>
    ''' With this constructor, every section built later receives the application directly, so no
    ''' later assignment of the Application property is needed.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me._App = Application
    End Sub

    ''' <summary>
    ''' Leaves _App as Nothing. Any section read before the Application property is assigned runs
    ''' its constructor with Nothing and is only updated by the later assignment.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
