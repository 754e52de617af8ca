Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
	''' <summary>
	''' Klasse um die Konstanten des Web-Services-Vertrages "Service 'MBCS_TableStorage.asmx' at https://service.vendor.example/MBCS_TableStorage.asmx" zu halten.
	''' </summary>
	Friend NotInheritable Class MBCS_TableStorage

#Region "   Konstanten"
		''' <summary>
		''' Die Adresse des Web-Services.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_TableStorage.asmx"

		''' <summary>
		''' Der Namensraum, der im Web-Service-Vertrag verwendet wird.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_TableStorage.asmx"

#End Region

#Region "   Verträge"
		''' <summary>
		''' Der Vertrag den der Web-Service implementiert.
		''' </summary>
		Friend Shared ReadOnly Vertrag As clsSoapVertrag = New clsSoapVertrag("https://service.vendor.example/MBCS_TableStorage.asmx", "https://service.vendor.example/MBCS_TableStorage.asmx", New clsSoapOperation() {
			New clsSoapOperation("GetCreateDate", GetType(DateTime), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("GetUserName", GetType(String), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("GetIDTableType", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("GetDescription", GetType(String), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("GetCountData", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String))}),
			New clsSoapOperation("GetData", GetType(Data.DataSet), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String)),
				New clsSoapParameter("GUIDFieldName", GetType(String)),
				New clsSoapParameter("MaxRows", GetType(Integer)),
				New clsSoapParameter("LastItemGUID", GetType(String))}),
			New clsSoapOperation("FieldsSQL", GetType(String), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("ExcludeFieldNames", GetType(String))}),
			New clsSoapOperation("GetDataSet", GetType(Data.DataSet), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("sSQL", GetType(String))}),
			New clsSoapOperation("GetGUIDs", GetType(Data.DataSet), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("FilterText", GetType(String)),
				New clsSoapParameter("GUIDFieldName", GetType(String))}),
			New clsSoapOperation("ExistStorage", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("ExportComplete", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("ImportComplete", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))}),
			New clsSoapOperation("CreateStorage", GetType(String), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_TableType", GetType(Integer)),
				New clsSoapParameter("Description", GetType(String)),
				New clsSoapParameter("UserName", GetType(String)),
				New clsSoapParameter("EMail", GetType(String))}),
			New clsSoapOperation("SendDataRows", GetType(Boolean), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String)),
				New clsSoapParameter("TableName", GetType(String)),
				New clsSoapParameter("KeyFieldName", GetType(String)),
				New clsSoapParameter("oDataset", GetType(Data.DataSet))}),
			New clsSoapOperation("DeleteStorage", GetType(Integer), {
				New clsSoapParameter("GUID_Application", GetType(String)),
				New clsSoapParameter("ID_Storage", GetType(String))})})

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
