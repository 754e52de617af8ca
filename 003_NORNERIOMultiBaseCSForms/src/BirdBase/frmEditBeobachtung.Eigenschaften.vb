' Property layer of the observation edit form. It exposes the edited observation and application
' context, lazily creates helper objects, and works out effective location values from pending
' edits. Search dialogs and the map are stored in the application's object registry, so one
' instance is created and then reused. The place-search dialog has its filters reapplied on every
' access. Valid_Point and Valid_Ort fall back to the observation's own values until new
' coordinates or a new place GUID are set.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Parts"
#End Region

#Region "Eigenschaften"
    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property
    Public Property Beringung As clsBirdBaseBeobachtung
        Get
            Return _Beringung
        End Get
        Set(ByVal value As clsBirdBaseBeobachtung)
            _Beringung = value
        End Set
    End Property
    Private ReadOnly Property SearchRegionen As UserControls.frmSearchRegion
        Get
            ' The dialog is created only when the registry has no entry yet; every later access
            ' through the same application returns that stored instance.
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchRegion) Then

                Dim oForm As New UserControls.frmSearchRegion(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchRegion, oForm)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchRegion), frmSearchRegion)
        End Get
    End Property
    Public Property IsUseZentraleAsBeobachter As Boolean
        Get
            Return _ZentraleAsBeobachter
        End Get
        Set(ByVal value As Boolean)
            ' Returning early on an unchanged value skips rechecking the observer combo and
            ' refreshing the buttons.
            If value = _ZentraleAsBeobachter Then Exit Property
            _ZentraleAsBeobachter = value
            ' After the flag changes, the observer combo is rechecked against the observation's
            ' observer GUID, and then the buttons are refreshed.
            CheckCombo(txtBeringer, Beobachtung.GUID_Beobachter)
            RefreshButtons()
        End Set
    End Property
#End Region

    Private ReadOnly Property Valid_Point As NetTopologySuite.Geometries.Point
        Get
            ' Both coordinates at zero mean no new point. For example, X=0 and Y=0 return the
            ' observation's point, while X=0 and Y=5 build a new point at (0,5).
            If _NewPoint_X = 0 And _NewPoint_Y = 0 Then Return Beobachtung.Point

            Return _App.NetObjects.CreatePoint(_NewPoint_X, _NewPoint_Y)
        End Get
    End Property
    Private ReadOnly Property Valid_Ort As clsOrt
        Get
            ' An empty pending place GUID means no new place was chosen, so the observation's own
            ' place is used.
            If GUID_Empty(_NewGUID_Ort) Then Return Beobachtung.Ort
            ' The cached place is reused only while its GUID matches the pending GUID; otherwise
            ' it is loaded again for the new GUID.
            If _NewOrt Is Nothing Then
                _NewOrt = New clsOrt(_App, _NewGUID_Ort, False)
            Else
                If Not GUID_Equal(_NewOrt.GUID_Ort, _NewGUID_Ort) Then
                    _NewOrt = New clsOrt(_App, _NewGUID_Ort, False)
                End If
            End If

            Return _NewOrt
        End Get
    End Property


    Private ReadOnly Property CheckBeobachtung As clsCheckBirdBaseBeobachtung
        Get
            ' The checker is created on first use and then kept for the form's lifetime.
            If _CheckBeobachtung Is Nothing Then _CheckBeobachtung = New clsCheckBirdBaseBeobachtung(_App)
            Return _CheckBeobachtung
        End Get
    End Property

    Private ReadOnly Property FunctionsUpdate As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If _FunctionsUpdate Is Nothing Then _FunctionsUpdate = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            Return _FunctionsUpdate
        End Get
    End Property
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property
    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            ' An observation counts as new only when centre, ring series and ring number are all
            ' non-blank and the data GUID is empty. A blank ring number, for example, gives False
            ' even without a data GUID.
            If Beobachtung.Zentrale.Trim = "" Then Return False
            If Beobachtung.Ringserie.Trim = "" Then Return False
            If Beobachtung.Ringnummer.Trim = "" Then Return False
            If GUID_Empty(Beobachtung.GUID_Daten) Then Return True

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This property is declared without a type. Coordinates are editable only when the form is not
    ''' write-protected and the lock button is in any state other than Unchecked.
    ''' </summary>
    Private ReadOnly Property CanEditKoordinaten
        Get
            If CanEdit = False Then Return False
            If cmdCoordsLocked.Checked = ButtonCheckState.Unchecked Then Return False
            Return True
        End Get
    End Property
    Private ReadOnly Property CanEdit
        Get
            Return Not _IsWriteProtected
        End Get
    End Property
    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            ' The registry lookup runs once; after that, the form-level field holds the dialog.
            If _frmSearchOrte Is Nothing Then
                If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) Then
                    Dim tform As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, tform)
                End If
                _frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)
            End If
            ' The dialog instance is shared through the registry, so these settings are reapplied
            ' on every access rather than only at creation.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = True
                .Include_Ortstypen = True

                .Include_ID_Ortstypen_Set("28,29")
                .Filter_ID_Ortstypen_Set("28,29")
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
            End With
            Return _frmSearchOrte
        End Get
    End Property
    Private ReadOnly Property Map As UserControls.clsMap
        Get
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.Map) Then

                ' The raster value length is set only when the map is first created; later
                ' retrievals return the stored map as it is.
                Dim oMap As New clsMap

                With oMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With

                _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, oMap)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
        End Get
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so the current application and its initialization stay in place.
            If value Is Nothing Then Return
            _App = value
            ' The init flag is cleared before calling Init, so initialization runs again for the
            ' new application.
            _IsInit = False
            Init()
        End Set
    End Property
    Public Property Beobachtung() As clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(ByVal value As clsBirdBaseBeobachtung)
            _Beobachtung = value

            ' ClearNewData runs after the new observation is stored.
            ClearNewData()
        End Set
    End Property
End Class
End Namespace
