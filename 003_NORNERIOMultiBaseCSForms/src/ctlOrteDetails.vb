Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>
''' Wrapper around Gebiete_Details. Most properties pass straight through to it.
''' </summary>
Public Class ctlOrteDetails

    Private Const cRegistryName = "Forms.ctlOrteDetails"

    ''' <summary>
    ''' The getter returns this field, not the inner control's value, so it stays Nothing until a
    ''' non-null application is set.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' GUID des Ortes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Ort() As String
        Get
            Return Gebiete_Details.GUID_Ort
        End Get
    End Property

    ''' <summary>
    ''' Anwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored. The previous application stays on this control and on
            ' Gebiete_Details, so it cannot be cleared this way.
            If value Is Nothing Then Exit Property

            _App = value

            Gebiete_Details.Application = _App
        End Set
    End Property

    ''' <summary>
    ''' Hwnd des Controls
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property hWnd() As Integer
        Get
            ' Reading Handle creates the window handle if it does not exist yet.
            Return CInt(Handle)
        End Get
    End Property

    ''' <summary>
    ''' Automatischen Timer stoppen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Timer_Stop() As Boolean
        Get
            Return Gebiete_Details.Timer_Stop
        End Get
        Set(value As Boolean)
            Gebiete_Details.Timer_Stop = value
        End Set
    End Property

    ''' <summary>
    ''' ToolBar des Kartenfensters anzeigen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GMap_ToolBarVisible As Boolean
        Get
            Return Gebiete_Details.GMap_ToolBarVisible
        End Get
        Set(value As Boolean)
            Gebiete_Details.GMap_ToolBarVisible = value
        End Set
    End Property

    ''' <summary>
    ''' StatusBar des Kartenfensters anzeigen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GMap_StatusBarVisible As Boolean
        Get
            Return Gebiete_Details.GMap_StatusBarVisible
        End Get
        Set(value As Boolean)
            Gebiete_Details.GMap_StatusBarVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Registry
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RegistryType As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details.eRegistryType
        Get
            Return Gebiete_Details.RegistryType
        End Get
        Set(value As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details.eRegistryType)
            Gebiete_Details.RegistryType = value
        End Set
    End Property

    ''' <summary>
    ''' Daten laden
    ''' </summary>
    ''' <param name="GUID_Ort"></param>
    ''' <remarks></remarks>
    Public Sub LoadData(GUID_Ort As String)
        ' The GUID is passed unchanged. GUID_Ort reads the current value back from
        ' Gebiete_Details.
        Gebiete_Details.SetGUID_Ort(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Daten löschen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        Gebiete_Details.Clear()
    End Sub

End Class
