' Wraps an inner BirdBase_Details control and passes its display mode, observation data, map bar
' visibility and refresh requests straight through to it, so callers talk only to this outer
' control. The application object is the one value also kept here, in _App, and it is handed on to
' the inner control when set.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Namespace BirdBase
    Public Class ctlBirdBaseDetails
        Public Sub New()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

        End Sub


        ''' <summary>
        ''' Every property below except Application and hWnd holds no state of its own and reads and
        ''' writes the inner control directly.
        ''' </summary>
        Public Property DisplayMode As NORNERIO.MultiBaseCS.UserControls.BirdBase_Details.eDisplayMode
            Get
                Return BirdBase_Details.DisplayMode
            End Get
            Set(value As NORNERIO.MultiBaseCS.UserControls.BirdBase_Details.eDisplayMode)
                BirdBase_Details.DisplayMode = value
            End Set
        End Property
        Public Property Beobachtungen As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtungen
            Get
                Return BirdBase_Details.Beobachtungen
            End Get
            Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtungen)
                BirdBase_Details.Beobachtungen = value
            End Set
        End Property
        Public Property Wiederfund As clsBirdBaseBeobachtung
            Get
                Return BirdBase_Details.Wiederfund
            End Get
            Set(value As clsBirdBaseBeobachtung)
                BirdBase_Details.Wiederfund = value
            End Set
        End Property
        Public ReadOnly Property LoadingInProgress As Boolean
            Get
                Return BirdBase_Details.LoadingInProgress
            End Get
        End Property
        ''' <summary>
        ''' Overloads gives this class its own Application member, which callers of
        ''' ctlBirdBaseDetails reach instead of any inherited member of the same name.
        ''' </summary>
        Public Overloads Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
            Get
                Return _App
            End Get
            Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
                ' Assigning Nothing is ignored, so both _App and the inner control keep the
                ' previous application.
                If (value Is Nothing) Then Return
                _App = value
                BirdBase_Details.Application = _App
            End Set
        End Property
        Private _App As clsApplication = Nothing
        Public ReadOnly Property hWnd As Integer
            Get
                ' Reading Handle makes WinForms create the window handle if it does not exist yet,
                ' and CInt turns the IntPtr into an Integer.
                Return CInt(Me.Handle)
            End Get
        End Property

        Public Property GMap_ToolBarVisible As Boolean
            Get
                Return BirdBase_Details.GMap_ToolBarVisible
            End Get
            Set(value As Boolean)
                BirdBase_Details.GMap_ToolBarVisible = value
            End Set
        End Property
        Public Property GMap_StatusBarVisible As Boolean
            Get
                Return BirdBase_Details.GMap_StatusBarVisible
            End Get
            Set(value As Boolean)
                BirdBase_Details.GMap_StatusBarVisible = value
            End Set
        End Property
        ''' <summary>
        ''' The ReloadData flag is passed on unchanged and defaults to False.
        ''' </summary>
        Public Sub RefreshData(Optional ReloadData As Boolean = False)
            BirdBase_Details.RefreshData(ReloadData)
        End Sub
    End Class
End Namespace
