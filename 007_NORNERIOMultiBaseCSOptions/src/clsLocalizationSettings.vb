' Holds the map and localisation options, read from two stores and written back to both. Settings
' for the current application title live under the "LocalizationSettings" registry section and the
' "PMF" section, plus three values in the database parameter table. Loading runs when the object
' is constructed and again whenever Application is assigned. The registry is read first, then the
' database. Callers change the properties or the ArcReader file list and then call Store, which
' writes both stores in the same order. Every load and store swallows exceptions and reports
' failure only through its Boolean result.
Imports Microsoft.Win32
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The three constants supply the fixed COM class, interface and event identifiers that COM clients
''' bind to, so they must stay unchanged once registered.
''' </summary>
<ComClass(clsLocalizationSettings.ClassId, clsLocalizationSettings.InterfaceId, clsLocalizationSettings.EventsId)> _
Public Class clsLocalizationSettings
    Public Const ClassId = "A0DFEBFA-DB77-4244-A11D-E60A10906BB0"
    Public Const InterfaceId = "7653134C-5BA7-408D-9086-38A2ABAED23B"
    Public Const EventsId = "6E9149FE-21A4-44C9-BBF7-4C5D477C0F01"
    '***************************************************
    Private Const cSection As String = "LocalizationSettings"
    '***************************************************
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _MapType As eMapTypes = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes.GMap
    ''' <summary>
    ''' Keyed by the upper-cased path with the path as given stored as the value; any collection put
    ''' here must follow that keying for AddArcReaderFile, RemoveArcReaderFile and the load-time
    ''' duplicate check to find entries.
    ''' </summary>
    Private _PMF_ArcReaderFiles As Collection = New Collection
    Private _Images_MapDir As String = ""
    Private _Images_SaveOptionMapParams As eSaveOptionMapParams = clsEnums.eSaveOptionMapParams.eRegisty
    Private _Images_MapParamFile As String = ""
    Private _Images_IsReadMapSubDir As Boolean = False
    ''' <summary>
    ''' Default used until the registry supplies a value.
    ''' </summary>
    Private _Images_MaxLoadedImages As Integer = 4
    Private _IsConfirmCoordinate As Boolean = True
    Private _IsNoCheckWebConnection As Boolean = False
    ''' <summary>
    ''' Zero is both the initial value and the value ReadFromDataBase falls back to when the stored
    ''' parameter is not numeric.
    ''' </summary>
    Private _GMap_MaxKachelAge As Integer = 0
    Private _GMap_MaxKachelCount As Integer = 0
    Private _AutoOrtsbezeichnung As Boolean = True
    Private _AutoHoehe As Boolean = True

    Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            'Return the current value
            Return _App
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Assigning an application reloads every setting, replacing any unsaved property
            ' changes made before.
            _App = Value
            LoadData()
        End Set
    End Property

    Property MapType() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes
        Get
            MapType = _MapType
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes)
            _MapType = Value
        End Set
    End Property

    Property PMF_ArcReaderFiles() As Collection
        Get
            PMF_ArcReaderFiles = _PMF_ArcReaderFiles
        End Get
        Set(ByVal Value As Collection)
            _PMF_ArcReaderFiles = Value
        End Set
    End Property

    ''' <summary>
    ''' Duplicates are detected on the upper-cased path, so "c:\a.pmf" after "C:\A.PMF" returns
    ''' False. Blank or whitespace-only names are rejected, but the key itself is not trimmed.
    ''' </summary>
    Function AddArcReaderFile(ByVal sFile As String) As Boolean
        If _PMF_ArcReaderFiles.Contains(sFile.ToUpper) = False And sFile.Trim <> "" Then
            _PMF_ArcReaderFiles.Add(sFile, sFile.ToUpper)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks up the same upper-cased key that AddArcReaderFile used, so removal ignores case;
    ''' returns False when nothing was found.
    ''' </summary>
    Function RemoveArcReaderFile(ByVal sFile As String) As Boolean
        If _PMF_ArcReaderFiles.Contains(sFile.ToUpper) = True And sFile.Trim <> "" Then
            _PMF_ArcReaderFiles.Remove(sFile.ToUpper)
            Return True
        End If
        Return False
    End Function
    Property Images_MapDir() As String
        Get
            Images_MapDir = _Images_MapDir
        End Get
        Set(ByVal Value As String)
            _Images_MapDir = Value
        End Set
    End Property
    Property Images_MapParamFile() As String
        Get
            Images_MapParamFile = _Images_MapParamFile
        End Get
        Set(ByVal Value As String)
            _Images_MapParamFile = Value
        End Set
    End Property
    Property Images_MaxLoadedImages() As Integer
        Get
            Images_MaxLoadedImages = _Images_MaxLoadedImages
        End Get
        Set(ByVal Value As Integer)
            _Images_MaxLoadedImages = Value
        End Set
    End Property
    Property Images_SaveOptionMapParams() As eSaveOptionMapParams
        Get
            Images_SaveOptionMapParams = _Images_SaveOptionMapParams
        End Get
        Set(ByVal Value As eSaveOptionMapParams)
            _Images_SaveOptionMapParams = Value
        End Set
    End Property
    Property Images_IsReadMapSubDir() As Boolean
        Get
            Images_IsReadMapSubDir = _Images_IsReadMapSubDir
        End Get
        Set(ByVal Value As Boolean)
            _Images_IsReadMapSubDir = Value
        End Set
    End Property
    Property IsConfirmCoordinate() As Boolean
        Get
            IsConfirmCoordinate = _IsConfirmCoordinate
        End Get
        Set(ByVal Value As Boolean)
            _IsConfirmCoordinate = Value
        End Set
    End Property
    Property IsNoCheckWebConnection() As Boolean
        Get
            IsNoCheckWebConnection = _IsNoCheckWebConnection
        End Get
        Set(ByVal Value As Boolean)
            _IsNoCheckWebConnection = Value
        End Set
    End Property
    Property AutoHoehe() As Boolean
        Get
            AutoHoehe = _AutoHoehe
        End Get
        Set(ByVal Value As Boolean)
            _AutoHoehe = Value
        End Set
    End Property
    Property AutoOrtsbezeichnung() As Boolean
        Get
            AutoOrtsbezeichnung = _AutoOrtsbezeichnung
        End Get
        Set(ByVal Value As Boolean)
            _AutoOrtsbezeichnung = Value
        End Set
    End Property

    Property GMap_MaxKachelAge() As Integer
        Get
            GMap_MaxKachelAge = _GMap_MaxKachelAge
        End Get
        Set(ByVal Value As Integer)
            _GMap_MaxKachelAge = Value
        End Set
    End Property

    Property GMap_MaxKachelCount() As Integer
        Get
            GMap_MaxKachelCount = _GMap_MaxKachelCount
        End Get
        Set(ByVal Value As Integer)
            _GMap_MaxKachelCount = Value
        End Set
    End Property
    Private Function LoadData() As Boolean
        '
        Dim blnResult As Boolean = True
        '
        Try
            ' And (not AndAlso) makes ReadFromDatabase run even when the registry read failed, and
            ' the result is True only if both succeeded.
            blnResult = blnResult And ReadFromRegistry()
            blnResult = blnResult And ReadFromDataBase()
            '
            Return blnResult
            '
        Catch ex As System.Exception
            ' The constructor and the Application setter ignore this result, so a failed load
            ' leaves the earlier or default values in place.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns False without touching the three database-backed properties when there is no
    ''' application or no open connection.
    ''' </summary>
    Private Function ReadFromDataBase() As Boolean
        '
        Try
            '
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            '
            IsNoCheckWebConnection = False
            ' Only the exact text "1" after trimming and lower-casing sets the flag; "0", empty or
            ' any other text leaves it False.
            If _App.Database.Parameter.GetParameter(eParameter.App_Legend_NoCheckWebConnection).Trim.ToLower = "1" Then
                IsNoCheckWebConnection = True
            End If
            GMap_MaxKachelAge = 0
            ' The value is reset to 0 first, so a padded " 30 " becomes 30 while "abc" leaves 0.
            ' Each parameter is fetched twice, once for the check and once for the conversion.
            If IsNumeric(_App.Database.Parameter.GetParameter(eParameter.App_GoogleMaps_MaxKachelAge).Trim) = True Then
                GMap_MaxKachelAge = CInt(_App.Database.Parameter.GetParameter(eParameter.App_GoogleMaps_MaxKachelAge).Trim)
            End If
            GMap_MaxKachelCount = 0
            If IsNumeric(_App.Database.Parameter.GetParameter(eParameter.App_GoogleMaps_MaxKachelCount).Trim) = True Then
                GMap_MaxKachelCount = CInt(_App.Database.Parameter.GetParameter(eParameter.App_GoogleMaps_MaxKachelCount).Trim)
            End If

            '
            Return True
            '
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Each registry read passes the property's current value as its last argument. The returned
    ''' value is implicitly converted to the property's type, so an entry that cannot be converted
    ''' throws and ends the whole read with False.
    ''' </summary>
    Private Function ReadFromRegistry() As Boolean
        '
        Dim strAppData(,) As String = New String(0, 0) {}
        Dim strFileName As String = ""
        Dim k As Integer
        Dim ex As Exception
        '
        Try
            '
            If _App Is Nothing Then Return False
            '
            MapType = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MapType", CStr(MapType))
            Images_MapDir = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MapDir", Images_MapDir)
            Images_SaveOptionMapParams = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SaveOptionMapParams", CStr(Images_SaveOptionMapParams))
            Images_MaxLoadedImages = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MaxLoadedMapImages", Images_MaxLoadedImages)
            Images_MapParamFile = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MapParamFile", Images_MapParamFile)
            Images_IsReadMapSubDir = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsReadMapSubDir", Images_IsReadMapSubDir)
            IsConfirmCoordinate = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsConfirmCoordinate", IsConfirmCoordinate)
            AutoHoehe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AutoHoehe", AutoHoehe)
            AutoOrtsbezeichnung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AutoOrtsbezeichnung", AutoOrtsbezeichnung)
            '
            _PMF_ArcReaderFiles.Clear()
            ' Each row of the returned two-dimensional array is a key/value pair. When the PMF
            ' section has no entries the result is not an array, the loop is skipped and the list
            ' stays empty after the clear above.
            strAppData = GetAllSettings(_App.Version.AppTitle, "PMF")
            If IsArray(strAppData) = True Then
                For k = strAppData.GetLowerBound(0) To strAppData.GetUpperBound(0)
                    ' Column 1 holds the stored file name; the numeric key in column 0 is ignored,
                    ' so list order follows the order the entries are returned.
                    strFileName = strAppData(k, 1)
                    If strFileName <> "" Then
                        ' Same upper-cased keying as AddArcReaderFile, so a name stored twice with
                        ' different case loads once.
                        If _PMF_ArcReaderFiles.Contains(strFileName.ToUpper) = False Then
                            _PMF_ArcReaderFiles.Add(strFileName, strFileName.ToUpper)
                        End If
                    End If
                Next k
            End If
            '
            Return True
            '
        Catch ex2 As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The registry is written before the connection check, so those values are saved even when the
    ''' method then returns False for a missing database connection.
    ''' </summary>
    Function Store() As Boolean
        '
        Dim strAppData As String = ""
        Dim lResult As Integer = 0
        Dim k As Integer
        '
        Try
            '
            If _App Is Nothing Then Return False

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MapType", CInt(MapType))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MapDir", Images_MapDir)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SaveOptionMapParams", CStr(Images_SaveOptionMapParams))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MapParamFile", Images_MapParamFile)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsReadMapSubDir", CStr(Images_IsReadMapSubDir))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsConfirmCoordinate", IsConfirmCoordinate)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MaxLoadedMapImages", CStr(Images_MaxLoadedImages))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AutoOrtsbezeichnung", AutoOrtsbezeichnung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AutoHoehe", AutoHoehe)
            '
            If GetAllSettings(_App.Version.AppTitle, "PMF") IsNot Nothing Then
                ' The whole PMF section is removed before rewriting, so files removed from the
                ' list do not survive under stale keys.
                DeleteSetting(_App.Version.AppTitle, "PMF")
            End If
            ' Collection indices start at 1, so the files are saved under keys "1" to "n" in list
            ' order.
            For k = 1 To _PMF_ArcReaderFiles.Count
                SaveSetting(_App.Version.AppTitle, "PMF", CStr(k), _PMF_ArcReaderFiles.Item(k))
            Next k
            '
            '
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            '
            If IsNoCheckWebConnection = True Then
                ' Stored as "1"/"0" to match the "1" test in ReadFromDataBase.
                _App.Database.Parameter.SetParameter(eParameter.App_Legend_NoCheckWebConnection, "1")
            Else
                _App.Database.Parameter.SetParameter(eParameter.App_Legend_NoCheckWebConnection, "0")
            End If
            _App.Database.Parameter.SetParameter(eParameter.App_GoogleMaps_MaxKachelAge, CStr(GMap_MaxKachelAge))
            _App.Database.Parameter.SetParameter(eParameter.App_GoogleMaps_MaxKachelCount, CStr(GMap_MaxKachelCount))
            '
            Return True
            '
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads immediately; the load result is discarded, so construction succeeds even when both
    ''' stores are unreachable.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        '
        _App = Application
        LoadData()
        '
    End Sub

End Class
