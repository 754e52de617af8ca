' Wraps an inner BatBase_Details control inside a ctlBase so that host forms can use it as a
' single control. Nearly every property and method is a one-line pass-through, either to
' BatBase_Details itself or to its filter area, which the private Filter property returns. Setting
' Application stores the application object and runs Init. Init hands the object to the inner
' control and fills the filter combos once a database connection exists. The inner control's
' SetNewFilter and SortModusChanged events are raised again on this control, so hosts only need to
' subscribe here.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Controls.DevEx

Imports DevExpress.XtraSplashScreen

Namespace BatBase.DevEx
''' <summary>
''' Komplettes UserControl BatBase_Details in einem <see cref="ctlBase"/>.  <br/>
''' Es kann als normaler Ersatz für <see cref="BatBase_Details"/> in Fremdanwendungen benutzt werden.
''' </summary>
''' <remarks>Data Binding und GUI der Filter-/Datenauswahl erfolgen innerhalb dieser Klasse.<br/>
''' Diese Klasse stellt ausserdem die Routinen des <see cref="BatBase_Details"/> via Wrapper zur Verfügung.
''' <example>Beispiel
''' Public WithEvents ctlDetails As ctlBatBaseDetails
'''
''' Private Sub ctl_Detailinfo_SetNewFilter() <br/>
'''	    Debug.Print("ctlDetails.SetNewFilter ... (Club)")<br/>
'''	    Me.Cursor = Cursors.WaitCursor<br/>
'''	    ctlLoad(ctlDetails)<br/>
'''	    Me.Cursor = Cursors.Default<br/>
''' End Sub<br/>
''' </example>
''' </remarks>
Partial Public Class ctlBatBaseDetails
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Re-raised when the inner BatBase_Details raises SetNewFilter, so the host can reload its
    ''' data.
    ''' </summary>
    Public Delegate Sub SetNewFilterEventHandler()
    Public Event SetNewFilter As SetNewFilterEventHandler

    ''' <summary>
    ''' Re-raised when the inner control reports a change of sort mode.
    ''' </summary>
    Public Delegate Sub SortModusChangedEventHandler()
    Public Event SortModusChanged As SortModusChangedEventHandler

    ''' <summary>
    ''' Holds the last non-Nothing value given to Application; Init reads it.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Call InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Returns the inner control's Filterbereich on every call, so the filter and sort properties
    ''' below always act on whatever filter area the inner control exposes at that moment.
    ''' </summary>
    Private ReadOnly Property Filter As BatBase_Filter
        Get
            Filter = BatBase_Details.Filterbereich
        End Get
    End Property

    Public ReadOnly Property Ringnummer As String
        Get
            Ringnummer = BatBase_Details.Ringnummer
        End Get
    End Property
    Public ReadOnly Property GUID_Daten As String
        Get
            GUID_Daten = BatBase_Details.GUID_Daten
        End Get
    End Property

    Public Property IsShowFilter As Boolean
        Get
            IsShowFilter = BatBase_Details.IsShowFilter
        End Get
        Set
            BatBase_Details.IsShowFilter = Value
        End Set
    End Property

    Public Property IsShowDetails As Boolean
        Get
            IsShowDetails = BatBase_Details.IsShowDetails
        End Get
        Set
            BatBase_Details.IsShowDetails = Value
        End Set
    End Property

    Public Property IsShowErrors As Boolean
        Get
            IsShowErrors = BatBase_Details.IsShowErrors
        End Get
        Set
            BatBase_Details.IsShowErrors = Value
        End Set
    End Property

    Public Property IsShowMap As Boolean
        Get
            IsShowMap = BatBase_Details.IsShowMap
        End Get
        Set
            BatBase_Details.IsShowMap = Value
        End Set
    End Property

    Public ReadOnly Property LoadingInProgress As Boolean
        Get
            LoadingInProgress = BatBase_Details.LoadingInProgress
        End Get
    End Property

    ''' <summary>
    ''' Unlike the IsShow properties, this one and the Sort and Filter properties further down go
    ''' through the filter area rather than through BatBase_Details directly.
    ''' </summary>
    Public Property ArtDisplayModus As eArtDisplayModus
        Get
            ArtDisplayModus = Filter.ArtDisplayModus
        End Get
        Set(Value As eArtDisplayModus)
            Filter.ArtDisplayModus = Value
        End Set
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Application = _App
        End Get
        Set
            ' Assigning Nothing is ignored: the old application object is kept and Init does not
            ' run again.
            If Value Is Nothing Then Exit Property
            _App = Value

            ' Each non-Nothing assignment runs Init again, so the combos are refilled every time
            ' the application object is replaced.
            Call Init()
        End Set
    End Property

    ''' <summary>
    ''' Converts the control's window handle to Integer for callers that expect a plain number
    ''' instead of an IntPtr.
    ''' </summary>
    Public ReadOnly Property hWnd As Integer
        Get
            hWnd = CInt(Handle)
        End Get
    End Property

    Public Property Map_ToolBarVisible As Boolean
        Get
            Map_ToolBarVisible = BatBase_Details.Map_ToolBarVisible
        End Get
        Set(ByVal Value As Boolean)
            BatBase_Details.Map_ToolBarVisible = Value
        End Set
    End Property
    Public Property Map_StatusBarVisible As Boolean
        Get
            Map_StatusBarVisible = BatBase_Details.Map_StatusBarVisible
        End Get
        Set(ByVal Value As Boolean)
            BatBase_Details.Map_StatusBarVisible = Value
        End Set
    End Property

    Public Property Sort_Modus As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseSortModus
        Get
            Sort_Modus = Filter.Sort_Modus
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseSortModus)
            Filter.Sort_Modus = Value
        End Set
    End Property
    Public Property Filter_Modus As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseFilterModus
        Get
            Filter_Modus = Filter.Filter_Modus
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseFilterModus)
            Filter.Filter_Modus = Value
        End Set
    End Property
    Public Property Filter_Enabled As Boolean
        Get
            Filter_Enabled = Filter.Filter_Enabled
        End Get
        Set(ByVal Value As Boolean)
            Filter.Filter_Enabled = Value
        End Set
    End Property
    Public Property Filter_ID_Art As Integer
        Get
            Filter_ID_Art = Filter.Filter_ID_Art
        End Get
        Set(ByVal Value As Integer)
            Filter.Filter_ID_Art = Value
        End Set
    End Property
    Public Property Filter_GUID_Ort As String
        Get
            Filter_GUID_Ort = Filter.Filter_GUID_Ort
        End Get
        Set(ByVal Value As String)
            Filter.Filter_GUID_Ort = Value
        End Set
    End Property
    Public Property Filter_GUID_Beobachter As String
        Get
            Filter_GUID_Beobachter = Filter.Filter_GUID_Beobachter
        End Get
        Set(ByVal Value As String)
            Filter.Filter_GUID_Beobachter = Value
        End Set
    End Property

    ''' <summary>
    ''' Expects Application to have been assigned first, because _App itself is dereferenced here
    ''' without a null check; only its Database member is guarded.
    ''' </summary>
    Public Sub Init()
        BatBase_Details.Application = _App
        ' The null-conditional operator makes the test true both when Database is Nothing and when
        ' it has no OLEDB connection. In either case the combos are left unfilled, while the inner
        ' control still receives the application object.
        If _App.Database?.OLEDBConnection Is Nothing Then Exit Sub
        Call Filter.FillCombos()
    End Sub

    ''' <summary>
    ''' Public way to refill the filter combos, for example after the data behind them has changed,
    ''' without running Init again.
    ''' </summary>
    Public Sub FillCombos()
        Call Filter.FillCombos()
    End Sub
    Public Sub LoadData(Beobachtungen As NORNERIO.MultiBaseCS.BaseClasses.clsBatBaseBeobachtungen, GUID_Daten As String)
        Call BatBase_Details.LoadData(Beobachtungen, GUID_Daten)
    End Sub
    ''' <summary>
    ''' Forwards to the inner control's Clear with the argument fixed to True; callers of this
    ''' wrapper cannot pass any other value.
    ''' </summary>
    Public Sub Clear()
        Call BatBase_Details.Clear(True)
    End Sub
    Public Sub ClosePopups()
        Call Filter.ClosePopups()
    End Sub
    Public Sub DisableFilter()
        Call Filter.DisableFilter()
    End Sub
    Public Sub ClearFilter()
        Call Filter.ClearFilter()

    End Sub

    ''' <summary>
    ''' Relays the inner event without arguments, matching the parameterless
    ''' SetNewFilterEventHandler delegate.
    ''' </summary>
    Private Sub BatBase_Details_SetNewFilter() Handles BatBase_Details.SetNewFilter
        RaiseEvent SetNewFilter()
    End Sub

    Private Sub BatBase_Details_SortModusChanged() Handles BatBase_Details.SortModusChanged
        RaiseEvent SortModusChanged()
    End Sub

    ''' <summary>
    ''' Closes the filter's popups whenever this control loses focus, so they do not stay open after
    ''' the user moves to another control.
    ''' </summary>
    Private Sub ctlBatBaseDetails_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        ClosePopups()
    End Sub

End Class
End Namespace
