' Holds the state of the FFH_Bewertungen control: the record it shows, which is set by place GUID,
' species ID and year, and the rules for whether that record can be edited. Changing any of those
' three keys first calls Store(False) while the old key is still in place, then clears
' _Last_DataKey. The UG and TF places come from _GUID_Ort through Functions, and both the GUIDs
' and the clsOrt objects are cached until the key or the application changes. The display switches
' are saved in the registry, and each setter refreshes the buttons and raises BewertungenLoaded.
' Application must be set first, because most members return defaults or stop early while _App is
' Nothing.
Imports PrintControl.FilePrinter
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.DataGridColumns
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing.Printing
Imports NORNERIO.Standard.PDF
Imports DevExpress.Pdf
Imports DevExpress.XtraBars.ViewInfo
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraRichEdit.Model
Imports System.ComponentModel

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    Private WithEvents _FormInfo As frmShowMsg

#Region "Events"
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event AddFFHBeobachtung As AddFFHBeobachtungEventHandler
    Public Event AddBeibeobachtung As AddBeibeobachtungEventHandler 'für Programm. der aufruft
    Public Event BewertungenLoaded As BewertungenLoadedEventHandler

#End Region 'Events

#Region "Properties"
    ''' <summary>
    ''' Created on first access. The Application setter sets it back to Nothing, so the next read
    ''' builds it again for the new application.
    ''' </summary>
    Private ReadOnly Property FFHKBSItems As clsFFHKBSItems
        Get
            If _FFHKBSItems Is Nothing Then _FFHKBSItems = New clsFFHKBSItems(Me.Application)
            Return _FFHKBSItems
        End Get
    End Property

    ''' <summary>
    ''' A record can only be stored when a UG place resolves and CanEdit allows editing.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            If Ort_UG Is Nothing Then Return False
            Return CanEdit
        End Get
    End Property

    ''' <summary>
    ''' True exactly when Ort_UG resolves to an object, which means GUID_Ort_UG is not blank.
    ''' </summary>
    Public ReadOnly Property CanShowOtherData As Boolean
        Get
            Dim aReturn As Boolean = False

            If Ort_UG Is Nothing = False Then aReturn = True

            Return aReturn
        End Get
    End Property

    ''' <summary>
    ''' When _App is Nothing, IsWriteProtected returns True, so the _App checks below are never
    ''' reached without an application.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            If Me.IsWriteProtected Then Return False
            If _App.CanEditFileDataBase = False Then Return False
            If _App.User.FFHMonitoring = False Then Return False

            Return True
        End Get
    End Property

    Public ReadOnly Property Functions As BaseClasses.clsFunctions
        Get
            Return _App.NetObjects.Functions
        End Get
    End Property

    ''' <summary>
    ''' Returns "" until the year, species and a non-empty place GUID are all set. Example: GUID_Ort
    ''' "ab-cd", ID_Art 7 and Jahr J give "AB-CD-7-J".
    ''' </summary>
    Public ReadOnly Property DataKey As String
        Get
            If Jahr = 0 Then Return ""
            If ID_Art = 0 Then Return ""

            If GUID_Ort.Trim = "" Then Return ""

            If GUID_Equal(GUID_Ort, System.Guid.Empty.ToString) Then Return ""

            Return (GUID_Ort & "-" & ID_Art & "-" & Jahr).Trim.ToUpper
        End Get
    End Property

    Public ReadOnly Property Ort_UG As clsOrt
        Get
            ' A blank UG GUID means there is no UG place, and the cache is left as it is.
            If GUID_Ort_UG.Trim = "" Then Return Nothing

            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False) 'auch gelöschten Ort holen
            Else
                ' The cached object is replaced when GUID_Ort_UG now points to a different place.
                If GUID_Equal(_Ort_UG.GUID_Ort, GUID_Ort_UG) = False Then _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
            End If

            Return _Ort_UG
        End Get
    End Property

    Public ReadOnly Property Ort_TF As clsOrt
        Get
            If GUID_Ort_TF.Trim = "" Then Return Nothing

            If _Ort_TF Is Nothing Then
                _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False) 'auch gelöschten Ort holen
            Else
                ' Same cache check as for the UG place: the object is rebuilt when GUID_Ort_TF no
                ' longer matches.
                If GUID_Equal(_Ort_TF.GUID_Ort, GUID_Ort_TF) = False Then _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False)
            End If

            Return _Ort_TF
        End Get
    End Property

    Public ReadOnly Property Ort As clsOrt
        Get
            If GUID_Ort.Trim = "" Then Return Nothing

            ' Returns the cached TF or UG object when the place is one of them. Any other place
            ' gets a new clsOrt on every read, and that object is not cached.
            If GUID_Equal(GUID_Ort, Me.GUID_Ort_TF) Then
                Return Me.Ort_TF
            ElseIf GUID_Equal(GUID_Ort, Me.GUID_Ort_UG) Then
                Return Me.Ort_UG
            Else
                Return New clsOrt(_App, GUID_Ort, False) 'noch notwendig?
            End If
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_UG As String
        Get
            If _App Is Nothing Then Return ""

            ' The lookup runs only while the cached value is empty. If the lookup also returns "",
            ' it is repeated on every read. The GUID_Ort setter clears the cache.
            If _GUID_Ort_UG = "" Then _GUID_Ort_UG = Functions.GetGUID_Ort_UG(_App, _GUID_Ort)

            Return FormatGUID_Std(_GUID_Ort_UG)
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_TF As String
        Get
            If _App Is Nothing Then Return ""

            ' Same lazy lookup as for UG, and it is also reset by the GUID_Ort setter.
            If _GUID_Ort_TF = "" Then _GUID_Ort_TF = Functions.GetGUID_Ort_TF(_App, _GUID_Ort)

            Return FormatGUID_Std(_GUID_Ort_TF)
        End Get
    End Property

    Public ReadOnly Property ArtData As clsArtData
        Get
            If _ArtData Is Nothing Then
                _ArtData = _App.NetObjects.ArtData.ArtData(_ID_Art)
            Else
                ' Parsed as (_ArtData.ID_Art = _ID_Art) = False, so the data is reloaded only when
                ' the cached species differs from _ID_Art.
                If _ArtData.ID_Art = _ID_Art = False Then _ArtData = _App.NetObjects.ArtData.ArtData(_ID_Art)
            End If

            Return _ArtData
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer and from IntelliSense. Assigning Nothing is ignored.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property

            ' Marked as not initialised before InitControl runs. The caches are dropped
            ' afterwards, so later reads rebuild them from the new application.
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
            If _App Is Nothing Then Return True

            ' Read from the registry under the application title and cRegistryName. "1" is the
            ' default when nothing has been saved yet.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", "1")
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            ' Returns early when the value is unchanged, so nothing is saved, refreshed or raised
            ' again.
            If Me.IsShowOrtsdaten = value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", IIf(value, "1", "0"))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowParameterInfos As Boolean
        Get
            If _App Is Nothing Then Return True

            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "1")
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If Me.IsShowParameterInfos = value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", IIf(value, "1", "0"))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' Write protected when there is no application or when it was set explicitly. Otherwise, when
    ''' there is no UG place or the UG place is an FFH UG, the decision falls to whether the FFH
    ''' data period for Jahr is enabled. Any other UG place is never protected.
    ''' </summary>
    Public Property IsWriteProtected As Boolean
        Get
            If _App Is Nothing Then Return True
            If _IsWriteProtected Then Return True

            If Ort_UG Is Nothing Then
                Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            Else
                If Ort_UG.IsFFHUG Then
                    Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
                End If
            End If

            Return False
        End Get
        Set(value As Boolean)
            ' Unlike the display switches, this setter always runs its steps, even when the value
            ' is unchanged.
            _IsWriteProtected = value

            ' Pending cell edits are cancelled first, so EndEdit does not commit them into the
            ' grids.
            If Me.DataGrid_Bewertungen.IsCurrentCellInEditMode Then Me.DataGrid_Bewertungen.CancelEdit()
            If Me.DataGrid_Gesamtbewertung.IsCurrentCellInEditMode Then Me.DataGrid_Gesamtbewertung.CancelEdit()

            Me.DataGrid_Bewertungen.EndEdit()
            Me.DataGrid_Gesamtbewertung.EndEdit()

            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set

    End Property

    Public Property IsShowEmptyParameters As Boolean
        Get
            If _App Is Nothing Then Return True

            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", "1")
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If Me.IsShowEmptyParameters = value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", IIf(value, "1", "0"))
            RefreshButtons()
            ' Unlike the other display switches, this one and IsShowZusatzinfos also call
            ' Store(True) before raising BewertungenLoaded.
            Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowZusatzinfos As Boolean
        Get
            If _App Is Nothing Then Return True

            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", "1")
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If Me.IsShowZusatzinfos = value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", IIf(value, "1", "0"))
            RefreshButtons()
            Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property IsShowGesamtbewertungen As Boolean
        Get
            If _App Is Nothing Then Return True

            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", "1")
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If Me.IsShowGesamtbewertungen = value Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", IIf(value, "1", "0"))
            RefreshButtons()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            ' When editing is not allowed, the assignment is dropped without any message.
            If Me.CanEdit = False Then Exit Property

            _GUID_Beobachter = value
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' Assigning the same GUID, compared with GUID_Equal, changes nothing.
            If GUID_Equal(value, _GUID_Ort) Then Exit Property

            If _Last_DataKey.Trim <> "" Then
                ' Runs before _GUID_Ort changes, so it uses the old key. It runs only if a record
                ' has been loaded since the last key change.
                Store(False)
            End If

            _GUID_Ort = value
            ' The derived GUIDs are emptied so that the next read of GUID_Ort_TF or GUID_Ort_UG
            ' looks them up again for the new place.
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

            ' Same order as in GUID_Ort: the old record is stored before the species changes, and
            ' then the loaded key is cleared.
            If _Last_DataKey.Trim <> "" Then
                Store(False)
            End If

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

            ' Same order for the year: Store(False) sees the old year, and then _Last_DataKey is
            ' cleared.
            If _Last_DataKey.Trim <> "" Then
                Store(False)
            End If

            _Jahr = value
            _Last_DataKey = ""
        End Set
    End Property

#End Region 'Properties
End Class
