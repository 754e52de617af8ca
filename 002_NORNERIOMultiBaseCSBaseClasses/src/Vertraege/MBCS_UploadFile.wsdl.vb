Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_UploadFile.asmx' at https://service.vendor.example/MBCS_UploadFile.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_UploadFile

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_UploadFile.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_UploadFile.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/MBCS_UploadFile.asmx", "https://service.vendor.example/MBCS_UploadFile.asmx", New clsSoapOperation() {
			New clsSoapOperation("Upload_Exists_File", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("NumBytes", GetType(Long))}),
			New clsSoapOperation("Download_Exists_File", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String))}),
			New clsSoapOperation("Download_Get_FileSize", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String))}),
			New clsSoapOperation("Download_Get_File", GetType(Byte()), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String))}),
			New clsSoapOperation("Download_Get_FilesSize", GetType(Data.DataSet), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("Files", GetType(Data.DataSet))}),
			New clsSoapOperation("Upload_File", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("Bytes", GetType(Byte()))}),
			New clsSoapOperation("Upload_File_CheckSize", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("Bytes", GetType(Byte())),
				New clsSoapParameter("FileSize", GetType(Integer))}),
			New clsSoapOperation("Upload_File_Parts_CheckSize_Isolated", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("FirstPart", GetType(Boolean)),
				New clsSoapParameter("LastPart", GetType(Boolean)),
				New clsSoapParameter("Bytes", GetType(Byte())),
				New clsSoapParameter("FileSize", GetType(Integer)),
				New clsSoapParameter("GUID_User", GetType(String))}),
			New clsSoapOperation("Upload_File_Parts_CheckSize", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("FirstPart", GetType(Boolean)),
				New clsSoapParameter("LastPart", GetType(Boolean)),
				New clsSoapParameter("Bytes", GetType(Byte())),
				New clsSoapParameter("FileSize", GetType(Integer))}),
			New clsSoapOperation("Upload_File_Parts", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("GUID_File", GetType(String)),
				New clsSoapParameter("FileName", GetType(String)),
				New clsSoapParameter("FirstPart", GetType(Boolean)),
				New clsSoapParameter("LastPart", GetType(Boolean)),
				New clsSoapParameter("Bytes", GetType(Byte()))})})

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
