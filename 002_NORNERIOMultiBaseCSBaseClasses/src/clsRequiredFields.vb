' Holds eighteen Boolean flags, grouped by region, and keeps them in a settings store reached
' through the application's NetObjects.Registry under a fixed app title and section. LoadData
' fills the flags from that store whenever an application object is supplied, either through the
' constructor or the Application setter. Store writes them back, so changes made in memory are
' kept only if Store is called. With no application object, both methods return at once and the
' flags stay as they are.
Imports NORNERIO.Standard.BaseClasses

Public Class clsRequiredFields
    ''' <summary>
    ''' Together with cSection, this title locates every key, so changing either constant makes
    ''' earlier stored values unreachable and the flags fall back to their current values.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "RequiredFieldSettings"
    Private _App As clsApplication
#Region "Properties"
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

#Region "Herkunft"
    ''' <summary>
    ''' Every flag starts False. Each load passes the flag's current value as the fallback, so a key
    ''' missing from the store leaves the flag at False on first load, or at whatever it held before
    ''' a later reload.
    ''' </summary>
    Public Property GenauigkeitAnzahl As Boolean = False
    Public Property Datum As Boolean = False
    Public Property Verhalten As Boolean = False
    Public Property Jahr As Boolean = False
    Public Property Beobachter As Boolean = False
    Public Property Bestimmer As Boolean = False
    Public Property Quelle As Boolean = False
    Public Property Herkunft As Boolean = False
#End Region

#Region "Verwendung"
    Public Property Herausgabe As Boolean = False
    Public Property Verwendung As Boolean = False
#End Region

#Region "Fundort"
    Public Property Ortsbezeichnung As Boolean = False
    Public Property Koordinaten As Boolean = False
    Public Property Toleranz As Boolean = False
#End Region

#Region "Daten"
    Public Property Nachweistyp As Boolean = False
    Public Property Qualitaet As Boolean = False
    Public Property Reproduktion As Boolean = False
    Public Property Anzahl As Boolean = False
    Public Property Einheit As Boolean = False
#End Region

#End Region

    ''' <summary>
    ''' Reads one stored value per flag, using the property's own name as the key.
    ''' </summary>
    Private Sub LoadData()
        If _App Is Nothing Then Return

        ' The key strings here must match those in Store exactly. A new flag needs a line in both
        ' methods with the same key, or it will be saved but never read, or read but never saved.
        With _App.NetObjects.Registry
            Datum = .Get34uAppSetting(cAppTitle, cSection, "Datum", Datum)
            Jahr = .Get34uAppSetting(cAppTitle, cSection, "Jahr", Jahr)
            Beobachter = .Get34uAppSetting(cAppTitle, cSection, "Beobachter", Beobachter)
            Bestimmer = .Get34uAppSetting(cAppTitle, cSection, "Bestimmer", Bestimmer)
            Quelle = .Get34uAppSetting(cAppTitle, cSection, "Quelle", Quelle)
            Herkunft = .Get34uAppSetting(cAppTitle, cSection, "Herkunft", Herkunft)
            Herausgabe = .Get34uAppSetting(cAppTitle, cSection, "Herausgabe", Herausgabe)
            Verwendung = .Get34uAppSetting(cAppTitle, cSection, "Verwendung", Verwendung)
            Ortsbezeichnung = .Get34uAppSetting(cAppTitle, cSection, "Ortsbezeichnung", Ortsbezeichnung)
            Koordinaten = .Get34uAppSetting(cAppTitle, cSection, "Koordinaten", Koordinaten)
            Toleranz = .Get34uAppSetting(cAppTitle, cSection, "Toleranz", Toleranz)
            Nachweistyp = .Get34uAppSetting(cAppTitle, cSection, "Nachweistyp", Nachweistyp)
            Verhalten = .Get34uAppSetting(cAppTitle, cSection, "Verhalten", Verhalten)
            Qualitaet = .Get34uAppSetting(cAppTitle, cSection, "Qualitaet", Qualitaet)
            Reproduktion = .Get34uAppSetting(cAppTitle, cSection, "Reproduktion", Reproduktion)
            Anzahl = .Get34uAppSetting(cAppTitle, cSection, "Anzahl", Anzahl)
            GenauigkeitAnzahl = .Get34uAppSetting(cAppTitle, cSection, "GenauigkeitAnzahl", GenauigkeitAnzahl)
            Einheit = .Get34uAppSetting(cAppTitle, cSection, "Einheit", Einheit)
        End With
    End Sub

    ''' <summary>
    ''' Writes every flag as the string "1" for True or "0" for False. For example, Koordinaten =
    ''' True is stored under key "Koordinaten" as "1".
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Return

        With _App.NetObjects.Registry
            .Save34uAppSetting(cAppTitle, cSection, "Datum", IIf(Datum, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Jahr", IIf(Jahr, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Beobachter", IIf(Beobachter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Bestimmer", IIf(Bestimmer, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Quelle", IIf(Quelle, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Herkunft", IIf(Herkunft, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Herausgabe", IIf(Herausgabe, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Verwendung", IIf(Verwendung, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Ortsbezeichnung", IIf(Ortsbezeichnung, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Koordinaten", IIf(Koordinaten, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Toleranz", IIf(Toleranz, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Nachweistyp", IIf(Nachweistyp, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Verhalten", IIf(Verhalten, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Qualitaet", IIf(Qualitaet, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Reproduktion", IIf(Reproduktion, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Anzahl", IIf(Anzahl, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "GenauigkeitAnzahl", IIf(GenauigkeitAnzahl, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Einheit", IIf(Einheit, "1", "0"))
        End With
    End Sub

    ''' <summary>
    ''' The property initializers have already set every flag to False before LoadData runs here.
    ''' Passing Nothing therefore gives an object whose flags are all False and which Store will not
    ''' persist until Application is set.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
        LoadData()
    End Sub

End Class
