' Declares three SOAP contracts as shared, read-only tables for two services: a cloud sync
' service, whose operations are split over two endpoints, and a species reference catalogue. Each
' class pairs an address constant and a namespace constant with one clsSoapVertrag built from
' them. Callers pick a class by the operation they need and use its Vertrag. Nothing here sends a
' request. IsVersionValid is declared in both MBCS_Cloud_Web and MBCS_Referenz with the same four
' Integer parameters, so either endpoint can be asked for a version check.
Namespace Vertraege

	''' <summary>
	''' Holds the contract for the survey cloud service: each entry gives an operation name, its
	''' result type and its parameters in order. Operations declared here are reached only at this
	''' class's address. The one packet upload operation lives in MBCS_Cloud_Web_V4 and is not
	''' listed here.
	''' </summary>
	Friend NotInheritable Class MBCS_Cloud_Web
		''' <summary>
		''' The endpoint the contract is bound to. MBCS_Cloud_Web_V4 keeps its own address, so
		''' changing this one leaves the packet upload pointing where it was.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_Cloud/v3/MBCS_Cloud.asmx"
		''' <summary>
		''' The namespace is its own constant, even though it holds the same text as Adresse. That
		''' way the endpoint can move without changing the names the operations are qualified with,
		''' and the reverse.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_Cloud/v3/MBCS_Cloud.asmx"
		''' <summary>
		''' Declares 23 operations. Most put their payload first: a DataSet (oDataset or
		''' oDatasetIDs), a StartDate or a WhereClause. It is followed by AccessToken, ID_Cloud and
		''' IsForSync, then table and field names. For example, DatenToServer declares seven
		''' parameters: dataset, token, cloud id, flag, TableName, FieldGUIDName, FieldIDName.
		''' DatenToServerDependent has the same seven plus DeleteSQL and returns Boolean instead of
		''' a DataSet. GetNumItemsByDatum and DatenFromServerByDatum are exceptions: they take two
		''' dates, have no IsForSync and put WhereClause last. GetClouds takes only AccessToken.
		''' IsVersionValid takes no token at all.
		''' </summary>
		Friend Shared ReadOnly Vertrag As New NORNERIO.Standard.BaseClasses.clsSoapVertrag(Adresse, Namensraum, {
																				  New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetNumItems", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanSyncUser", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetCloudName", GetType(String), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanUploadData", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanDownloadData", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("CloudLimitReached", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetClouds", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("CheckLoginData", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("InsertComputerToCloud", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("GUID_Software", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ComputerName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Description", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DeleteData", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataset", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsVersionValid", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Major", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Minor", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Build", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Revision", GetType(Integer))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenToServerDependent", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataset", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("FieldGUIDName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("FieldIDName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("DeleteSQL", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenToServer", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataset", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("FieldGUIDName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("FieldIDName", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DeletedRecordsFromServer", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("StartDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DeletedRecordsFromServerWithRestore", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("StartDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenFromServerIDsByQuery", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("WhereClause", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDField", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetRequiredItems", GetType(String()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetMappingParents", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDatasetIDs", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableNameMapping", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableNameMappingParents", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenFromServerDependent", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDatasetIDs", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableNameMain", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableNameDependent", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldMain", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldDependent", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenFromServerByDate", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("StartDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDField", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetNumItemsByDatum", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("StartDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("EndDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("WhereClause", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenFromServerByDatum", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("StartDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("EndDate", GetType(Date)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("WhereClause", GetType(String))
																																							}),
																				   New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenFromServerByIDs", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDatasetIDs", GetType(DataSet)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDField", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("GUIDField", GetType(String))
																																							})
																																						  })
		''' <summary>
		''' Private and empty so no instance can be created; the class is only a holder for its
		''' constants and the shared contract.
		''' </summary>
		Private Sub New()
		End Sub
	End Class

	''' <summary>
	''' A second contract with its own address, holding only the packet upload. It is kept apart
	''' from MBCS_Cloud_Web so each endpoint exposes only the operations declared for it. A caller
	''' has to pick the class matching the operation; asking this contract for any other cloud
	''' operation finds no entry.
	''' </summary>
	Friend NotInheritable Class MBCS_Cloud_Web_V4
		''' <summary>
		''' Separate endpoint for the packet upload; it is not derived from the address in
		''' MBCS_Cloud_Web and has to be changed on its own.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_Cloud/v4/MBCS_Cloud.asmx"
		''' <summary>
		''' Kept equal to Adresse, as in the other two classes, but free to change independently.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_Cloud/v4/MBCS_Cloud.asmx"
		''' <summary>
		''' DatenToServerPaket sends and receives a raw Byte() instead of a DataSet. The bytes'
		''' layout is agreed between caller and service and is not described by this contract, so
		''' both sides must change together. Apart from the payload it takes the same AccessToken,
		''' ID_Cloud and IsForSync trio as the record operations in MBCS_Cloud_Web, in the same
		''' order.
		''' </summary>
		Friend Shared ReadOnly Vertrag As New NORNERIO.Standard.BaseClasses.clsSoapVertrag(Adresse, Namensraum, {
																				  New NORNERIO.Standard.BaseClasses.clsSoapOperation("DatenToServerPaket", GetType(Byte()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("Paket", GetType(Byte())),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Cloud", GetType(Integer)),
																					   New NORNERIO.Standard.BaseClasses.clsSoapParameter("IsForSync", GetType(Boolean))
																																							})
																																							})
		''' <summary>
		''' Private and empty so no instance can be created; only the shared members are used.
		''' </summary>
		Private Sub New()
		End Sub

	End Class

	''' <summary>
	''' Holds the contract for the shared species reference catalogue: edit permissions, change
	''' logs, checksums, species images and missing-species requests. It is separate from both cloud
	''' contracts and has its own endpoint.
	''' </summary>
	Friend NotInheritable Class MBCS_Referenz
		''' <summary>
		''' The catalogue endpoint; it is independent of the cloud addresses, so each can move
		''' without touching the other.
		''' </summary>
		Friend Const Adresse As String = "https://service.vendor.example/MBCS_Referenz/v3/MBCS_Referenz.asmx"
		''' <summary>
		''' Equal to Adresse here as well, and kept as a separate constant so either can change
		''' alone.
		''' </summary>
		Friend Const Namensraum As String = "https://service.vendor.example/MBCS_Referenz/v3/MBCS_Referenz.asmx"
		''' <summary>
		''' Declares 35 operations. The CanEdit checks come in pairs. The singular form takes an ID
		''' and returns Boolean. The plural form takes only AccessToken and returns Integer(); the
		''' one exception is CanEditReferenzTables, which maps String() to String(). The
		''' table-reading operations take no AccessToken: GetDataFromIDVersion, GetDataFromIDList,
		''' GetCount, GetIDValueListFromIDVersionNotExists, GetCheckSum, GetDataTable and both
		''' DataTable variants. AddMissingSpecies also takes no AccessToken. GetCount declares the
		''' first four parameters of GetDataFromIDVersion, which adds CountItems. GetCheckSum shares
		''' its range and where-clause parameters with GetIDValueListFromIDVersionNotExists.
		''' GetDataTable returns Byte(), not a DataTable. SetData repeats the four version integers
		''' of IsVersionValid after its DataTable.
		''' </summary>
		Friend Shared ReadOnly Vertrag As New NORNERIO.Standard.BaseClasses.clsSoapVertrag(Adresse, Namensraum,
		 													{New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditReferenzTable", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditReferenzTables", GetType(String()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableNames", GetType(String()))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditUserRefList", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_UF", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditUserRefLists", GetType(Integer()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditBiotopList", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Biotop", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditBiotopLists", GetType(Integer()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditKategories", GetType(Integer()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditGroups", GetType(Integer()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditBundeslaender", GetType(Integer()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditKategorie", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Kategorie", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("CanEditGroup", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Gruppe", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsUser", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsAdmin", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsAllowEditArten", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsAllowEditArtenExtended", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetDataFromIDVersion", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("LastIDVersion", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("LastIDValue", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("CountItems", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetDataFromIDList", GetType(DataSet), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDValueList", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetCount", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("IDFieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("LastIDVersion", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("LastIDValue", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetIDValueListFromIDVersionNotExists", GetType(String), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_FieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Min_Value", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Max_Value", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Version_List", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ServerWhereClause", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetCheckSum", GetType(Double), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_FieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Min_Value", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Max_Value", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ServerWhereClause", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetCheckSumDataTable", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataTable", GetType(DataTable))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetDataTable", GetType(Byte()), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_FieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Last_ID_Value", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetCountDataTable", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataTable", GetType(DataTable))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetLogDataArtenRegionen", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Bundesland", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_ImageType", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetLogDataArtenDetails", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Bundesland", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Referenz", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_ArtenDetailGruppe", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetLogData", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_FieldName", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_UF", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Biotop", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Value", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer))}),
		 New NORNERIO.Standard.BaseClasses.clsSoapOperation("IsVersionValid", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Major", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Minor", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Build", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Revision", GetType(Integer))}),
		 New NORNERIO.Standard.BaseClasses.clsSoapOperation("SetData", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("TableName", GetType(String)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_FieldName", GetType(String)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("oDataTable", GetType(DataTable)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Major", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Minor", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Build", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Version_Revision", GetType(Integer))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("AddSystemLogArt", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("LogItem", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("SetArtenImage", GetType(Integer), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_ArtenImage", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_ImageType", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Bundesland", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Copyright", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Bemerkungen", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Image", GetType(Byte())),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ImageExtension", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("DeleteArtenImage", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_ArtenImage", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer))}),
		 New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetSystemCode", GetType(String), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer))}),
		 New NORNERIO.Standard.BaseClasses.clsSoapOperation("CloseMissingSpecies", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_MissingSpecies", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Art", GetType(Integer)),
		 																				 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Bemerkung", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("AddMissingSpecies", GetType(Boolean), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Art_Wissenschaftlich", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Autor", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Art_Deutsch", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Kategorie", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Gruppe", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("ID_Untergruppe", GetType(Integer)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("Bemerkungen", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("User_Name", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("User_EMail", GetType(String)),
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("User_Telefon", GetType(String))}),
		New NORNERIO.Standard.BaseClasses.clsSoapOperation("GetMissingSpeciesData", GetType(DataTable), New NORNERIO.Standard.BaseClasses.clsSoapParameter() {
																						 New NORNERIO.Standard.BaseClasses.clsSoapParameter("AccessToken", GetType(String))})
		})
		''' <summary>
		''' Private and empty so no instance can be created; the class only exposes its constants
		''' and the shared contract.
		''' </summary>
		Private Sub New()
		End Sub
	End Class

End Namespace
