' Hosts the place-search control in a form that is hidden instead of closed, and passes the chosen
' location on as its own OrtSelect event, with WGS84 x before y.
Imports NORNERIO.Standard.GIS

Public Class frmSearchPlaces

    ' <summary> Anwendungsobjekt</summary>
    Private _App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication

    ' <summary> Ort wurde ausgewählt (WGS84, x before y)</summary>
    Public Event OrtSelect(xWGS84 As Double, yWGS84 As Double)

    ''' <summary> Anwendungsobjekt verteilen</summary>
    Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            ' Setting the application also forwards it to the search control and takes its
            ' KryptonManager, the same steps the constructor performs.
            _App = value
            SearchPlaces.Application = _App
            KryptonManager = _App.System.KryptonManager
        End Set
        Get
            Return _App
        End Get
    End Property

    ' <summary> Schließen des Formulars verbieten</summary>
    Private Sub frmSearchPlaces_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled and the form is hidden, so the same instance can be shown again.
        e.Cancel = True
        Me.Visible = False
        GC.Collect()
    End Sub

    ' <summary> Ort wurde ausgewählt</summary>
    Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect
        Try
            ' Exceptions thrown by subscribers are logged instead of propagating back to the
            ' search control.
            RaiseEvent OrtSelect(xWGS84, yWGS84)
        Catch ex As Exception
            Standard.Components.clsLog.LogError(Reflection.Assembly.GetExecutingAssembly, Reflection.MethodBase.GetCurrentMethod, Reflection.MethodBase.GetCurrentMethod.Name, ex, Standard.Components.clsLog.eLogType.Anwender, "", "")
        End Try
    End Sub

    Public Sub New(Application As BaseClasses.clsApplication)
        MyBase.new
        InitializeComponent()
        _App = Application
        SearchPlaces.Application = _App
        KryptonManager = _App.System.KryptonManager
    End Sub
End Class
