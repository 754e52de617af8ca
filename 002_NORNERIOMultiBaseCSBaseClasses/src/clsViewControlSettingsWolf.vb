' Holds twelve show/hide switches for optional fields of a view and persists them under
' "MultiBaseCS" in the section "ViewControlSettingsWolf". The constructor and the Application
' setter both call LoadData, which overlays the declared defaults with stored values. Store writes
' the current values back as "1"/"0". Unlike the location settings, no edition forces values here.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsViewControlSettingsWolf

    ''' <summary>
    ''' A section separate from the other view settings keeps these keys from colliding with
    ''' identically named keys elsewhere.
    ''' </summary>
    Const cAppTitle = "MultiBaseCS"
    Const cSection = "ViewControlSettingsWolf"

    Private _App As clsApplication

    ''' <summary>
    ''' Assigning an application reloads all flags and discards unsaved changes. Nothing leaves them
    ''' unchanged.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)
            _App = value
            Call LoadData()
        End Set
    End Property

    ''' <summary>
    ''' These declared defaults are the values passed to the registry reads, so they remain in
    ''' effect where LoadData finds nothing to change them.
    ''' </summary>
    Public Property IsAktenzeichen As Boolean = False
    Public Property IsShapeInformationen As Boolean = False
    Public Property IsTerritorium As Boolean = True
    Public Property IsKoordinaten As Boolean = True
    Public Property IsVerwendung As Boolean = False
    Public Property IsHerausgabe As Boolean = False
    Public Property IsQualitaet As Boolean = False
    Public Property IsWeitereBeobachter As Boolean = False
    Public Property IsHerkunft As Boolean = True
    ''' <summary>
    ''' These three have no initializer and so begin as False.
    ''' </summary>
    Public Property IsBestimmer As Boolean
    Public Property IsSammlung As Boolean
    Public Property IsQuelle As Boolean


    ''' <summary>
    ''' Exits without an application. Otherwise it reads each of the twelve keys, handing over the
    ''' flag's present value as the last argument.
    ''' </summary>
    Private Sub LoadData()

        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Registry
            Me.IsBestimmer = .Get34uAppSetting(cAppTitle, cSection, "IsBestimmer", Me.IsBestimmer)
            Me.IsSammlung = .Get34uAppSetting(cAppTitle, cSection, "IsSammlung", Me.IsSammlung)
            Me.IsQuelle = .Get34uAppSetting(cAppTitle, cSection, "IsQuelle", Me.IsQuelle)
            Me.IsHerkunft = .Get34uAppSetting(cAppTitle, cSection, "IsHerkunft", Me.IsHerkunft)
            Me.IsQualitaet = .Get34uAppSetting(cAppTitle, cSection, "IsQualitaet", Me.IsQualitaet)
            Me.IsHerausgabe = .Get34uAppSetting(cAppTitle, cSection, "IsHerausgabe", Me.IsHerausgabe)
            Me.IsVerwendung = .Get34uAppSetting(cAppTitle, cSection, "IsVerwendung", Me.IsVerwendung)
            Me.IsWeitereBeobachter = .Get34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", Me.IsWeitereBeobachter)
            Me.IsKoordinaten = .Get34uAppSetting(cAppTitle, cSection, "IsKoordinaten", Me.IsKoordinaten)
            Me.IsTerritorium = .Get34uAppSetting(cAppTitle, cSection, "IsTerritorium", Me.IsTerritorium)
            Me.IsShapeInformationen = .Get34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", Me.IsShapeInformationen)
            Me.IsAktenzeichen = .Get34uAppSetting(cAppTitle, cSection, "IsAktenzeichen", Me.IsAktenzeichen)
        End With

    End Sub

    ''' <summary>
    ''' Mirrors LoadData key for key. Any flag added must appear in both places, or it will not
    ''' survive a restart.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Registry
            Call .Save34uAppSetting(cAppTitle, cSection, "IsBestimmer", IIf(Me.IsBestimmer, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsSammlung", IIf(Me.IsSammlung, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsQuelle", IIf(Me.IsQuelle, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsHerkunft", IIf(Me.IsHerkunft, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsQualitaet", IIf(Me.IsQualitaet, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsHerausgabe", IIf(Me.IsHerausgabe, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsVerwendung", IIf(Me.IsVerwendung, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", IIf(Me.IsWeitereBeobachter, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsKoordinaten", IIf(Me.IsKoordinaten, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsTerritorium", IIf(Me.IsTerritorium, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", IIf(Me.IsShapeInformationen, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsAktenzeichen", IIf(Me.IsAktenzeichen, "1", "0"))
        End With

    End Sub

    ''' <summary>
    ''' Loads stored settings immediately when an application is supplied.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        _App = Application
        Call LoadData()

    End Sub

End Class
