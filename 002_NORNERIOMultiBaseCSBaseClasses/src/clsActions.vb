' Keeps the action settings (default observer, origin, determiner, source and flag-service
' choices, picture folder, extension and size limits, shape-file path and field, and background
' file sync) in the registry under "MultiBaseCS", section "Actions". Values are read into the
' properties when the object is built and again whenever Application is assigned. Store writes
' every property back through the same registry object and then makes the application re-read its
' parameters. Any caller must therefore set Application first; without it, loading and saving do
' nothing.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components


Public Class clsActions
    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "Actions"

    Private _App As clsApplication
    Private _PicturePath As String = ""
    Private _PictureExtension As String = "Auto"

    Private _ShapeFilePath As String = ""
    Private _ShapeFileField As String = ""
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' The new reference is stored before LoadData runs, because LoadData reads the
            ' registry through _App.
            _App = value
            ' Assigning Application reloads every setting from the registry, so values set on the
            ' properties beforehand and not yet stored are overwritten.
            LoadData()
        End Set
    End Property

    Public Property ShapeInfoFilePath() As String
        Get
            Return _ShapeFilePath
        End Get
        Set(ByVal value As String)
            ' Trimmed on write, so " C:\shapes " is kept and later saved as "C:\shapes".
            _ShapeFilePath = value.Trim()
        End Set
    End Property

    Public Property IsSyncFilesInBackground As Boolean = True

    Public Property ShapeInfoField() As String
        Get
            Return _ShapeFileField
        End Get
        Set(ByVal value As String)
            _ShapeFileField = value.Trim()
        End Set
    End Property

    ''' <summary>
    ''' Starts at KeinStandardwert until LoadData replaces it.
    ''' </summary>
    Public Property ShapeInfoStdField() As clsEnums.eShapeInfoStdField = clsEnums.eShapeInfoStdField.KeinStandardwert
    Public Property PictureExtension() As String
        Get
            ' Lower-cased on read while the setter keeps the case, so "JPG" set here reads back as
            ' "jpg", and Store saves the lower-case form.
            Return _PictureExtension.ToLower()
        End Get
        Set(ByVal value As String)
            _PictureExtension = value.Trim()
        End Set
    End Property

    Public Property MaxPictureHeight As Integer = 0
    Public Property MaxPictureWidth As Integer = 0

    Public Property UseDefaultFlagService As Boolean = False
    Public Property UseDefaultQuelle As Boolean = False
    Public Property UseDefaultBestimmer As Boolean = False
    Public Property UseDefaultBeobachter As Boolean = False
    Public Property UseDefaultHerkunft As Boolean = False

    Public Property DefaultFlagService As Boolean = False
    Public Property GUID_DefaultBeobachter As String = ""
    Public Property GUID_DefaultHerkunft As String = ""
    Public Property GUID_DefaultBestimmer As String = ""
    Public Property DefaultQuelle As String = ""

    Public Property PicturePath() As String
        Get
            ' Unlike the shape-file path, this value is trimmed on read rather than on write. The
            ' raw text is held, but both callers and Store see the trimmed form.
            Return _PicturePath.Trim()
        End Get
        Set(ByVal value As String)
            _PicturePath = value
        End Set
    End Property
    ''' <summary>
    ''' Loads the settings at once; if Application is Nothing, the declared property defaults stay
    ''' in place.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
        LoadData()
    End Sub
    Private Sub LoadData()
        ' Without an application there is no registry to read, so the current values are left
        ' unchanged.
        If _App Is Nothing Then Exit Sub
        Dim r As clsRegistry = _App.NetObjects.Registry

        ' Each current property value is passed as the last argument of the call, so the declared
        ' defaults seed the lookup.
        UseDefaultBeobachter = r.Get34uAppSetting(cAppTitle, cSection, "UseDefaultBeobachter", UseDefaultBeobachter)
        UseDefaultHerkunft = r.Get34uAppSetting(cAppTitle, cSection, "UseDefaultHerkunft", UseDefaultHerkunft)
        UseDefaultBestimmer = r.Get34uAppSetting(cAppTitle, cSection, "UseDefaultBestimmer", UseDefaultBestimmer)
        UseDefaultFlagService = r.Get34uAppSetting(cAppTitle, cSection, "UseDefaultFlagService", UseDefaultFlagService)
        UseDefaultQuelle = r.Get34uAppSetting(cAppTitle, cSection, "UseDefaultQuelle", UseDefaultQuelle)

        GUID_DefaultBeobachter = r.Get34uAppSetting(cAppTitle, cSection, "GUID_DefaultBeobachter", GUID_DefaultBeobachter)
        GUID_DefaultHerkunft = r.Get34uAppSetting(cAppTitle, cSection, "GUID_DefaultHerkunft", GUID_DefaultHerkunft)
        GUID_DefaultBestimmer = r.Get34uAppSetting(cAppTitle, cSection, "GUID_DefaultBestimmer", GUID_DefaultBestimmer)
        DefaultQuelle = r.Get34uAppSetting(cAppTitle, cSection, "DefaultQuelle", DefaultQuelle)
        DefaultFlagService = r.Get34uAppSetting(cAppTitle, cSection, "DefaultFlagService", DefaultFlagService)

        ' Results go through the property setters, so trimming applies to the values loaded here.
        PicturePath = r.Get34uAppSetting(cAppTitle, cSection, "PicturePath", PicturePath)
        PictureExtension = r.Get34uAppSetting(cAppTitle, cSection, "PictureExtension", PictureExtension)
        MaxPictureHeight = r.Get34uAppSetting(cAppTitle, cSection, "MaxPictureHeight", MaxPictureHeight)
        MaxPictureWidth = r.Get34uAppSetting(cAppTitle, cSection, "MaxPictureWidth", MaxPictureWidth)
        ShapeInfoField = r.Get34uAppSetting(cAppTitle, cSection, "ShapeFileField", ShapeInfoField)
        ShapeInfoFilePath = r.Get34uAppSetting(cAppTitle, cSection, "ShapeFilePath", ShapeInfoFilePath)
        ShapeInfoStdField = r.Get34uAppSetting(cAppTitle, cSection, "ShapeInfoStdField", ShapeInfoStdField)
        IsSyncFilesInBackground = r.Get34uAppSetting(cAppTitle, cSection, "IsSyncFilesInBackground", IsSyncFilesInBackground)
        r = Nothing

    End Sub

    Public Sub Store()
        If _App Is Nothing Then Exit Sub
        Dim r As clsRegistry = _App.NetObjects.Registry

        ' Flags are written as the strings "1" and "0" rather than as Boolean values.
        r.Save34uAppSetting(cAppTitle, cSection, "UseDefaultBeobachter", IIf(UseDefaultBeobachter, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "UseDefaultHerkunft", IIf(UseDefaultHerkunft, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "UseDefaultBestimmer", IIf(UseDefaultBestimmer, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "UseDefaultQuelle", IIf(UseDefaultQuelle, "1", "0"))
        r.Save34uAppSetting(cAppTitle, cSection, "UseDefaultFlagService", IIf(UseDefaultFlagService, "1", "0"))


        ' If GUID_Equal matches the value to Guid.Empty, an empty string is saved instead;
        ' otherwise the text is saved unchanged. The same rule applies to the two GUIDs below.
        If GUID_Equal(GUID_DefaultBeobachter, Guid.Empty.ToString()) Then
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultBeobachter", "")
        Else
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultBeobachter", GUID_DefaultBeobachter)
        End If

        If GUID_Equal(GUID_DefaultHerkunft, Guid.Empty.ToString()) Then
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultHerkunft", "")
        Else
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultHerkunft", GUID_DefaultHerkunft)
        End If

        If GUID_Equal(GUID_DefaultBestimmer, Guid.Empty.ToString()) Then
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultBestimmer", "")
        Else
            r.Save34uAppSetting(cAppTitle, cSection, "GUID_DefaultBestimmer", GUID_DefaultBestimmer)
        End If


        r.Save34uAppSetting(cAppTitle, cSection, "DefaultQuelle", DefaultQuelle)
        ' This flag is passed as a Boolean, unlike the UseDefault flags above, which are written
        ' as "1" or "0".
        r.Save34uAppSetting(cAppTitle, cSection, "DefaultFlagService", DefaultFlagService)

        r.Save34uAppSetting(cAppTitle, cSection, "PictureExtension", PictureExtension)
        r.Save34uAppSetting(cAppTitle, cSection, "MaxPictureHeight", MaxPictureHeight)
        r.Save34uAppSetting(cAppTitle, cSection, "MaxPictureWidth", MaxPictureWidth)
        r.Save34uAppSetting(cAppTitle, cSection, "ShapeFileField", ShapeInfoField)
        r.Save34uAppSetting(cAppTitle, cSection, "ShapeFilePath", ShapeInfoFilePath)
        ' The enum value is passed to the registry call directly.
        r.Save34uAppSetting(cAppTitle, cSection, "ShapeInfoStdField", ShapeInfoStdField)
        r.Save34uAppSetting(cAppTitle, cSection, "IsSyncFilesInBackground", IIf(IsSyncFilesInBackground, "1", "0"))

        ' Saved through the getter, so the trimmed path is what gets written.
        r.Save34uAppSetting(cAppTitle, cSection, "PicturePath", PicturePath)
        r = Nothing
        ' Runs after every value has been saved, so that the parameters the application re-reads
        ' include the settings just written.
        _App.Parameter.ReadParameters()
    End Sub
End Class
