' Holds the key of the record the control edits (location GUID, ID_Art and Jahr) and derives
' cached objects from it: the GUID_Ort_UG and GUID_Ort_TF locations with their clsOrt objects,
' species data and a composite DataKey. Changing any key part first calls Store(False) if a record
' was loaded, then clears _Last_DataKey. Display flags are kept as "1"/"0" form settings through
' _App.NetObjects.Registry, and their setters refresh the buttons and raise BewertungenLoaded.
' Edit rights combine write protection, application rights and the user's FFHMonitoring flag.
' Setting Application reinitialises the control and drops the application-bound caches.
Namespace DevEx
Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " Eigene Eigenschaften"

#Region " Private Eigenschaften"

    ''' <summary>
    ''' Built on first access and then reused; the Application setter sets _FFHKBSItems to Nothing,
    ''' so the next access builds it against the new application.
    ''' </summary>
    Private ReadOnly Property FFHKBSItems As NORNERIO.MultiBaseCS.BaseClasses.clsFFHKBSItems
        Get
            If _FFHKBSItems Is Nothing Then
                _FFHKBSItems = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHKBSItems(Application)
            End If
            Return _FFHKBSItems
        End Get
    End Property

#End Region

#Region " Public Eigenschaften"

    ''' <summary>
    ''' Storing also needs a resolvable UG location, so an empty GUID_Ort_UG blocks storing even
    ''' when CanEdit is True.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            If Ort_UG Is Nothing Then Return False
            Return CanEdit
        End Get
    End Property

    ''' <summary>
    ''' True exactly when Ort_UG resolves, which needs a non-blank GUID_Ort_UG.
    ''' </summary>
    Public ReadOnly Property CanShowOtherData As Boolean
        Get
            Dim R As Boolean = False
            If Ort_UG IsNot Nothing Then R = True
            Return R
        End Get
    End Property

    Public ReadOnly Property CanEdit As Boolean
        Get
            ' IsWriteProtected returns True when _App is Nothing, so this check runs before _App
            ' is used on the next lines.
            If IsWriteProtected Then Return False
            If Not _App.CanEditFileDataBase Then Return False
            If Not _App.User.FFHMonitoring Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property Functions As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
        Get
            Return _App.NetObjects.Functions
        End Get
    End Property

    Public ReadOnly Property DataKey As String
        Get
            ' Returns "" whenever a key part is missing, a zero Jahr or ID_Art, or a blank or
            ' empty GUID. Otherwise, with ID_Art 12 and Jahr 7, the result is "<GUID_Ort>-12-7" in
            ' upper case.
            If Jahr = 0 Then Return ""
            If ID_Art = 0 Then Return ""
            If GUID_Ort.Trim = "" Then Return ""
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, System.Guid.Empty.ToString) Then Return ""
            Return (GUID_Ort & "-" & CStr(ID_Art) & "-" & CStr(Jahr)).Trim.ToUpper
        End Get
    End Property

    Public ReadOnly Property Ort_UG As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Get
            ' The cached clsOrt is rebuilt whenever its GUID differs from the current GUID_Ort_UG,
            ' so a changed location needs no separate invalidation.
            If GUID_Ort_UG.Trim = "" Then Return Nothing
            If _Ort_UG Is Nothing Then
                _Ort_UG = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort_UG, False)
            Else
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Ort_UG.GUID_Ort, GUID_Ort_UG) Then
                    _Ort_UG = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort_UG, False)
                End If
            End If
            Return _Ort_UG
        End Get
    End Property

    Public ReadOnly Property Ort_TF As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Get
            ' Same caching as Ort_UG: rebuilt only when the GUID_Ort_TF value changes.
            If GUID_Ort_TF.Trim = "" Then Return Nothing
            If _Ort_TF Is Nothing Then
                _Ort_TF = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort_TF, False)
            Else
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Ort_TF.GUID_Ort, GUID_Ort_TF) Then
                    _Ort_TF = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort_TF, False)
                End If
            End If
            Return _Ort_TF
        End Get
    End Property

    Public ReadOnly Property Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Get
            If GUID_Ort.Trim = "" Then Return Nothing
            ' When the location is the TF or UG location, the cached object is returned; for any
            ' other GUID a new clsOrt is built on every access.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_TF) Then Return Ort_TF
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_UG) Then Return Ort_UG
            Return New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort, False)
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_UG As String
        Get
            ' Returns "" without an application. The lookup from _GUID_Ort runs once and is cached
            ' until the GUID_Ort setter clears _GUID_Ort_UG. If the lookup itself gives "", it is
            ' repeated on every access.
            If _App Is Nothing Then Return ""
            If _GUID_Ort_UG = "" Then _GUID_Ort_UG = Functions.GetGUID_Ort_UG(_App, _GUID_Ort)
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort_UG)
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_TF As String
        Get
            ' Same lazy lookup and caching as GUID_Ort_UG, cleared by the GUID_Ort setter.
            If _App Is Nothing Then Return ""
            If _GUID_Ort_TF = "" Then _GUID_Ort_TF = Functions.GetGUID_Ort_TF(_App, _GUID_Ort)
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort_TF)
        End Get
    End Property

    Public ReadOnly Property ArtData As NORNERIO.MultiBaseCS.BaseClasses.clsArtData
        Get
            ' The cached species data is fetched again whenever its ID_Art no longer matches
            ' _ID_Art.
            If _ArtData Is Nothing Then
                _ArtData = _App.NetObjects.ArtData.ArtData(_ID_Art)
            Else
                If _ArtData.ID_Art <> _ID_Art Then
                    _ArtData = _App.NetObjects.ArtData.ArtData(_ID_Art)
                End If
            End If
            Return _ArtData
        End Get
    End Property
