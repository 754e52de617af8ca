' Options page that shows localization settings in five checkboxes and two numeric fields, and
' writes the user's edits back to a settings object. LoadData creates or rebinds that object and
' fills the controls while Laedt is set, so the change handlers ignore these programmatic updates.
' Each handler copies every control of its group into the settings and marks the page as changed.
' Store persists the settings only when a change was marked, then clears the mark. LoadData must
' run first, because the handlers and Store return early while the settings object is Nothing.
Namespace DevEx
Public Class ctlFundpunktverortung
    Private _Options As clsLocalizationSettings = Nothing

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Fundpunktverortung"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As Standard.RessourcenFiles.eIcons32
        Get
            Return CType(3048, Standard.RessourcenFiles.eIcons32)
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Fundpunktverortung
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Application = Application
    End Sub

    Public Overrides Sub LoadData()
        If App Is Nothing Then Return

        If _Options Is Nothing Then
            _Options = New clsLocalizationSettings(App)
        Else
            ' A repeat load keeps the same settings object and only points it at the current App.
            _Options.Application = App
        End If

        Laedt = True
        chkBestaetigung.Checked = _Options.IsConfirmCoordinate
        chkNoCheckWebConnection.Checked = _Options.IsNoCheckWebConnection
        chkAutoHoehe.Checked = _Options.AutoHoehe
        chkAutoOrtsbezeichnung.Checked = _Options.AutoOrtsbezeichnung
        chkOpenMapAfterSetBasisort.Checked = _Options.IsOpenMapAfterSetBasisOrt
        txtMaxKachelAge.Value = CStr(_Options.GMap_MaxKachelAge)
        txtMaxKachelCount.Value = CStr(_Options.GMap_MaxKachelCount)
        Laedt = False
    End Sub

    Public Overrides Sub Store()
        If _Options Is Nothing Then Return
        If Not HasChanged Then Return

        _Options.Store()
        VergissAenderung()
    End Sub

    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        Dim retVal = MyBase.Synonyme()

        ' Dictionary.Add throws if the base result already holds one of these control names as a
        ' key.
        retVal.Add(NameOf(chkAutoHoehe), "Meereshoehe Seehoehe Gelaendehoehe Hoehenmodell")
        retVal.Add(NameOf(chkAutoOrtsbezeichnung), "Reverse Geocoding Ortsname Fundort")
        retVal.Add(NameOf(chkNoCheckWebConnection), "Offline Internet Verbindung Netz")
        retVal.Add(NameOf(txtMaxKachelAge), "Cache Zwischenspeicher Kacheln Alter Tage aufraeumen")
        retVal.Add(NameOf(txtMaxKachelCount), "Cache Zwischenspeicher Kacheln Anzahl Grenze aufraeumen")

        Return retVal
    End Function

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBestaetigung.CheckedChanged, chkAutoOrtsbezeichnung.CheckedChanged, chkAutoHoehe.CheckedChanged, chkOpenMapAfterSetBasisort.CheckedChanged, chkNoCheckWebConnection.CheckedChanged
        If Laedt Then Return
        If _Options Is Nothing Then Return

        MerkeAenderung()
        ' Whichever checkbox fired, all five settings are rewritten from the current checkbox
        ' states.
        _Options.IsConfirmCoordinate = chkBestaetigung.Checked
        _Options.IsNoCheckWebConnection = chkNoCheckWebConnection.Checked
        _Options.AutoHoehe = chkAutoHoehe.Checked
        _Options.AutoOrtsbezeichnung = chkAutoOrtsbezeichnung.Checked
        _Options.IsOpenMapAfterSetBasisOrt = chkOpenMapAfterSetBasisort.Checked
    End Sub

    Private Sub ValueChanged(Sender As Object) Handles txtMaxKachelAge.ValueChanged, txtMaxKachelCount.ValueChanged
        If Laedt Then Return
        If _Options Is Nothing Then Return

        MerkeAenderung()
        ' Both limits are rewritten from their fields, whichever field changed.
        _Options.GMap_MaxKachelAge = Ganzzahl(txtMaxKachelAge.Value)
        _Options.GMap_MaxKachelCount = Ganzzahl(txtMaxKachelCount.Value)
    End Sub

    ''' <summary>
    ''' Falls back to 0 for text that is not an integer, so "30" gives 30 while "abc" or "3.5" gives
    ''' 0.
    ''' </summary>
    Private Shared Function Ganzzahl(Text As String) As Integer
        Dim value As Integer
        If Integer.TryParse(Text, value) Then Return value
        Return 0
    End Function
End Class
End Namespace
