' Holds on/off switches for context menu entries in three groups (tree of places, list of places,
' general list) and keeps them in per-application settings under a fixed title and section.
' Loading runs when the object is created and again whenever Application is reassigned. Each
' switch starts at True and is then replaced by the stored value. Afterwards it is overridden by
' rules for the application type, the edition and an add-in option, in that order. Store writes
' every switch back as "1" or "0", so values that were forced while loading are persisted by a
' later Store.
Imports NORNERIO.Standard.BaseClasses

Public Class clsContextMenuItems

    ''' <summary>
    ''' Both LoadData and Store use this title and section pair, so stored values are found again
    ''' only while the two stay identical in both methods.
    ''' </summary>
    Const cAppTitle = "MultiBaseCS"
    Const cSection = "ContextMenuItems"

    ''' <summary>
    ''' Supplies registry access, version information and options. While it is Nothing, LoadData and
    ''' Store return at once and the properties keep whatever values they hold.
    ''' </summary>
    Private _App As clsApplication

#Region "Initialisieren"

    ''' <summary>
    ''' Loads immediately, so the switches reflect stored settings as soon as the constructor
    ''' returns. With Nothing, every switch keeps its True initializer.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub

#End Region

    ''' <summary>
    ''' Every switch is initialized to True. This is the value in effect before any load and the
    ''' value passed into the first read of each key.
    ''' </summary>
    Public Property OrteTree_IsArchivieren As Boolean = True
    Public Property OrteTree_IsAenderungsschutz As Boolean = True
    Public Property OrteTree_IsCloud As Boolean = True
    Public Property OrteTree_IsOffizellesElement As Boolean = True
    Public Property OrteTree_IsCopyWKT As Boolean = True
    Public Property OrteTree_IsPasteWKT As Boolean = True
    Public Property OrteTree_IsCheckValidRegions As Boolean = True
    Public Property OrteTree_IsCopyKeys As Boolean = True
    Public Property OrteList_IsCopyWKT As Boolean = True
    Public Property OrteList_IsPasteWKT As Boolean = True
    Public Property OrteList_IsAenderungsschutz As Boolean = True
    Public Property OrteList_IsCloud As Boolean = True
    Public Property OrteList_IsOffizellesElement As Boolean = True
    Public Property OrteList_IsUmkreissuche As Boolean = True
    Public Property OrteList_IsBilderDokumente As Boolean = True
    Public Property OrteList_IsCopyKeys As Boolean = True

    ''' <summary>
    ''' Switches for the general list menu. In the Home type every one of them is fixed by LoadData
    ''' regardless of what is stored.
    ''' </summary>
    Public Property List_IsLesezeichen As Boolean = True
    Public Property List_IsWeitereAnzahlfelder As Boolean = True
    Public Property List_IsZusatzfelder As Boolean = True
    Public Property List_IsKorrektureintrag As Boolean = True
    Public Property List_IsAenderungsschutz As Boolean = True
    Public Property List_IsBerechnungsstatus As Boolean = True
    Public Property List_IsLiteratur As Boolean = True
    Public Property List_IsCloud As Boolean = True
    Public Property List_IsEtikettendruck As Boolean = True
    Public Property List_IsUmkreissuche As Boolean = True
    Public Property List_IsCopyKeys As Boolean = True
    Public Property List_IsBilderDokumente As Boolean = True

    ''' <summary>
    ''' Assigning a new application reruns LoadData. Keys are re-read and the overrides are applied
    ''' again for the new application's type and edition, starting from the switches' current
    ''' values.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Steps run in a fixed order, and later steps win: stored values, then type rules, then
    ''' edition rules, then the add-in rule. For example, with type Home and edition BirdBase,
    ''' OrteList_IsCloud is set True by Home and then False by BirdBase. List_IsBerechnungsstatus is
    ''' set False by Home and then True by BirdBase.
    ''' </summary>
    Private Sub LoadData()
        If _App Is Nothing Then
            Exit Sub
        End If

        ' Each key name equals its property name, and each read passes the property's current
        ' value as the last argument. Adding a switch needs a matching line here and in Store.
        With _App.NetObjects.Registry
            OrteTree_IsArchivieren = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsArchivieren", OrteTree_IsArchivieren)
            OrteTree_IsAenderungsschutz = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsAenderungsschutz", OrteTree_IsAenderungsschutz)
            OrteTree_IsCloud = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsCloud", OrteTree_IsCloud)
            OrteTree_IsOffizellesElement = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsOffizellesElement", OrteTree_IsOffizellesElement)
            OrteTree_IsCopyWKT = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsCopyWKT", OrteTree_IsCopyWKT)
            OrteTree_IsPasteWKT = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsPasteWKT", OrteTree_IsPasteWKT)
            OrteTree_IsCheckValidRegions = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsCheckValidRegions", OrteTree_IsCheckValidRegions)
            OrteTree_IsCopyKeys = .Get34uAppSetting(cAppTitle, cSection, "OrteTree_IsCopyKeys", OrteTree_IsCopyKeys)
            OrteList_IsCopyWKT = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsCopyWKT", OrteList_IsCopyWKT)
            OrteList_IsPasteWKT = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsPasteWKT", OrteList_IsPasteWKT)
            OrteList_IsAenderungsschutz = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsAenderungsschutz", OrteList_IsAenderungsschutz)
            OrteList_IsCloud = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsCloud", OrteList_IsCloud)
            OrteList_IsOffizellesElement = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsOffizellesElement", OrteList_IsOffizellesElement)
            OrteList_IsUmkreissuche = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsUmkreissuche", OrteList_IsUmkreissuche)
            OrteList_IsBilderDokumente = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsBilderDokumente", OrteList_IsBilderDokumente)
            OrteList_IsCopyKeys = .Get34uAppSetting(cAppTitle, cSection, "OrteList_IsCopyKeys", OrteList_IsCopyKeys)

            List_IsLesezeichen = .Get34uAppSetting(cAppTitle, cSection, "List_IsLesezeichen", List_IsLesezeichen)
            List_IsWeitereAnzahlfelder = .Get34uAppSetting(cAppTitle, cSection, "List_IsWeitereAnzahlfelder", List_IsWeitereAnzahlfelder)
            List_IsZusatzfelder = .Get34uAppSetting(cAppTitle, cSection, "List_IsZusatzfelder", List_IsZusatzfelder)
            List_IsKorrektureintrag = .Get34uAppSetting(cAppTitle, cSection, "List_IsKorrektureintrag", List_IsKorrektureintrag)
            List_IsAenderungsschutz = .Get34uAppSetting(cAppTitle, cSection, "List_IsAenderungsschutz", List_IsAenderungsschutz)
            List_IsBerechnungsstatus = .Get34uAppSetting(cAppTitle, cSection, "List_IsBerechnungsstatus", List_IsBerechnungsstatus)
            List_IsLiteratur = .Get34uAppSetting(cAppTitle, cSection, "List_IsLiteratur", List_IsLiteratur)
            List_IsCloud = .Get34uAppSetting(cAppTitle, cSection, "List_IsCloud", List_IsCloud)
            List_IsEtikettendruck = .Get34uAppSetting(cAppTitle, cSection, "List_IsEtikettendruck", List_IsEtikettendruck)
            List_IsUmkreissuche = .Get34uAppSetting(cAppTitle, cSection, "List_IsUmkreissuche", List_IsUmkreissuche)
            List_IsCopyKeys = .Get34uAppSetting(cAppTitle, cSection, "List_IsCopyKeys", List_IsCopyKeys)
            List_IsBilderDokumente = .Get34uAppSetting(cAppTitle, cSection, "List_IsBilderDokumente", List_IsBilderDokumente)
        End With

        ' For Home, several switches are forced regardless of stored values. OrteTree_IsCloud,
        ' both WKT copy and paste switches, OrteList_IsUmkreissuche and OrteList_IsBilderDokumente
        ' are left untouched. Other types keep the stored values.
        Select Case _App.Version.AppType
            Case clsEnums.eAppType.Home

                OrteTree_IsArchivieren = False
                OrteTree_IsAenderungsschutz = False
                OrteTree_IsOffizellesElement = False
                OrteTree_IsCheckValidRegions = False
                OrteList_IsAenderungsschutz = False
                OrteList_IsCloud = True
                OrteList_IsOffizellesElement = False
                OrteList_IsCopyKeys = True
                OrteTree_IsCopyKeys = True

                List_IsCloud = True
                List_IsLiteratur = True
                List_IsLesezeichen = True
                List_IsWeitereAnzahlfelder = True
                List_IsZusatzfelder = True
                List_IsKorrektureintrag = False
                List_IsAenderungsschutz = False
                List_IsBerechnungsstatus = False
                List_IsEtikettendruck = False
                List_IsUmkreissuche = False
                List_IsCopyKeys = True
                List_IsBilderDokumente = True

        End Select

        ' The edition check runs after the type check, so its values replace the type rules
        ' wherever both set the same switch. List_IsLesezeichen, List_IsAenderungsschutz,
        ' List_IsUmkreissuche, List_IsCopyKeys, List_IsBilderDokumente and the copy/paste switches
        ' are not touched here.
        Select Case _App.Version.AppEdition
            Case clsEnums.eAppEdition.BirdBase

                OrteTree_IsArchivieren = False
                OrteTree_IsAenderungsschutz = False
                OrteTree_IsCloud = False
                OrteTree_IsOffizellesElement = False
                OrteTree_IsCheckValidRegions = True
                OrteList_IsAenderungsschutz = False
                OrteList_IsCloud = False
                OrteList_IsOffizellesElement = False
                List_IsWeitereAnzahlfelder = False
                List_IsZusatzfelder = False
                List_IsKorrektureintrag = False
                List_IsBerechnungsstatus = True
                List_IsLiteratur = False
                List_IsCloud = False
                List_IsEtikettendruck = False

        End Select

        ' This rule only ever turns List_IsBerechnungsstatus on and never off, so running it last
        ' cannot undo a True set by the edition rules.
        If _App.Optionen.AddInSettings.IsShowModul_BatBase Then
            List_IsBerechnungsstatus = True
        End If

    End Sub

    ''' <summary>
    ''' Writes all 28 switches. Because LoadData has already applied the overrides, forced values
    ''' are saved as if the user had chosen them and will be read back on the next load.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then
            Exit Sub
        End If

        With _App.NetObjects.Registry
            ' Booleans are stored as the strings "1" and "0". Anything reading these keys
            ' elsewhere has to use the same encoding.
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsArchivieren", IIf(OrteTree_IsArchivieren, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsAenderungsschutz", IIf(OrteTree_IsAenderungsschutz, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsCloud", IIf(OrteTree_IsCloud, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsOffizellesElement", IIf(OrteTree_IsOffizellesElement, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsCopyWKT", IIf(OrteTree_IsCopyWKT, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsPasteWKT", IIf(OrteTree_IsPasteWKT, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsCheckValidRegions", IIf(OrteTree_IsCheckValidRegions, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteTree_IsCopyKeys", IIf(OrteTree_IsCopyKeys, "1", "0"))

            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsCopyWKT", IIf(OrteList_IsCopyWKT, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsPasteWKT", IIf(OrteList_IsPasteWKT, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsAenderungsschutz", IIf(OrteList_IsAenderungsschutz, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsCloud", IIf(OrteList_IsCloud, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsOffizellesElement", IIf(OrteList_IsOffizellesElement, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsUmkreissuche", IIf(OrteList_IsUmkreissuche, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsBilderDokumente", IIf(OrteList_IsBilderDokumente, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "OrteList_IsCopyKeys", IIf(OrteList_IsCopyKeys, "1", "0"))

            .Save34uAppSetting(cAppTitle, cSection, "List_IsLesezeichen", IIf(List_IsLesezeichen, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsWeitereAnzahlfelder", IIf(List_IsWeitereAnzahlfelder, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsZusatzfelder", IIf(List_IsZusatzfelder, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsKorrektureintrag", IIf(List_IsKorrektureintrag, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsAenderungsschutz", IIf(List_IsAenderungsschutz, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsBerechnungsstatus", IIf(List_IsBerechnungsstatus, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsLiteratur", IIf(List_IsLiteratur, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsCloud", IIf(List_IsCloud, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsEtikettendruck", IIf(List_IsEtikettendruck, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsUmkreissuche", IIf(List_IsUmkreissuche, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsCopyKeys", IIf(List_IsCopyKeys, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "List_IsBilderDokumente", IIf(List_IsBilderDokumente, "1", "0"))
        End With
    End Sub

End Class
