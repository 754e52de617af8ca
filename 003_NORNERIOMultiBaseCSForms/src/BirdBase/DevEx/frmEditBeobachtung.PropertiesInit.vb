' Edit form for a single BirdBase Beobachtung record, holding the record, the form's state flags
' and pending location changes. Search forms and the map are shared with other code through the
' application's object registry. Other helper objects are created lazily on first use. The
' constructor builds the UI and then assigns Application, which triggers Init. Init wires the
' child panels once per Application assignment. RefreshForm then reloads data and defers the
' height capture until queued messages have run.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.DevEx.clsContextMenu

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.BirdBase
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Namespace BirdBase.DevEx
Partial Public Class frmEditBeobachtung

    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Public Property IsWriteProtected As Boolean = False
    Public Property Beringung As clsBirdBaseBeobachtung = Nothing

#Region "Inhaltshöhe wird aufgezeichnet"
    ''' <summary>
    ''' Asks each of the six content panels to report its content height, inside one
    ''' BeginUpdate/EndUpdate pair so the main layout is recalculated once. Bemerkung, Aliasliste
    ''' and Verweise are not included.
    ''' </summary>
    Private Sub UebernehmeHoehen()

        If _App Is Nothing Then Return

        LayoutMain.BeginUpdate()

        Allgemein.MeldeInhaltshoehe()
        Ortsdaten.MeldeInhaltshoehe()
        Artangaben.MeldeInhaltshoehe()
        Statusangaben.MeldeInhaltshoehe()
        Biometrie.MeldeInhaltshoehe()
        Sonderkennzeichen.MeldeInhaltshoehe()

        LayoutMain.EndUpdate()

    End Sub
#End Region

#Region "Hilfsobjekte"
    ''' <summary>
    ''' Creates the search form on first access and stores it in the application registry, so every
    ''' later caller gets that same instance. Requires _App to be set.
    ''' </summary>
    Private ReadOnly Property SearchRegionen As frmSearchRegion
        Get
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.frmSearchRegion) Then
                Dim Form As New frmSearchRegion(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchRegion, Form)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchRegion), frmSearchRegion)
        End Get
    End Property
#End Region


    Public Property IsUseZentraleAsBeobachter As Boolean
        Get
            Return _ZentraleAsBeobachter
        End Get
        Set(Value As Boolean)
            ' An unchanged value returns early, so the Allgemein tables are not cleared and
            ' reloaded needlessly.
            If Value = _ZentraleAsBeobachter Then Return

            _ZentraleAsBeobachter = Value

            Allgemein.IsZentraleAlsBeobachter = _ZentraleAsBeobachter
            ' Cached tables are cleared before RefreshData so the reload reflects the new mode
            ' rather than old cached rows.
            Allgemein.ClearDataTables()
            Allgemein.RefreshData()

            RefreshButtons()
        End Set
    End Property

#Region "Standard-Objekte"

#End Region

#Region "Beobachtung"
    Private _ZentraleAsBeobachter As Boolean = False
    ''' <summary>
    ''' Guards Init against running twice; the Application setter resets it to force a fresh
    ''' initialisation.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' True only while RefreshForm is reloading.
    ''' </summary>
    Private _LoadInProgress As Boolean = False

#Region "Newdata"
    ''' <summary>
    ''' Pending location values that override the record's own. An empty GUID or zero coordinates
    ''' means "no change". All are cleared whenever Beobachtung is assigned.
    ''' </summary>
    Private _NewGUID_Ort As String = ""
    Private _NewPoint_X As Double = 0
    Private _NewPoint_Y As Double = 0
    Private _NewVector_Meter As Integer = 0
    Private _NewVector_Grad As Integer = 0
#End Region

#End Region

#Region "Application"
    Public Property Application As clsApplication
        Set(InValue As clsApplication)
            ' Nothing is ignored and keeps the previous application. Any non-null value, even the
            ' same one, re-runs Init.
            If InValue Is Nothing Then Exit Property
            _App = InValue

            _IsInit = False
            Init()
        End Set
        Get
            Return _App
        End Get
    End Property
#End Region

#Region "Datenquellen"
    Public Property Beobachtung As clsBirdBaseBeobachtung
        Set(InValue As clsBirdBaseBeobachtung)
            _Beobachtung = InValue
            ' Discards pending location data so edits made for the previous record do not carry
            ' over to the new one.
            ClearNewData()
        End Set
        Get
            Return _Beobachtung
        End Get
    End Property
#End Region

#Region "enthaltene Seiten"

    Private ReadOnly Property Valid_Point As NetTopologySuite.Geometries.Point
        Get
            ' Only when both coordinates are zero is the record's point used; a pending point of
            ' exactly 0,0 counts as no change. With X = 0 and Y = 5, a new point (0, 5) is
            ' created.
            If _NewPoint_X = 0 And _NewPoint_Y = 0 Then
                Return Beobachtung.Point
            Else
                Return _App.NetObjects.CreatePoint(_NewPoint_X, _NewPoint_Y)
            End If
        End Get
    End Property
    Private ReadOnly Property Valid_Ort As clsOrt
        Get
            ' The built clsOrt is cached in _NewOrt and rebuilt only when the pending GUID differs
            ' from the cached one, so repeated reads do not reload the location.
            If GUID_Empty(_NewGUID_Ort) Then
                Return Beobachtung.Ort
            Else
                If _NewOrt Is Nothing Then
                    _NewOrt = New clsOrt(_App, _NewGUID_Ort, False)
                Else
                    If Not GUID_Equal(_NewOrt.GUID_Ort, _NewGUID_Ort) Then
                        _NewOrt = New clsOrt(_App, _NewGUID_Ort, False)
                    End If
                End If
                Return _NewOrt
            End If
        End Get
    End Property
    Private ReadOnly Property CheckBeobachtung As clsCheckBirdBaseBeobachtung
        Get
            ' Created once per form on first use; the same lazy pattern applies to FunctionsUpdate
            ' and Functions.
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
            ' False as soon as Zentrale, Ringserie or Ringnummer is blank. True only when all
            ' three are filled and GUID_Daten is empty. For example, "X", "Y", "123" with an empty
            ' GUID gives True; the same values with a GUID give False.
            If Beobachtung.Zentrale.Trim = "" Then Return False
            If Beobachtung.Ringserie.Trim = "" Then Return False
            If Beobachtung.Ringnummer.Trim = "" Then Return False
            If GUID_Empty(Beobachtung.GUID_Daten) Then Return True

            Return False
        End Get
    End Property


    Private ReadOnly Property CanEditKoordinaten As Boolean
        Get
            ' Coordinates are editable only if the form is writable and the Ortsdaten panel has
            ' not locked them.
            If Not CanEdit Then Return False
            If Ortsdaten.IsKoordinatenGesperrt Then Return False
            Return True
        End Get
    End Property
    Private ReadOnly Property CanEdit As Boolean
        Get
            Return Not IsWriteProtected
        End Get
    End Property

#End Region

#Region "Menü weiter/Abbrechen oder nur OK"
    Private _MenuHelferWeiter As New clsContextMenu()
#End Region

#Region "Allgemein"
    Private _MenuHelferAllgemein As New clsContextMenu()
#End Region

#Region "Ort"
    Private _MenuHelferOrt As New clsContextMenu()
    Private WithEvents _ContextMenu_Ort As DXPopupMenu = Nothing
    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            ' Cached in a field after the first lookup and shared through the registry.
            If _frmSearchOrte Is Nothing Then
                If Not _App.Objects.Exists(clsApplication_Objects.eObjects.frmSearchOrte) Then
                    Dim Form As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchOrte, Form)
                End If
                _frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchOrte), frmSearchOrte)
            End If
            ' These settings are re-applied on every access, so the returned instance is always
            ' limited to location types 28 and 29, single selection and this form's registry name.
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
#End Region

#Region "Menue_AddNestverweise"
    Private _MenuHelferAddNestverweis As New clsContextMenu()
    Private WithEvents _ContextMenu_AddNestverweis As DXPopupMenu = Nothing

#End Region

#Region "Menue_SelectNestverweise"
    Private _MenuHelferSelectNestverweis As New clsContextMenu()
    Private WithEvents _ContextMenu_SelectNestverweis As DXPopupMenu = Nothing

#End Region

#Region "Menue_Info_AddNestverweise"
    Private _MenuHelferAddNestverweisInfo As New clsContextMenu()
#End Region

#Region "Menue_AddNestverweise"
    Private _MenuHelferNestverweis As New clsContextMenu()

#End Region

#Region "Kartenfunktionen"
    Private ReadOnly Property Map As clsMap
        Get
            ' The raster value length and Application are set only when the map is first created
            ' here; an instance already in the registry is returned as it is.
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.clsMap) Then
                Dim NewMap As New clsMap()
                With NewMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                _App.Objects.AddObject(clsApplication_Objects.eObjects.clsMap, NewMap)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.clsMap), clsMap)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' InitializeComponent must come first because the panels and bars used below are created
    ''' there. Assigning Application last starts Init.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()

        ctlBirdBase.KartenVerdichten(New ctlBase() {Allgemein, Ortsdaten, Artangaben, Statusangaben, Biometrie, Sonderkennzeichen})
        BuildBars()

        Me.Application = Application
    End Sub

