' Holds the state of an assessment-editing control for one location GUID, LRT id and year, and
' derives from it the parent locations, the edit and store permissions and a data key. Location
' objects and parent GUIDs are resolved lazily and cached; the key setters drop these caches when
' their value changes. Before switching to another location, LRT or year, the key setters call
' Store(False) if a data key was loaded, then clear _Last_DataKey. Display options are kept as
' form settings in the registry, and their setters refresh the buttons and raise BewertungenLoaded
' so the data is loaded again.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls

Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the class can bind to the menus and the
    ''' info form with Handles clauses.
    ''' </summary>
    Private WithEvents _ContextMenu_Map As DXPopupMenu
    Private WithEvents _ContextMenu_Edit As DXPopupMenu
    Private WithEvents _FormInfo As NORNERIO.Standard.Components.Forms.DevEx.frmShowMsg

#Region "Events"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the backing dictionary as it is, with no lazy creation, unlike FFHKBSLRTItems below.
    ''' </summary>
    Private ReadOnly Property IDs_LRTArten() As Dictionary(Of Integer, List(Of Integer))
        Get
            Return _IDs_LRTArten
        End Get
    End Property

    Private ReadOnly Property FFHKBSLRTItems() As clsFFHKBSLRTItems
        Get
            ' Built on first use from the current Application; the Application setter resets it so
            ' the next access rebuilds it for the new application.
            If _FFHKBSLRTItems Is Nothing Then
                _FFHKBSLRTItems = New clsFFHKBSLRTItems(Application)
            End If
            Return _FFHKBSLRTItems
        End Get
    End Property

    ''' <summary>
    ''' Storing needs a resolvable parent UG location on top of CanEdit, so it is False whenever
    ''' GUID_Ort_UG is empty.
    ''' </summary>
    Public ReadOnly Property CanStore() As Boolean
        Get
            If Ort_UG Is Nothing Then
                Return False
            Else
                Return CanEdit
            End If
        End Get
    End Property
    Public ReadOnly Property CanShowOtherData() As Boolean
        Get
            Dim ReturnValue = False

            If Ort_UG IsNot Nothing Then ReturnValue = True

            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The order of checks matters: without _App, IsWriteProtected returns True, so
    ''' _App.CanEditFileDataBase and _App.User are never read on a Nothing application.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            If IsWriteProtected Then
                Return False
            ElseIf _App.CanEditFileDataBase = False Then
                Return False
            ElseIf _App.User.FFHMonitoring = False Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key is empty unless year, LRT id and a non-empty location GUID are all set; for example
    ''' GUID g, ID_LRT 12 and Jahr 2018 give g &amp; "-12-2018", trimmed and upper-cased.
    ''' </summary>
    Public ReadOnly Property DataKey() As String
        Get
            If Jahr = 0 Then Return ""
            If ID_LRT = 0 Then Return ""
            If GUID_Ort.Trim = "" Then Return ""
            ' A GUID equal to Guid.Empty counts as no location, compared through GUID_Equal rather
            ' than as a plain string.
            If clsGlobalFunctions.GUID_Equal(GUID_Ort, System.Guid.Empty.ToString) Then Return ""

            Return (GUID_Ort & "-" & ID_LRT & "-" & Jahr).Trim.ToUpper
        End Get
    End Property
    Public ReadOnly Property Ort_UG() As clsOrt
        Get
            If GUID_Ort_UG.Trim = "" Then Return Nothing

            ' The cached object is reused until GUID_Ort_UG changes, which happens when GUID_Ort
            ' is set to another location.
            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
            Else
                ' The cached location is rebuilt if its GUID no longer matches the current parent
                ' GUID.
                If Not clsGlobalFunctions.GUID_Equal(_Ort_UG.GUID_Ort, GUID_Ort_UG) Then _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
            End If

            Return _Ort_UG
        End Get
    End Property
    Public ReadOnly Property Ort_TF() As clsOrt
        Get
            If GUID_Ort_TF.Trim = "" Then Return Nothing

            If _Ort_TF Is Nothing Then
                _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False)
            Else
                If Not clsGlobalFunctions.GUID_Equal(_Ort_TF.GUID_Ort, GUID_Ort_TF) Then _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False)
            End If

            Return _Ort_TF
        End Get
    End Property
    ''' <summary>
    ''' Reuses the cached TF or UG object when GUID_Ort is one of them; any other location gets a
    ''' new, uncached clsOrt on every call.
    ''' </summary>
    Public ReadOnly Property Ort() As clsOrt
        Get
            If GUID_Ort.Trim = "" Then Return Nothing

            If clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_TF) Then
                Return Ort_TF
            ElseIf clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_UG) Then
                Return Ort_UG
            Else
                Return New clsOrt(_App, GUID_Ort, False)
            End If
        End Get
    End Property
    Public ReadOnly Property GUID_Ort_UG() As String
        Get
            If _App Is Nothing Then Return ""

            ' Looked up once and cached; the GUID_Ort setter resets the cache to "" to force a new
            ' lookup. A lookup that returns "" is repeated on each access.
            If _GUID_Ort_UG = "" Then
                _GUID_Ort_UG = _App.NetObjects.Functions.GetGUID_Ort_UG(_App, _GUID_Ort)
            End If

            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort_UG)
        End Get
    End Property
    Public ReadOnly Property GUID_Ort_TF() As String
        Get
            If _App Is Nothing Then Return ""

            If _GUID_Ort_TF = "" Then
                _GUID_Ort_TF = _App.NetObjects.Functions.GetGUID_Ort_TF(_App, _GUID_Ort)
            End If

            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort_TF)
        End Get
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the control keeps its previous application.
            If value Is Nothing Then Exit Property

            ' _IsInit is cleared before InitControl runs for the new application.
            _IsInit = False

            _App = value

            InitControl()

            ' Cached objects are dropped after InitControl, so their next access rebuilds them
            ' against the new application.
            _FFHKBSLRTItems = Nothing
            _Ort_UG = Nothing
            _Ort_TF = Nothing
        End Set
    End Property
    Public Property IsShowOrtsdaten() As Boolean
        Get
            If _App Is Nothing Then Return True

            ' Missing settings default to "1", so the option reads True; without an application it
            ' is also True.
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", "1"))
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Exit Property
            ' Compares with the stored value first, so setting the same value neither writes the
            ' registry nor reloads the data.
            If IsShowOrtsdaten = Value Then Exit Property

            ' Stored as "1" or "0" so that CBool in the getter reads it back.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    Public Property IsShowParameterInfos() As Boolean
        Get
            If _App Is Nothing Then Return True

            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "1"))
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowParameterInfos = Value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    ''' <summary>
    ''' Without an application or with the explicit flag set, the data is protected. Otherwise
    ''' protection follows whether the data period containing Jahr is enabled; this applies when no
    ''' parent UG resolves or it is an FFH UG, and other UG locations are never protected.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean
        Get
            If _App Is Nothing Then Return True
            If _IsWriteProtected Then Return True

            If Ort_UG Is Nothing Then
                Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            ElseIf Ort_UG.IsFFHUG Then
                Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            Else
                Return False
            End If
        End Get
        Set(Value As Boolean)
            _IsWriteProtected = Value

            ' Pending edits in both grids are cancelled before the buttons refresh and the data
            ' reloads under the new protection.
            DataGrid_Bewertungen.BearbeitungAbbrechen()
            DataGrid_Gesamtbewertung.BearbeitungAbbrechen()

            RefreshButtons()

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    Public Property IsShowEmptyParameters() As Boolean
        Get
            If _App Is Nothing Then Return True

            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", "1"))
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowEmptyParameters = Value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", CStr(IIf(Value, "1", "0")))

            RefreshButtons()
            ' Unlike the other display options, this one also stores the current data with
            ' Store(True) before reloading.
            Store(True)

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    Public Property IsShowZusatzinfos() As Boolean
        Get
            If _App Is Nothing Then Return True

            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", "1"))
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowZusatzinfos = Value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", CStr(IIf(Value, "1", "0")))

            RefreshButtons()
            ' Stores the current data with Store(True) before the reload, as IsShowEmptyParameters
            ' does.
            Store(True)

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    Public Property IsShowGesamtbewertungen() As Boolean
        Get
            If _App Is Nothing Then Return True

            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", "1"))
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowGesamtbewertungen = Value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            '#Daten neu laden
            RaiseEvent BewertungenLoaded()
        End Set
    End Property
    Public Property GUID_Beobachter() As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            ' The value is silently dropped when CanEdit is False, so the observer cannot change
            ' on protected data.
            If CanEdit = True Then _GUID_Beobachter = value
        End Set
    End Property
    Public Property GUID_Ort() As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' Only a real change of location stores the previously loaded data, and only if a data
            ' key was recorded.
            If clsGlobalFunctions.GUID_Equal(value, _GUID_Ort) = False Then
                If _Last_DataKey.Trim <> "" Then Store(False)

                _GUID_Ort = value
                ' Clearing both parent GUIDs makes GUID_Ort_TF and GUID_Ort_UG look them up again
                ' for the new location.
                _GUID_Ort_TF = ""
                _GUID_Ort_UG = ""

                _Last_DataKey = ""
            End If
        End Set
    End Property
    Public Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(Value As Integer)
            ' As with the location, the old LRT data is stored before the id changes and the
            ' recorded key is cleared.
            If _ID_LRT <> Value Then
                If _Last_DataKey.Trim <> "" Then Store(False)

                _ID_LRT = Value

                _Last_DataKey = ""
            End If
        End Set
    End Property
    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(Value As Integer)
            ' The year is first moved to the end year of its FFH data period, so two years that
            ' map to the same period end leave _Jahr unchanged and trigger no store.
            If Application IsNot Nothing Then Value = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Value)

            If _Jahr <> Value Then
                If _Last_DataKey.Trim <> "" Then Store(False)

                _Jahr = Value

                _Last_DataKey = ""
            End If
        End Set
    End Property

#End Region
End Class
End Namespace