#End Region

#End Region

#Region " Eigene Properites"

#Region " Public Properites"

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Nothing is ignored and the previous application stays. _IsInit is reset before
            ' InitControl runs. The caches are cleared after it returns, so they are rebuilt
            ' against the new application on next access.
            If value Is Nothing Then Exit Property
            _IsInit = False
            _App = value
            InitControl()

            _FFHKBSItems = Nothing
            _Ort_UG = Nothing
            _Ort_TF = Nothing
        End Set
    End Property

    Public Property IsShowOrtsdaten As Boolean
        Get
            ' The stored value is "1" or "0" with "1" as default, so the flag reads True with no
            ' application or no saved setting.
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", "1"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            ' An unchanged value exits early, so no setting is written, no refresh happens and no
            ' event is raised.
            If IsShowOrtsdaten = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", CStr(IIf(value, "1", "0")))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowParameterInfos As Boolean
        Get
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "1"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowParameterInfos = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CStr(IIf(value, "1", "0")))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            ' The explicit flag wins. Otherwise the data period that Functions derives from Jahr
            ' decides when there is no UG location or the UG location is IsFFHUG. A UG location
            ' that is not IsFFHUG is never protected by period.
            If _App Is Nothing Then Return True
            If _IsWriteProtected Then Return True
            If Ort_UG Is Nothing Then
                Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            Else
                If Ort_UG.IsFFHUG Then
                    Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
            ' Open edits in both grids are cancelled before the buttons refresh, so no edit
            ' survives a change of protection.
            DataGrid_Bewertungen.BearbeitungAbbrechen()
            DataGrid_Gesamtbewertung.BearbeitungAbbrechen()
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowEmptyParameters As Boolean
        Get
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", "1"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowEmptyParameters = value Then Exit Property
            ' Unlike IsShowOrtsdaten, this setter also calls Store(True) between the button
            ' refresh and the event.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", CStr(IIf(value, "1", "0")))
            RefreshButtons()
            Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowZusatzinfos As Boolean
        Get
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", "1"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowZusatzinfos = value Then Exit Property
            ' Like IsShowEmptyParameters, this setter also calls Store(True) before raising
            ' BewertungenLoaded.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", CStr(IIf(value, "1", "0")))
            RefreshButtons()
            Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowGesamtbewertungen As Boolean
        Get
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", "1"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowGesamtbewertungen = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", CStr(IIf(value, "1", "0")))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            ' Without edit rights the new value is dropped silently.
            If Not CanEdit Then Exit Property
            _GUID_Beobachter = value
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' GUID_Equal is used instead of a plain string compare, so differently formatted forms
            ' of the same GUID do not count as a change.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(value, _GUID_Ort) Then Exit Property
            ' Store runs before the fields change so it still works with the old key. It only runs
            ' when a record has been loaded, marked by a non-blank _Last_DataKey.
            If _Last_DataKey.Trim <> "" Then Store(False)

            _GUID_Ort = value
            ' Clearing the cached parent GUIDs forces GUID_Ort_TF and GUID_Ort_UG to look them up
            ' again for the new location.
            _GUID_Ort_TF = ""
            _GUID_Ort_UG = ""
            _Last_DataKey = ""
        End Set
    End Property

    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            If _ID_Art = value Then Exit Property
            ' Pending data is stored under the old ID_Art before the key changes, and the cleared
            ' _Last_DataKey marks that no record is loaded.
            If _Last_DataKey.Trim <> "" Then Store(False)

            _ID_Art = value
            _Last_DataKey = ""
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            If _Jahr = value Then Exit Property

            ' Same order as the other key setters: store under the old Jahr, then switch, then
            ' clear _Last_DataKey.
            If _Last_DataKey.Trim <> "" Then Store(False)
            _Jahr = value
            _Last_DataKey = ""
        End Set
    End Property

#End Region

#End Region

End Class
End Namespace
