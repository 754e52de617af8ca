' The service executable that hosts MBCSService (no host is in the code): StartService on start,
' StopService on stop, the version of the service's assembly.
Public Class MBCS_Service
    Inherits System.ServiceProcess.ServiceBase

    Private ReadOnly _Service As New NORNERIO.MultiBaseCS.Interfaces.MBCSService

    Public Sub New()
        ServiceName = "MBCS_Service"
        With GetType(NORNERIO.MultiBaseCS.Interfaces.MBCSService).Assembly.GetName.Version
            _Service.Version_Major = .Major
            _Service.Version_Minor = .Minor
            _Service.Version_Build = .Build
        End With
    End Sub

    Protected Overrides Sub OnStart(args() As String)
        _Service.StartService()
    End Sub

    Protected Overrides Sub OnStop()
        _Service.StopService()
    End Sub

    Public Shared Sub Main()
        Run(New MBCS_Service)
    End Sub

End Class
