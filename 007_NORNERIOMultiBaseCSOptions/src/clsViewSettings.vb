' Holds a set of display preferences as typed properties with in-code defaults, and saves them
' through the application's registry helper under the ViewSettings section, keyed by the
' application title. Settings load whenever an application object arrives, either through the
' constructor or the Application setter. Each stored value replaces the current one, and the
' current value serves as the fallback when nothing is stored. Store writes the same values back,
' so LoadData and Store must use identical key names for a value to survive a round trip. Both
' methods report success as a Boolean and catch all exceptions.
Imports NORNERIO.Standard.GIS

''' <summary>
''' Exposes the class to COM under the three identifiers declared in the region below.
''' </summary>
<ComClass(clsViewSettings.ClassId, clsViewSettings.InterfaceId, clsViewSettings.EventsId)> _
Public Class clsViewSettings
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "DAB6F049-78D4-4192-8AD3-C550F2D6046A"
    Public Const InterfaceId As String = "CC29B792-43A6-40A0-B911-E526B91836FD"
    Public Const EventsId As String = "8CA0D6F8-E561-4839-9144-A784F24287A7"
#End Region

    ''' <summary>
    ''' Registry section shared by LoadData and Store; renaming it orphans every value saved
    ''' earlier.
    ''' </summary>
    Private Const cSection As String = "ViewSettings"

    ''' <summary>
    ''' Supplies the registry helper and the application title; while it is Nothing, LoadData and
    ''' Store return False without touching storage.
    ''' </summary>
    Private _App As BaseClasses.clsApplication

    Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning an application reloads every setting at once, so a value set on this
            ' instance beforehand survives only if its key has no stored entry.
            _App = value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Field initializers are the defaults in effect until a saved value is read; on a first run
    ''' with nothing stored, this one stays True.
    ''' </summary>
    Private _IsExcludeAddInData As Boolean = True
    Public Property IsExcludeAddInData() As Boolean
        Get
            Return _IsExcludeAddInData
        End Get
        Set(ByVal value As Boolean)
            _IsExcludeAddInData = value
        End Set
    End Property

    Private _IsMarkActiveControl As Boolean = False

    Public Property IsMarkActiveControl() As Boolean
        Get
            Return _IsMarkActiveControl
        End Get
        Set(ByVal value As Boolean)
            _IsMarkActiveControl = value
        End Set
    End Property

    Private _IsMarkRequiredControls As Boolean = False

    Public Property IsMarkRequiredControls() As Boolean
        Get
            Return _IsMarkRequiredControls
        End Get
        Set(ByVal value As Boolean)
            _IsMarkRequiredControls = value
        End Set
    End Property

    Private _IsShowAutor As Boolean = False

    Public Property IsShowAutor() As Boolean
        Get
            Return _IsShowAutor
        End Get
        Set(ByVal value As Boolean)
            _IsShowAutor = value
        End Set
    End Property

    Private _IsShowCategorieIcons As Boolean = True

    Private _IsColumnsMinWidth As Boolean = True

    Public Property IsColumnsMinWidth() As Boolean
        Get
            Return _IsColumnsMinWidth
        End Get
        Set(ByVal value As Boolean)
            _IsColumnsMinWidth = value
        End Set
    End Property

    Private _IsShowFilterCount As Boolean = True

    Public Property IsShowFilterCount() As Boolean
        Get
            Return _IsShowFilterCount
        End Get
        Set(ByVal value As Boolean)
            _IsShowFilterCount = value
        End Set
    End Property

    Private _IsShowServerResponseTime As Boolean = False

    Public Property IsShowServerResponseTime() As Boolean
        Get
            Return _IsShowServerResponseTime
        End Get
        Set(ByVal value As Boolean)
            _IsShowServerResponseTime = value
        End Set
    End Property


    ''' <summary>
    ''' Default theme value, used until a stored one is read; it is saved and loaded as a plain
    ''' integer.
    ''' </summary>
    Private _VisualTheme As Integer = 8

    Public Property VisualTheme() As Integer
        Get
            Return _VisualTheme
        End Get
        Set(ByVal value As Integer)
            _VisualTheme = value
        End Set
    End Property

    ''' <summary>
    ''' Default coordinate system, read and saved under the key EPSG.
    ''' </summary>
    Private _EPSG As clsCoordinateSystem.eKnownEPSGSystems = clsCoordinateSystem.eKnownEPSGSystems.Gauss_Krueger_2_10P02

    Public Property EPSG() As clsCoordinateSystem.eKnownEPSGSystems
        Get
            Return _EPSG
        End Get
        Set(ByVal value As clsCoordinateSystem.eKnownEPSGSystems)
            _EPSG = value
        End Set
    End Property


    ''' <summary>
    ''' Stored under the key DisplayDisabledOrteTree, without the Is prefix or the underscore, so
    ''' renaming the property does not move its registry entry.
    ''' </summary>
    Private _IsDisplayDisabledOrte_Tree As Boolean = True

    Public Property IsDisplayDisabledOrte_Tree() As Boolean
        Get
            Return _IsDisplayDisabledOrte_Tree
        End Get
        Set(ByVal value As Boolean)
            _IsDisplayDisabledOrte_Tree = value
        End Set
    End Property

    Private _IsDisplayDisabledOrte_TreeList As Boolean = False

    Public Property IsDisplayDisabledOrte_TreeList() As Boolean
        Get
            Return _IsDisplayDisabledOrte_TreeList
        End Get
        Set(ByVal value As Boolean)
            _IsDisplayDisabledOrte_TreeList = value
        End Set
    End Property

    ''' <summary>
    ''' Reads each setting in turn, passing the current property value as the default, and writes
    ''' the result back through the property. If a read throws, settings read before it keep their
    ''' loaded values, later ones keep what they had, and the function returns False.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False
            ' With no saved entry the current value is passed straight back, so IsExcludeAddInData
            ' stays True on a fresh install.
            IsExcludeAddInData = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsExcludeAddInData", IsExcludeAddInData)
            IsMarkActiveControl = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsMarkActiveControl", IsMarkActiveControl)
            IsMarkRequiredControls = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsMarkRequiredControls", IsMarkRequiredControls)
            IsShowAutor = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowAutor", IsShowAutor)

            IsColumnsMinWidth = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsColumnsMinWidth", IsColumnsMinWidth)
            IsShowFilterCount = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterCount", IsShowFilterCount)
            IsShowServerResponseTime = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowServerResponseTime", IsShowServerResponseTime)

            VisualTheme = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "VisualTheme", VisualTheme)

            ' The value read back is assigned to the enum-typed EPSG property, so it has to
            ' convert to eKnownEPSGSystems.
            EPSG = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EPSG", EPSG)

            IsDisplayDisabledOrte_Tree = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "DisplayDisabledOrteTree", IsDisplayDisabledOrte_Tree)
            IsDisplayDisabledOrte_TreeList = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "DisplayDisabledOrteTreeList", IsDisplayDisabledOrte_TreeList)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the current values under the same keys LoadData reads. It returns False when no
    ''' application is set or when any write throws, and writes made before the failure stay in
    ''' place.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsExcludeAddInData", IsExcludeAddInData)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsMarkActiveControl", IsMarkActiveControl)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsMarkRequiredControls", IsMarkRequiredControls)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowAutor", IsShowAutor)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsColumnsMinWidth", IsColumnsMinWidth)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowFilterCount", IsShowFilterCount)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowServerResponseTime", IsShowServerResponseTime)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "VisualTheme", VisualTheme)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EPSG", EPSG)

            ' Key names here must match those in LoadData exactly, or the value will not be found
            ' on the next load.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "DisplayDisabledOrteTree", IsDisplayDisabledOrte_Tree)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "DisplayDisabledOrteTreeList", IsDisplayDisabledOrte_TreeList)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads stored settings immediately and discards the result of LoadData, so a failed or
    ''' partial load leaves defaults in place without any signal.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        _App = Application
        LoadData()
    End Sub

End Class
