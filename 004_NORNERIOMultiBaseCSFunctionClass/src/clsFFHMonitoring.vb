' Lazily builds and caches two clsFFHMonitoringOrte lists for one ID_Art and year. FFHUGs_Art
' holds only the locations of that ID_Art, and FFHUGs_All holds all of them. Each getter reuses
' its cached list only while that list's database path, ID_Art and Year still match this object's;
' otherwise it builds a fresh one. This lets callers change Application or ID_Art without clearing
' anything, while setting Year clears both caches directly.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsFFHMonitoring

    ''' <summary>
    ''' Starts as a fresh clsApplication, so the parameterless constructor still has an Application
    ''' to pass on to the lists.
    ''' </summary>
    Private _App As New clsApplication
    Private _ID_Art As Integer
    Private _Year As Integer
    Private _FFHUGsArt As clsFFHMonitoringOrte = Nothing
    Private _FFHUGsAll As clsFFHMonitoringOrte = Nothing

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property
    Public Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal value As Integer)
            _ID_Art = value
        End Set
    End Property
    Public Property Year() As Integer
        Get
            Return _Year
        End Get
        Set(ByVal value As Integer)
            _Year = value
            ClearObjects()
        End Set
    End Property

    Public ReadOnly Property FFHUGs_Art() As clsFFHMonitoringOrte
        Get

            If _FFHUGsArt Is Nothing Then
                _FFHUGsArt = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, True)
            Else
                ' The rebuild check runs on every access. For example, a list cached for ID_Art 5,
                ' followed by ID_Art being set to 7 (whose setter clears nothing), gives 5 <> 7,
                ' so a new list is read.
                If _FFHUGsArt.Application.Database.DataBasePath <> _App.Database.DataBasePath Or _FFHUGsArt.ID_Art <> _ID_Art Or _FFHUGsArt.Year <> _Year Then _FFHUGsArt = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, True)
            End If

            Return _FFHUGsArt
        End Get
    End Property
    Public ReadOnly Property FFHUGs_All() As clsFFHMonitoringOrte
        Get
            If _FFHUGsAll Is Nothing Then
                ' False asks clsFFHMonitoringOrte for every location of type 12, not only those of
                ' this ID_Art.
                _FFHUGsAll = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, False)
            Else
                If _FFHUGsAll.Application.Database.DataBasePath <> _App.Database.DataBasePath Or _FFHUGsAll.ID_Art <> _ID_Art Or _FFHUGsAll.Year <> _Year Then _FFHUGsAll = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, False)
            End If
            Return _FFHUGsAll
        End Get
    End Property

    Public Sub New()
        _ID_Art = 0
        _Year = 0
        ClearObjects()
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer)
        _App = Application
        _ID_Art = ID_Art
        _Year = 0
        ClearObjects()
    End Sub

    Private Sub ClearObjects()
        _FFHUGsArt = Nothing
        _FFHUGsAll = Nothing
    End Sub

    Public Structure Bewertung
        Dim GUID_Bewertung As String
        Dim GUID_User As String
        Dim Bewertung As Integer
        Dim Wert As String
    End Structure

End Class
