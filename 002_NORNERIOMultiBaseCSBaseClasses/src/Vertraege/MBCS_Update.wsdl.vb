Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_Update.asmx' at https://service.vendor.example/mbcs_update.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_Update

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/mbcs_update.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_Update.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/mbcs_update.asmx", "https://service.vendor.example/MBCS_Update.asmx", New clsSoapOperation() {
			New clsSoapOperation("GetVersion", GetType(String), {
				New clsSoapParameter("AppType", GetType(Integer)),
				New clsSoapParameter("AppEdition", GetType(Integer)),
				New clsSoapParameter("IsNightlyBuild", GetType(Boolean))}),
			New clsSoapOperation("GetFileName", GetType(String), {
				New clsSoapParameter("AppType", GetType(Integer)),
				New clsSoapParameter("AppEdition", GetType(Integer)),
				New clsSoapParameter("IsNightlyBuild", GetType(Boolean))}),
			New clsSoapOperation("GetDownloadUrl", GetType(String), {
				New clsSoapParameter("AppType", GetType(Integer)),
				New clsSoapParameter("AppEdition", GetType(Integer)),
				New clsSoapParameter("IsNightlyBuild", GetType(Boolean))}),
			New clsSoapOperation("GetUpdateFileSize", GetType(Long), {
				New clsSoapParameter("AppType", GetType(Integer)),
				New clsSoapParameter("AppEdition", GetType(Integer)),
				New clsSoapParameter("IsNightlyBuild", GetType(Boolean))}),
			New clsSoapOperation("GetChangeLogItems", GetType(String()), {
				New clsSoapParameter("LocalVersion", GetType(String)),
				New clsSoapParameter("UpdateVersion", GetType(String))})})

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
