''' <summary>
''' Holds one on/off flag per optional group of the view control and keeps them in the application's
''' setting store under a fixed application title and section. Passing an application to the
''' constructor, or assigning the Application property, calls LoadData, which replaces each flag
''' with the value read back for its key. Store writes each flag as "1" or "0" under the same keys.
''' Both methods return without doing anything while no application is set, so the flags then keep
''' their initializer values.
''' </summary>
Public Class clsViewControlSettingsGroup
    ''' <summary>
    ''' Both constants are part of every read and write path, so changing either one makes earlier
    ''' saved values unreachable, and the flags then come back from the initializers below.
    ''' </summary>
    Private Const cAppTitle = "MultiBaseCS"
    Private Const cSection = "ViewControlSettingsGroup"

    ''' <summary>
    ''' Backing field shared by LoadData and Store; while it is Nothing, neither method touches the
    ''' setting store.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' The initializer values run before the constructor body, so they are the values LoadData
    ''' passes to the store alongside each key on the first load.
    ''' </summary>
    Public Property IsShapeInformationen As Boolean = False
    Public Property IsQuelle As Boolean = False
    Public Property IsNachweissicherheit As Boolean = False
    Public Property IsHerkunft As Boolean = False
    Public Property IsFlagService As Boolean = False
    Public Property IsSammlung As Boolean = False
    Public Property IsVerwendung As Boolean = False
    Public Property IsHerausgabe As Boolean = False
    Public Property IsDatumsgenauigkeit As Boolean = False
    Public Property IsWeitereBeobachter As Boolean = False
    Public Property IsRegion As Boolean = False
    Public Property IsSynonymeNummer As Boolean = False
    Public Property IsHoehe As Boolean = False
    Public Property IsBiotop As Boolean = False
    Public Property IsBestimmer As Boolean = False
    ''' <summary>
    ''' Unlike the flags above, this one and most of those below start as True, so their groups are
    ''' on until a stored value says otherwise.
    ''' </summary>
    Public Property IsAnzahl As Boolean = True
    Public Property IsReproduktion As Boolean = True
    Public Property IsVerhalten As Boolean = True
    Public Property IsNachweistyp As Boolean = True
    Public Property IsQualitaet As Boolean = False
    Public Property IsAllochthonie As Boolean = False
    Public Property IsEinheit As Boolean = True
    Public Property IsAnzahlMaennlichWeiblich As Boolean = True
    Public Property IsAnzahlBluehend As Boolean = False
    Public Property IsAnzahlDetails As Boolean = True
    Public Property IsAlter As Boolean = True
    Public Property IsSubstrat As Boolean = True
    Public Property IsSubstratzustand As Boolean = True
    Public Property IsTraegerbaum As Boolean = True
    Public Property IsDeckung As Boolean = True
    ''' <summary>
    ''' Assigning a new application reloads every flag from that application's store, so in-memory
    ''' changes made since the last Store are replaced by what LoadData reads.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Runs even when value is Nothing; LoadData then exits at once and the flags keep
            ' their current values.
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Reads the flags one by one through the registry object of the current application. Each call
    ''' gets the title, the section, a key string equal to the property name, and the property's
    ''' current value, and the result is assigned back to that property.
    ''' </summary>
    Private Sub LoadData()
        Dim r As NORNERIO.Standard.BaseClasses.clsRegistry
        ' Guard for a constructor or setter call without an application; it prevents a null
        ' dereference on NetObjects.
        If _App Is Nothing Then Exit Sub
        r = _App.NetObjects.Registry
        ' Key strings must match the ones Store writes exactly; a typo in either place would make
        ' the setting silently fall out of sync.
        Me.IsBestimmer = r.Get34uAppSetting(cAppTitle, cSection, "IsBestimmer", Me.IsBestimmer)
        Me.IsNachweistyp = r.Get34uAppSetting(cAppTitle, cSection, "IsNachweistyp", Me.IsNachweistyp)
        Me.IsVerhalten = r.Get34uAppSetting(cAppTitle, cSection, "IsVerhalten", Me.IsVerhalten)
        Me.IsReproduktion = r.Get34uAppSetting(cAppTitle, cSection, "IsReproduktion", Me.IsReproduktion)
        Me.IsAnzahl = r.Get34uAppSetting(cAppTitle, cSection, "IsAnzahl", Me.IsAnzahl)
        Me.IsQualitaet = r.Get34uAppSetting(cAppTitle, cSection, "IsQualitaet", Me.IsQualitaet)
        Me.IsAllochthonie = r.Get34uAppSetting(cAppTitle, cSection, "IsAllochthonie", Me.IsAllochthonie)
        Me.IsEinheit = r.Get34uAppSetting(cAppTitle, cSection, "IsEinheit", Me.IsEinheit)
        Me.IsNachweissicherheit = r.Get34uAppSetting(cAppTitle, cSection, "IsNachweissicherheit", Me.IsNachweissicherheit)
        Me.IsAnzahlMaennlichWeiblich = r.Get34uAppSetting(cAppTitle, cSection, "IsAnzahlMaennlichWeiblich", Me.IsAnzahlMaennlichWeiblich)
        Me.IsAnzahlBluehend = r.Get34uAppSetting(cAppTitle, cSection, "IsAnzahlBluehend", Me.IsAnzahlBluehend)
        Me.IsAnzahlDetails = r.Get34uAppSetting(cAppTitle, cSection, "IsAnzahlDetails", Me.IsAnzahlDetails)
        Me.IsWeitereBeobachter = r.Get34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", Me.IsWeitereBeobachter)
        Me.IsQuelle = r.Get34uAppSetting(cAppTitle, cSection, "IsQuelle", Me.IsQuelle)
        Me.IsSammlung = r.Get34uAppSetting(cAppTitle, cSection, "IsSammlung", Me.IsSammlung)
        Me.IsHerausgabe = r.Get34uAppSetting(cAppTitle, cSection, "IsHerausgabe", Me.IsHerausgabe)
        Me.IsVerwendung = r.Get34uAppSetting(cAppTitle, cSection, "IsVerwendung", Me.IsVerwendung)
        Me.IsFlagService = r.Get34uAppSetting(cAppTitle, cSection, "IsFlagService", Me.IsFlagService)
        Me.IsHerkunft = r.Get34uAppSetting(cAppTitle, cSection, "IsHerkunft", Me.IsHerkunft)
        Me.IsRegion = r.Get34uAppSetting(cAppTitle, cSection, "IsRegion", Me.IsRegion)
        Me.IsSynonymeNummer = r.Get34uAppSetting(cAppTitle, cSection, "IsSynonymeNummer", Me.IsSynonymeNummer)
        Me.IsHoehe = r.Get34uAppSetting(cAppTitle, cSection, "IsHoehe", Me.IsHoehe)
        Me.IsBiotop = r.Get34uAppSetting(cAppTitle, cSection, "IsBiotop", Me.IsBiotop)
        Me.IsDatumsgenauigkeit = r.Get34uAppSetting(cAppTitle, cSection, "IsDatumsgenauigkeit", Me.IsDatumsgenauigkeit)
        Me.IsShapeInformationen = r.Get34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", Me.IsShapeInformationen)
        Me.IsAlter = r.Get34uAppSetting(cAppTitle, cSection, "IsAlter", Me.IsAlter)
        Me.IsSubstrat = r.Get34uAppSetting(cAppTitle, cSection, "IsSubstrat", Me.IsSubstrat)
        Me.IsSubstratzustand = r.Get34uAppSetting(cAppTitle, cSection, "IsSubstratzustand", Me.IsSubstratzustand)
        Me.IsTraegerbaum = r.Get34uAppSetting(cAppTitle, cSection, "IsTraegerbaum", Me.IsTraegerbaum)
        Me.IsDeckung = r.Get34uAppSetting(cAppTitle, cSection, "IsDeckung", Me.IsDeckung)
        ' Clears only the local reference; the registry object still belongs to the application.
        r = Nothing
    End Sub
    ''' <summary>
    ''' Persists every flag under the same title, section and key names that LoadData reads. Nothing
    ''' is saved until a caller invokes this, so toggling a property alone does not outlive the
    ''' object.
    ''' </summary>
    Public Sub Store()
        Dim r As NORNERIO.Standard.BaseClasses.clsRegistry
        ' Without an application there is no store to write to, so the call is silently ignored
        ' rather than raising an error.
        If _App Is Nothing Then Exit Sub
        r = _App.NetObjects.Registry
        ' IIf evaluates both arguments and returns an Object, which is harmless here because both
        ' are string literals; True is saved as "1" and False as "0".
        r.Save34uAppSetting(cAppTitle, cSection, "IsBestimmer", IIf(Me.IsBestimmer, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsNachweistyp", IIf(Me.IsNachweistyp, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsVerhalten", IIf(Me.IsVerhalten, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsReproduktion", IIf(Me.IsReproduktion, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAnzahl", IIf(Me.IsAnzahl, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsQualitaet", IIf(Me.IsQualitaet, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAllochthonie", IIf(Me.IsAllochthonie, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsEinheit", IIf(Me.IsEinheit, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsNachweissicherheit", IIf(Me.IsNachweissicherheit, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAnzahlMaennlichWeiblich", IIf(Me.IsAnzahlMaennlichWeiblich, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAnzahlBluehend", IIf(Me.IsAnzahlBluehend, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAnzahlDetails", IIf(Me.IsAnzahlDetails, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", IIf(Me.IsWeitereBeobachter, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsQuelle", IIf(Me.IsQuelle, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsSammlung", IIf(Me.IsSammlung, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsHerausgabe", IIf(Me.IsHerausgabe, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsVerwendung", IIf(Me.IsVerwendung, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsFlagService", IIf(Me.IsFlagService, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsHerkunft", IIf(Me.IsHerkunft, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsRegion", IIf(Me.IsRegion, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsSynonymeNummer", IIf(Me.IsSynonymeNummer, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsHoehe", IIf(Me.IsHoehe, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsBiotop", IIf(Me.IsBiotop, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsDatumsgenauigkeit", IIf(Me.IsDatumsgenauigkeit, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", IIf(Me.IsShapeInformationen, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsAlter", IIf(Me.IsAlter, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsSubstrat", IIf(Me.IsSubstrat, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsSubstratzustand", IIf(Me.IsSubstratzustand, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "IsTraegerbaum", IIf(Me.IsTraegerbaum, "1", "0"))
        ' The last of the flags written, one for each property declared above; a new flag needs a
        ' line here and in LoadData, or it will not persist.
        r.Save34uAppSetting(cAppTitle, cSection, "IsDeckung", IIf(Me.IsDeckung, "1", "0"))
        r = Nothing
    End Sub
    ''' <summary>
    ''' The field initializers have already run when this body starts, so LoadData sees the declared
    ''' defaults. With Nothing as the argument, the object simply keeps those defaults.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub
End Class
