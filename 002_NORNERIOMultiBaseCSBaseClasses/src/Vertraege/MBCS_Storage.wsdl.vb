Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_Storage.asmx' at https://service.vendor.example/MBCS_Storage/v2/MBCS_Storage.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_Storage

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_Storage/v2/MBCS_Storage.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_Storage/v2/MBCS_Storage.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/MBCS_Storage/v2/MBCS_Storage.asmx", "https://service.vendor.example/MBCS_Storage/v2/MBCS_Storage.asmx", New clsSoapOperation() {
			New clsSoapOperation("HasPassword", GetType(Boolean), {
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("CheckPassword", GetType(Boolean), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetFFHMinJahr", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetFFHMaxJahr", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetFFHLRTMinJahr", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetFFHLRTMaxJahr", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetCreateDate", GetType(DateTime), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetUserName", GetType(String), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetDescription", GetType(String), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetDataBaseName", GetType(String), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetCountData", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String))}),
			New clsSoapOperation("GetData", GetType(Data.DataSet), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String)),
				New clsSoapParameter("GUIDFieldName", GetType(String)),
				New clsSoapParameter("MaxRows", GetType(Integer)),
				New clsSoapParameter("LastItemGUID", GetType(String))}),
			New clsSoapOperation("FieldsSQL", GetType(String), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("ExcludeFieldNames", GetType(String))}),
			New clsSoapOperation("GetDataSet", GetType(Data.DataSet), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String)),
				New clsSoapParameter("sSQL", GetType(String))}),
			New clsSoapOperation("GetGUIDs", GetType(Data.DataSet), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String)),
				New clsSoapParameter("GUIDFieldName", GetType(String))}),
			New clsSoapOperation("GetDataset_Herkunft", GetType(Data.DataSet), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("GetIDs_Qualitaet", GetType(String), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("ExistStorage", GetType(Boolean), {
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("ExportComplete", GetType(Boolean), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))}),
			New clsSoapOperation("ImportComplete", GetType(Boolean), {
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("CreateStorage", GetType(String), {
				New clsSoapParameter("TableVersion", GetType(Integer)),
				New clsSoapParameter("DataBaseName", GetType(String)),
				New clsSoapParameter("Description", GetType(String)),
				New clsSoapParameter("UserName", GetType(String)),
				New clsSoapParameter("eMail", GetType(String)),
				New clsSoapParameter("Password", GetType(String))}),
			New clsSoapOperation("SendDataRowsToStorage", GetType(Boolean), {
				New clsSoapParameter("oDataset", GetType(Data.DataSet)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("DeleteStorage", GetType(Integer), {
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sPassword", GetType(String))})})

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
