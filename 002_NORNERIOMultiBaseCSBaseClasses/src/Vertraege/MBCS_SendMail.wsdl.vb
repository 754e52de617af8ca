Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_SendMail.asmx' at https://service.vendor.example/MBCS_SendMail.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_SendMail

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_SendMail.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_SendMail.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/MBCS_SendMail.asmx", "https://service.vendor.example/MBCS_SendMail.asmx", New clsSoapOperation() {
			New clsSoapOperation("SendMail", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("From_Adress", GetType(String)),
				New clsSoapParameter("From_DisplayName", GetType(String)),
				New clsSoapParameter("To_Adress", GetType(String)),
				New clsSoapParameter("Subject", GetType(String)),
				New clsSoapParameter("Body", GetType(String))}),
			New clsSoapOperation("SendMailExtended", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("From_Adress", GetType(String)),
				New clsSoapParameter("From_DisplayName", GetType(String)),
				New clsSoapParameter("To_Adresses", GetType(String())),
				New clsSoapParameter("Cc_Adresses", GetType(String())),
				New clsSoapParameter("Bcc_Adresses", GetType(String())),
				New clsSoapParameter("Subject", GetType(String)),
				New clsSoapParameter("Body", GetType(String)),
				New clsSoapParameter("Attachments_FileNames", GetType(String())),
				New clsSoapParameter("Attachments_Data", GetType(Byte()()))})})

#End Region


#Region "   Konstruktor"

		''' <summary>
		''' Privater Konstruktor zur Verhinderung der Instanzierung dieser statischen Klasse.
		''' </summary>
		Private Sub New()
		End Sub

#End Region

	End Class
End Namespace
