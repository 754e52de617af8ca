Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_User_Account.asmx' at https://service.vendor.example/MBCS_User_Account.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_User_Account

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_User_Account.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_User_Account.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/MBCS_User_Account.asmx", "https://service.vendor.example/MBCS_User_Account.asmx", New clsSoapOperation() {
			New clsSoapOperation("SearchUser", GetType(DataTable), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("SearchText", GetType(String))}),
			New clsSoapOperation("SearchUser_JSON", GetType(String), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("SearchText", GetType(String))})})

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