#Region "Initialisierung des Formulars"
    Public Sub Init()
        ' The early returns leave _IsInit False, so a later call can initialise once the
        ' application and its connection are available.
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return
        If _IsInit Then Return

        ' Restores the saved window position and size, falling back to 1000 x 600, centred on the
        ' screen.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1000, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        ' Runs before the Verweise block, which reads the context menu fields.
        CreateContextMenu()

        With Allgemein
            .Application = _App
            .IsShowKartenknoepfe = False
            .IsShowBeobachterknoepfe = True
            .IsShowMenu = True
        End With

        With Artangaben
            .Application = _App
            .IsShowMenu = False
        End With

        Biometrie.Application = _App
        With Ortsdaten
            .Application = _App
            .IsShowOrtBearbeiten = False
            .IsShowBearbeitungsknoepfe = True
            .IsShowMenu = True
        End With
        Statusangaben.Application = _App
        Sonderkennzeichen.Application = _App
        With Bemerkung
            .Application = _App
            .IsShowBearbeitungsstatus = True
            .Ueberschrift = "Bemerkung / Bearbeitungsstatus"
        End With

        With Aliasliste
            .Ansicht = BirdBase_Alias.eAnsicht.Bearbeitungsdialog
            .Application = _App
        End With

        With Verweise
            .Ansicht = BirdBase_Verweise.eAnsicht.Bearbeitungsdialog
            .Application = _App
            .MenueAnlegen = _ContextMenu_AddNestverweis
            .MenueInfo = _ContextMenu_AddNestverweisInfo
            .MenueAuswahl = _ContextMenu_SelectNestverweis
            .Listenmenue = _ContextMenu_Nestverweis
        End With

        ' Set only after every panel has been wired, so an exception above leaves the form
        ' uninitialised.
        _IsInit = True

    End Sub
    ''' <summary>
    ''' Requires Beobachtung to be set. Alias and reference lists are reset before ReloadData so
    ''' they are rebuilt from the current record.
    ''' </summary>
    Public Sub RefreshForm(Optional RefreshCombos As Boolean = False)

        _LoadInProgress = True

        Beobachtung.ResetAlias()
        Beobachtung.ResetVerweise()


        ReloadData(RefreshCombos)

        RefreshButtons()
        RefreshHeaders()

        Allgemein.Focus()

        _LoadInProgress = False

        ' Posted through BeginInvoke so the heights are taken after the reloaded content has been
        ' laid out. It is skipped while the window has no handle.
        If IsHandleCreated Then BeginInvoke(New Action(AddressOf UebernehmeHoehen))
    End Sub

    ''' <summary>
    ''' Public entry to the height capture, run synchronously rather than deferred as in
    ''' RefreshForm.
    ''' </summary>
    Public Sub UebernehmeHoehenFuerPruefung()
        UebernehmeHoehen()
    End Sub

#End Region

End Class
End Namespace
