' Holds the user's view preferences, starts from the defaults below, and overwrites them from the
' application's Registry object under the app title and section constants. Loading runs from the
' constructor and again whenever Application is assigned. Store writes the values back under the
' same key names. ListFont, VisualTheme, DevExSkinStyle and EPSG turn the stored numbers into
' usable values. For the BirdBase edition, loading forces several Gebiete flags to fixed values
' and Store skips writing them, so those forced values never reach the stored settings.
Imports DevExpress.XtraCharts.Native
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.Standard.Controls.GridGroupingEx


Public Class clsViewSettings
    ''' <summary>
    ''' Together with cSection, this forms the first two arguments of every Get34uAppSetting and
    ''' Save34uAppSetting call, so renaming either one orphans all previously saved values.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "ViewSettings"
    ''' <summary>
    ''' This may be Nothing. In that case LoadData and Store both return at once and every property
    ''' keeps its default or last assigned value.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' This holds the raw stored theme number. The VisualTheme getter clamps it, but DevExSkinStyle
    ''' reads this field directly.
    ''' </summary>
    Private _VisualTheme As Integer = 7
    ''' <summary>
    ''' This default is passed as the fallback when the EPSG key is read, and then goes through the
    ''' same normalization as any other value.
    ''' </summary>
    Private _EPSG As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N

    Public Property ListItemFont As eListItemFont = eListItemFont.MicrosoftSansSerif
    Public Property ListItemSize As eListItemSize = eListItemSize.Small

    Public Property RasterType As eRasterType = eRasterType.Germany_TK_25
    Public Property Notation As eNotationGeographischeKoordinaten = eNotationGeographischeKoordinaten.Grad_Minute_Sekunde

    Public Property IsShowOrteUndGebieteIcon As Boolean = True
    Public Property IsShowRLStand As Boolean = True
    Public Property IsExcludeAddInData As Boolean = True
    Public Property IsMarkActiveControl As Boolean = False
    Public Property IsMarkRequiredControls As Boolean = False
    Public Property IsShowServerResponseTime As Boolean = False
    Public Property IsDisplayDisabledOrte_Tree As Boolean = True
    Public Property IsDisplayDisabledOrte_TreeList As Boolean = False

    ''' <summary>
    ''' This is read and written as a plain integer. No range check is applied here, so zero or
    ''' negative values pass through unchanged.
    ''' </summary>
    Public Property FrozenColumns As Integer = 0

    Public Property IsShowGebieteHabitat As Boolean = False
    Public Property IsShowGebieteTimeLine As Boolean = True
    Public Property IsShowGebieteShapeData As Boolean = True
    Public Property IsShowGebieteRegionen As Boolean = True
    Public Property IsShowGebieteFFH As Boolean = True

    Public Property IsShowGeographicItemsAdministrativ As Boolean = True
    Public Property IsShowGeographicItemsNaturraum As Boolean = False
    Public Property IsShowGeographicItemsOther As Boolean = False

    Public Property IsShowGebieteGefaehrdungKonfliktMassnahme As Boolean = False


    ' Maxi pixel wird ausgeschlossen, da "0" auf einem Screen 1900 zu schmale Spalten bedeutet, siehe - test01ini.mdb 
    Public Property MaxColumnWidthResizeToFit As Integer = 500

    ''' <summary>
    ''' This builds the font from the size and font-family choice. Each access returns a new Font
    ''' object, which callers own and can dispose.
    ''' </summary>
    ReadOnly Property ListFont As Font
        Get
            ' Sizes other than Small and Medium fall to the Else branch, which uses 13 pt for
            ' every family. For example, Medium with SegoeUI gives Segoe UI 10, while Large with
            ' Calibri gives Calibri 13.
            Select Case ListItemSize
                Case eListItemSize.Small
                    Select Case ListItemFont
                        Case eListItemFont.SegoeUI : Return New Font("Segoe UI", 8)
                        Case eListItemFont.MicrosoftSansSerif : Return New Font("Microsoft Sans Serif", 8.25)
                        Case Else : Return New Font("Calibri", 9)
                    End Select
                Case eListItemSize.Medium
                    Select Case ListItemFont
                        Case eListItemFont.SegoeUI : Return New Font("Segoe UI", 10)
                        Case eListItemFont.MicrosoftSansSerif : Return New Font("Microsoft Sans Serif", 10.5)
                        Case Else : Return New Font("Calibri", 11)
                    End Select
                Case Else
                    Select Case ListItemFont
                        Case eListItemFont.SegoeUI : Return New Font("Segoe UI", 13)
                        Case eListItemFont.MicrosoftSansSerif : Return New Font("Microsoft Sans Serif", 13)
                        Case Else : Return New Font("Calibri", 13)
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Assigning this property reloads every setting from the store. Any in-memory changes that
    ''' were not saved with Store are therefore overwritten.
    ''' </summary>
    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' This runs after _App is set, because LoadData reads the store through _App and exits
            ' when it is Nothing.
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' =TOOLS/"Ansicht-Einstellungen"/VisualTheme
    ''' </summary>
    Public Property VisualTheme() As Integer
        Get
            ' Only values 6–9 and 12–15 pass through unchanged. Anything else, such as 0 or 20,
            ' reads back as 14, and Store then saves that clamped value rather than the raw one.
            Select Case _VisualTheme
                Case 6 To 9, 12 To 15
                    Return _VisualTheme
                Case Else
                    Return 14
            End Select
        End Get
        Set(ByVal value As Integer)
            ' The setter stores the value unchecked. Range limiting happens only when the value is
            ' read.
            _VisualTheme = value
        End Set
    End Property

    Public ReadOnly Property DevExSkinStyle As DevExpress.LookAndFeel.SkinStyle
        Get
            ' This uses the raw field, not the clamped VisualTheme. With a stored 20, for example,
            ' VisualTheme reports 14 but the skin comes from the Else branch, not from case 14.
            ' Values 7, 8 and 14 share one skin, and so do 6 and 13, and 9 and 12.
            Select Case _VisualTheme
                Case 6 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Blue
                Case 9 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Black
                Case 7 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Silver
                Case 8 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Silver
                Case 13 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Blue
                Case 12 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Black
                Case 14 : Return DevExpress.LookAndFeel.SkinStyle.Office2010Silver
                Case 15 : Return DevExpress.LookAndFeel.SkinStyle.Office2019White
                Case Else : Return DevExpress.LookAndFeel.SkinStyle.Office2019White
            End Select
        End Get
    End Property

    Public Property EPSG As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            ' The getter rewrites the field itself when it holds 3325833, so the replacement 5650
            ' sticks after the first read.
            If _EPSG = CType(3325833, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems) Then
                _EPSG = CType(5650, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
            End If
            Return _EPSG
        End Get
        Set(value As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
            ' The setter applies the same substitution, so 3325833 can never be held through
            ' either path.
            If value = CType(3325833, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems) Then
                value = CType(5650, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
            End If
            _EPSG = CType(value, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        End Set
    End Property

    ''' <summary>
    ''' Each setting is read with its current in-memory value as the fallback argument, so the
    ''' defaults above, or earlier loaded values, feed each call. Enum settings are read as integers
    ''' and cast back, with no check that the result is a defined member.
    ''' </summary>
    Private Sub LoadData()
        If IsNothing(_App) Then Exit Sub
        With _App.NetObjects.Registry
            Me.IsExcludeAddInData = .Get34uAppSetting(cAppTitle, cSection, "IsExcludeAddInData", Me.IsExcludeAddInData)
            Me.IsMarkActiveControl = .Get34uAppSetting(cAppTitle, cSection, "IsMarkActiveControl", Me.IsMarkActiveControl)
            Me.IsMarkRequiredControls = .Get34uAppSetting(cAppTitle, cSection, "IsMarkRequiredControls", Me.IsMarkRequiredControls)
            Me.IsShowServerResponseTime = .Get34uAppSetting(cAppTitle, cSection, "IsShowServerResponseTime", Me.IsShowServerResponseTime)
            ' Passing Me.VisualTheme sends the clamped value, not the raw field, as the fallback.
            ' A default of 7 is within range, so it passes unchanged.
            Me.VisualTheme = .Get34uAppSetting(cAppTitle, cSection, "VisualTheme", Me.VisualTheme)
            ' The loaded integer is cast and then routed through the EPSG setter, which applies
            ' the 3325833 substitution.
            Me.EPSG = CType(.Get34uAppSetting(cAppTitle, cSection, "EPSG", CType(Me.EPSG, Integer)), Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
            Me.IsShowOrteUndGebieteIcon = .Get34uAppSetting(cAppTitle, cSection, "IsShowOrteUndGebieteIcon", Me.IsShowOrteUndGebieteIcon)
            Me.IsShowRLStand = .Get34uAppSetting(cAppTitle, cSection, "IsShowRLStand", Me.IsShowRLStand)
            Me.Notation = CType(.Get34uAppSetting(cAppTitle, cSection, "Notation", CType(Me.Notation, Integer)), eNotationGeographischeKoordinaten)
            ' The key names here, DisplayDisabledOrteTree and DisplayDisabledOrteTreeList, drop
            ' the Is prefix and underscore of the property names. Store uses the same keys, so the
            ' two stay in step.
            Me.IsDisplayDisabledOrte_Tree = .Get34uAppSetting(cAppTitle, cSection, "DisplayDisabledOrteTree", Me.IsDisplayDisabledOrte_Tree)
            Me.IsDisplayDisabledOrte_TreeList = .Get34uAppSetting(cAppTitle, cSection, "DisplayDisabledOrteTreeList", Me.IsDisplayDisabledOrte_TreeList)

            Me.RasterType = CType(.Get34uAppSetting(cAppTitle, cSection, "RasterType", CType(Me.RasterType, Integer)), eRasterType)
            Me.ListItemSize = CType(.Get34uAppSetting(cAppTitle, cSection, "ListItemSize", CType(Me.ListItemSize, Integer)), eListItemSize)
            Me.ListItemFont = CType(.Get34uAppSetting(cAppTitle, cSection, "ListItemFont", CType(Me.ListItemFont, Integer)), eListItemFont)

            Me.MaxColumnWidthResizeToFit = .Get34uAppSetting(cAppTitle, cSection, "MaxColumnWidthResizeToFit", Me.MaxColumnWidthResizeToFit)

            Me.IsShowGebieteHabitat = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteHabitat", Me.IsShowGebieteHabitat)
            Me.IsShowGebieteTimeLine = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteTimeLine", Me.IsShowGebieteTimeLine)
            Me.IsShowGebieteShapeData = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteShapeData", Me.IsShowGebieteShapeData)
            Me.IsShowGebieteRegionen = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteRegionen", Me.IsShowGebieteRegionen)
            Me.IsShowGebieteFFH = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteFFH", Me.IsShowGebieteFFH)

            Me.IsShowGebieteGefaehrdungKonfliktMassnahme = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteGefaehrdungKonfliktMassnahme", Me.IsShowGebieteGefaehrdungKonfliktMassnahme)

            Me.FrozenColumns = .Get34uAppSetting(cAppTitle, cSection, "FrozenColumns", Me.FrozenColumns)

            Me.IsShowGebieteRegionen = .Get34uAppSetting(cAppTitle, cSection, "IsShowGebieteRegionen", Me.IsShowGebieteRegionen)

            Me.IsShowGeographicItemsAdministrativ = .Get34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsAdministrativ", Me.IsShowGeographicItemsAdministrativ)
            Me.IsShowGeographicItemsNaturraum = .Get34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsNaturraum", Me.IsShowGeographicItemsNaturraum)
            Me.IsShowGeographicItemsOther = .Get34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsOther", Me.IsShowGeographicItemsOther)

        End With

        '-----------------------------------------------------

        Select Case _App.Version.AppEdition
            ' These assignments run after the stored values are read, so for this edition they
            ' replace whatever was stored.
            Case clsEnums.eAppEdition.BirdBase
                Me.IsShowGebieteHabitat = False
                Me.IsShowGebieteTimeLine = False
                Me.IsShowGebieteGefaehrdungKonfliktMassnahme = False

                Me.IsShowGebieteFFH = False
                Me.IsShowGebieteShapeData = False

                ' Regionen is forced on here, while Habitat, TimeLine,
                ' GefaehrdungKonfliktMassnahme, FFH and ShapeData are forced off.
                Me.IsShowGebieteRegionen = True

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' This writes the current values under the keys LoadData reads. It returns without writing
    ''' when no application is attached.
    ''' </summary>
    Public Sub Store()
        If IsNothing(_App) Then Exit Sub
        With _App.NetObjects.Registry
            ' Booleans are saved as the strings "1" and "0" through IIf, which evaluates both
            ' branches and returns an Object. Integers and enums are saved as integer values.
            .Save34uAppSetting(cAppTitle, cSection, "IsExcludeAddInData", IIf(Me.IsExcludeAddInData, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsMarkActiveControl", IIf(Me.IsMarkActiveControl, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsMarkRequiredControls", IIf(Me.IsMarkRequiredControls, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowServerResponseTime", IIf(Me.IsShowServerResponseTime, "1", "0"))
            ' VisualTheme here is the clamped getter value, so an out-of-range raw field is
            ' persisted as 14.
            .Save34uAppSetting(cAppTitle, cSection, "VisualTheme", Me.VisualTheme)
            .Save34uAppSetting(cAppTitle, cSection, "EPSG", CType(Me.EPSG, Integer))
            .Save34uAppSetting(cAppTitle, cSection, "DisplayDisabledOrteTree", IIf(Me.IsDisplayDisabledOrte_Tree, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "DisplayDisabledOrteTreeList", IIf(Me.IsDisplayDisabledOrte_TreeList, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowOrteUndGebieteIcon", IIf(Me.IsShowOrteUndGebieteIcon, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowRLStand", IIf(Me.IsShowRLStand, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "Notation", CType(Me.Notation, Integer))
            .Save34uAppSetting(cAppTitle, cSection, "RasterType", CType(Me.RasterType, Integer))

            .Save34uAppSetting(cAppTitle, cSection, "ListItemSize", CType(Me.ListItemSize, Integer))
            .Save34uAppSetting(cAppTitle, cSection, "ListItemFont", CType(Me.ListItemFont, Integer))

            .Save34uAppSetting(cAppTitle, cSection, "MaxColumnWidthResizeToFit", Me.MaxColumnWidthResizeToFit)

            .Save34uAppSetting(cAppTitle, cSection, "FrozenColumns", Me.FrozenColumns)
            .Save34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsAdministrativ", IIf(Me.IsShowGeographicItemsAdministrativ, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsNaturraum", IIf(Me.IsShowGeographicItemsNaturraum, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShowGeographicItemsOther", IIf(Me.IsShowGeographicItemsOther, "1", "0"))


        End With
        '------------------------------------------------------------------------------

        Select Case _App.Version.AppEdition
            ' The empty BirdBase case writes none of the Gebiete flags. This keeps the values
            ' forced by LoadData for that edition from replacing the stored ones.
            Case clsEnums.eAppEdition.BirdBase
            ' For every other edition, the six Gebiete flags are written in the same "1"/"0" form
            ' as the other booleans.
            Case Else
                With _App.NetObjects.Registry

                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteHabitat", IIf(Me.IsShowGebieteHabitat, "1", "0"))
                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteTimeLine", IIf(Me.IsShowGebieteTimeLine, "1", "0"))
                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteShapeData", IIf(Me.IsShowGebieteShapeData, "1", "0"))
                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteRegionen", IIf(Me.IsShowGebieteRegionen, "1", "0"))
                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteFFH", IIf(Me.IsShowGebieteFFH, "1", "0"))
                    .Save34uAppSetting(cAppTitle, cSection, "IsShowGebieteGefaehrdungKonfliktMassnahme", IIf(Me.IsShowGebieteGefaehrdungKonfliktMassnahme, "1", "0"))
                End With
        End Select

    End Sub

    ''' <summary>
    ''' The Application argument goes straight into the field rather than through the property
    ''' setter, and LoadData is then called once explicitly.
    ''' </summary>
    Sub New(Application As clsApplication)
        _App = Application
        ' If Application is Nothing, LoadData returns immediately and all properties keep their
        ' declared defaults until Application is assigned later.
        LoadData()
    End Sub

End Class
