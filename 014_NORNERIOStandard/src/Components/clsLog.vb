' Reports an application start to a remote SOAP support service. The Shared LogStart needs no
' instance: it checks web reachability through the given or a default proxy, collects user, OS,
' memory, CPU and domain details from clsSystemInfo, and starts an asynchronous send. Creating an
' instance instead replaces the process-wide ServicePointManager certificate callback with
' clsGlobalFunctions.ValidateCertificate, which then applies to every HTTPS connection in the
' process.
Imports NORNERIO.Standard.BaseClasses
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Namespace Components
Public Class clsLog

	Private Function ValidateCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
		Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
	End Function

	Public Shared Function LogStart(Application As String, ApplicationVersion As String, Optional Edition As String = "", Optional Aktiviert As Boolean = True, Optional CDKey As String = "", Optional TimeLeft As Integer = 0, Optional DSAnzahl As Integer = 0, Optional SWID As String = "", Optional Bundesland As String = "", Optional RefVersion As Integer = 0, Optional Proxy As clsProxyProperties = Nothing) As Boolean
		Dim UserName As String = ""
		Dim OSName As String = ""
		Dim ComputerRam As String = ""
		Dim CpuTakt As String = ""
		Dim CPUCount As String = ""
		Dim Domain As String = ""
		Dim CPUID As String = ""

		Dim support As New clsWeb
		Dim si As New clsSystemInfo
		Try
			Dim nw As New clsNetworkInformation(Environment.MachineName)
			If Proxy Is Nothing Then
				Proxy = New clsProxyProperties
			End If
			If clsGlobalFunctions.CheckWebConnection(Proxy, "https://www.google.de") = True Then
				UserName = si.UserName
				OSName = si.OSName
				ComputerRam = si.TotalPhysicalMemory & " (" & si.AvailablePhysicalMemory & " verfügbar)"
				CpuTakt = si.CPUTakt
				CPUCount = si.CPUCount.ToString
				CPUID = si.CPUID
				Domain = si.Domain
				Dim cs = New CreateSupport.Support
				' If setting the proxy or URL throws, the send still goes ahead with whatever
				' settings the service object already holds.
				Try
					cs.Proxy = Proxy.Proxy
					cs.Url = "https://service.vendor.example/CreateSupport_V4.asmx"
				Catch Ex As Exception

				End Try
				' The send is only started, not awaited, so True means the request went out, not
				' that the service received it. Any exception before this point ends in False.
				cs.SendStartLogAsync(Application, "", "", UserName, OSName, ComputerRam, CpuTakt, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion)
				Return True
			End If
		Catch ex As Exception

		End Try
		Return False
	End Function

	Public Sub New()
		ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
	End Sub

End Class

End Namespace
