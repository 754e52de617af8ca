Imports System.Net
Imports System.Security.Cryptography.X509Certificates

Public NotInheritable Class clsZertifikatPruefung
	' Prueft die Serverzertifikate der Verbindungen; fuer die eigenen Hosts
	' gelten zusaetzlich strengere Regeln.

	Private Sub New()
	End Sub

	''' <summary>
	''' Only HttpWebRequest and String senders yield a host. Any other sender gives "", which never
	''' counts as an own host, so the stricter own-host rules are skipped.
	''' </summary>
	Private Shared Function GetValidationHost(ByVal sender As Object) As String
		' Zielhost aus dem Sender der Zertifikatspruefung ermitteln
		If sender Is Nothing Then
			Return ""
		ElseIf TypeOf sender Is HttpWebRequest Then
			Dim Anfrage As HttpWebRequest = CType(sender, HttpWebRequest)

			' Address is the URI that actually responded, which can differ from RequestUri after a
			' redirect.
			If Not Anfrage.Address Is Nothing Then
				Return Anfrage.Address.Host
			ElseIf Not Anfrage.RequestUri Is Nothing Then
				Return Anfrage.RequestUri.Host
			Else
				Return ""
			End If
		ElseIf TypeOf sender Is String Then
			Return CStr(sender)
		Else
			Return ""
		End If
	End Function

	Private Shared Function IsOwnHost(ByVal Host As String) As Boolean
		' Ein Host ist ein eigener, wenn er eine der Basisdomaenen oder eine
		' ihrer Unterdomaenen ist.
		If Host Is Nothing Then Return False

		Host = Host.Trim().ToLower().TrimEnd("."c)

		If Host = "" Then Return False

		For Each Basisseite In New String() {"anbieter.example", "plattform.example"}
			If Host = Basisseite Then Return True
			' The dot before the suffix keeps "xanbieter.example" out while "a.anbieter.example"
			' matches.
			If Host.EndsWith("." & Basisseite) Then Return True
		Next

		Return False
	End Function

	''' <summary>
	''' This function either returns True or throws. It never returns False, so every rejection
	''' reaches the caller as an exception.
	''' </summary>
	Public Shared Function ValidateCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
		If certificate Is Nothing Then Throw New ArgumentNullException(NameOf(certificate))

		Dim IstEigenerHost As Boolean = IsOwnHost(GetValidationHost(sender))

		' Jeder Fehler der allgemeinen Pruefung fuehrt zur Ablehnung, z.B.
		' abgelaufenes oder selbst-signiertes Zertifikat
		If sslPolicyErrors <> System.Net.Security.SslPolicyErrors.None Then Throw New Exception("Das Zertifikat ist nicht gültig.")

		' Selbst-signierte Zertifikate werden fuer eigene Hosts verworfen.
		If IstEigenerHost Then
			' A subject equal to the issuer, ignoring case and surrounding spaces, is treated as
			' self-signed.
			If certificate.Subject.Trim().ToLower() = certificate.Issuer.Trim().ToLower() Then
				Throw New Exception("Selbst-signierte Zertifikate sind für diese Anwendung nicht gültig.")
			End If
		End If

		' Die Zertifikatkette muss fehlerfrei auf eine vertrauenswürdige
		' Stammzertifizierungsstelle fuehren.
		If Not chain Is DBNull.Value AndAlso Not chain.ChainStatus Is DBNull.Value Then
			For Each cs In chain.ChainStatus
				If cs.Status = X509ChainStatusFlags.UntrustedRoot Then
					Throw New Exception("Das Zertifikat stammt von einer nicht vertrauenswürdigen Zertifizierungsstelle. Es ist für diese Anwendung nicht gültig.")
				ElseIf cs.Status <> X509ChainStatusFlags.NoError Then
					Throw New Exception("Das Zertifikat konnte nicht geprüft werden. Es ist für diese Anwendung nicht gültig.")
				End If
			Next cs
		End If

		' Ablaufdatum prüfen
		If IsDate(certificate.GetExpirationDateString) Then
			' If the expiry string cannot be parsed as a date, this check is skipped.
			If CDate(certificate.GetExpirationDateString) < Now Then
				Throw New Exception("Das Zertifikat ist nicht mehr gültig.")
			End If
		End If

		' Eigene Hosts nur mit den eigenen Zertifikaten zulassen
		If IstEigenerHost Then
			' These are substring matches on the subject, and the first match accepts. An own host
			' whose certificate matches none of them is rejected, even though all general checks
			' passed.
			If certificate.Subject.Trim().ToLower().Contains("*.anbieter.example".ToLower()) Then Return True
			If certificate.Subject.Trim().ToLower().Contains("*.plattform.example".ToLower()) Then Return True

			If certificate.Subject.Trim().ToLower().Contains("service.anbieter.example".ToLower()) Then Return True
			If certificate.Subject.Trim().ToLower().Contains("service.plattform.example".ToLower()) Then Return True

			If certificate.Subject.Trim().ToLower().Contains("Anbieter GmbH".ToLower()) Then Return True

			' This last subject is accepted only together with the named issuer.
			If certificate.Issuer.Trim().ToLower().Contains("Let's Encrypt".ToLower()) Then
				If certificate.Subject.Trim().ToLower().Contains("maps.plattform.example".ToLower()) Then Return True
			End If

			Throw New Exception("Das Zertifikat ist für diese Anwendung nicht gültig.")
		End If

		' Hosts outside the base domains are accepted once the general checks have passed.
		Return True
	End Function
End Class
