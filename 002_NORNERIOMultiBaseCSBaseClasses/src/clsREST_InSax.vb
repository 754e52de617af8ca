' Wraps a remote REST service reached through a base address from the settings. GetClients lists
' the clients that also exist locally. CheckLoginData turns e-mail, password and client ID into a
' session token. That token, the client ID and this application's GUID (sent as device ID) then go
' with every upload and download call. A download takes two steps: DownloadPrepare returns a
' download token and row count, and DownloadData redeems that token for an XML data set.
' UploadData writes a DataTable to a temporary XML file with its schema, posts it as a multipart
' form and turns the JSON reply into a DataTable.
Imports System.Net.Http
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsREST_InSax

  ''' <summary>
  ''' Each endpoint path is appended directly to this setting, so the setting itself must end with a
  ''' slash.
  ''' </summary>
  Private ReadOnly cBasisURL As String = My.Settings.InSaxURL

  Public Property Application As clsApplication
  Public Property Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
  Public Property CancelRequested As Boolean = False

  Public Sub New(ByVal Application As clsApplication)

    Me.Application = Application

  End Sub

  Public Function GetClients() As Dictionary(Of String, String)

    Dim oResult As New Dictionary(Of String, String)

    ' The helper returns the JSON reply already shaped as a DataTable, which the loop reads
    ' through its ClientID and ClientName columns; the timeout is 60 seconds.
    Dim Result As DataTable = Application.NetObjects.RESTFunctions.GetResponse_JSON(cBasisURL & "api/multibase/clientlist", "",
                                                                                    "POST", "{""key"": ""YOUR_API_KEY""}", 60000, "application/json", Nothing, False)


    If Result Is Nothing Then Return oResult
    If Result.Rows.Count = 0 Then Return oResult


    Dim oGUID_Client As String

    ' Rows without an ID or a name are skipped. IDs are normalized with FormatGUID_Std before the
    ' duplicate check, so the first row for a normalized ID wins. Only clients whose ID maps to a
    ' nonzero local database origin ID are kept.
    For Each oRow As DataRow In Result.Rows
      If NZ(oRow("ClientID"), "").ToString.Trim = "" Then Continue For
      If NZ(oRow("ClientName"), "").ToString.Trim = "" Then Continue For
      oGUID_Client = FormatGUID_Std(NZ(oRow("ClientID"), "").ToString.Trim)
      If oResult.ContainsKey(oGUID_Client) Then Continue For
      If clsDatenbankherkunftData.ID_Datenbankherkunft(oGUID_Client) = 0 Then Continue For
      oResult.Add(FormatGUID_Std(oGUID_Client), NZ(oRow("ClientName"), "").ToString.Trim)
    Next

    Result.Dispose()
    Result = Nothing

    Return oResult

  End Function

  ''' <summary>
  ''' Returns the AuthCode of the first response row as the session token. It returns an empty
  ''' string when the call returns nothing or no rows, throws, or answers with the text invalid user
  ''' in any letter case.
  ''' </summary>
  Public Function CheckLoginData(ByVal clientId As String, ByVal eMail As String, ByVal Password As String) As String

    Dim SessionToken As String = ""

    Try

      ' JsonConvert.ToString escapes and quotes the user name and password, and Nothing becomes an
      ' empty JSON string. The client ID is only upper-cased and stripped of braces.
      Dim Result As DataTable = Application.NetObjects.RESTFunctions.GetResponse_JSON(cBasisURL & "api/multibase/register", "",
                                                          "POST", "{""username"": " & Newtonsoft.Json.JsonConvert.ToString(If(eMail, "")) &
                                                             ", ""password"": " & Newtonsoft.Json.JsonConvert.ToString(If(Password, "")) &
                                                             ", ""clientid"": """ & clientId.ToUpper.Replace("{", "").Replace("}", "") &
                                                             """, ""deviceId"": """ & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Application.GUID_Application) & """}",
                                                          60000, "application/json", Nothing, False)

      If Result Is Nothing Then Return ""
      If Result.Rows.Count = 0 Then Return ""


      ' Assigning the field to a String converts it implicitly; a DBNull value throws here, and
      ' the Catch turns that into an empty token.
      SessionToken = Result.Rows(0)("AuthCode")

    Catch ex As Exception
      SessionToken = ""
    End Try

    ' The comparison is trimmed and lower-cased, so " Invalid User " is also rejected; the
    ' returned token itself keeps its original spacing.
    Select Case SessionToken.Trim.ToLower
      Case "invalid user"
        SessionToken = ""
    End Select

    Return SessionToken

  End Function

  ''' <summary>
  ''' Returns the server's JSON answer as a DataTable, or Nothing when the table is Nothing, the XML
  ''' file is missing after writing, the request is not successful, or the body is empty.
  ''' </summary>
  Public Function UploadData(ByVal clientId As String, ByVal oDataTable As DataTable,
                             ByVal SessionToken As String) As DataTable

    Dim ResultString As String = ""


    Dim DeviceID As New StringContent(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Application.GUID_Application))
    Dim AuthCode As New StringContent(SessionToken)
    Dim ClientIDContent As New StringContent(clientId.Trim.ToUpper.Replace("{", "").Replace("}", ""))
    Dim FileContent As ByteArrayContent

    Dim FileName As String
    Dim FileFunctions As New NORNERIO.Standard.BaseClasses.clsFileFunctions


    '//https://stackoverflow.com/questions/4191245/upload-file-with-httpclient/54218134#54218134

    If oDataTable Is Nothing Then Return Nothing

    ' The caller's table is renamed and attached to a new DataSet, so the XML has a
    ' Multibase.Export root with one tblDaten element per row. Tables.Add throws if the table
    ' already belongs to another DataSet.
    oDataTable.TableName = "tblDaten"

    Dim oDataSet As New DataSet("Multibase.Export")
    oDataSet.Tables.Add(oDataTable)

    Dim TempPath As String = System.IO.Path.GetTempPath

    ' Ensures the directory and the bare file name from GetTempFileName join with a backslash.
    If Not TempPath.EndsWith("\") Then TempPath &= "\"

    FileName = FileFunctions.GetTempFileName(".xml", "", False)

    ' WriteSchema embeds the column definitions, so the receiver can rebuild the typed table from
    ' the file alone.
    oDataSet.WriteXml(TempPath & FileName, System.Data.XmlWriteMode.WriteSchema)

    If Not IO.File.Exists(TempPath & FileName) Then Return Nothing

    ' The bytes are read into memory first; the Finally removes the temporary file even when
    ' reading throws.
    Try
      FileContent = New ByteArrayContent(IO.File.ReadAllBytes(TempPath & FileName))
    Finally
      IO.File.Delete(TempPath & FileName)
    End Try

    Dim URL As String = cBasisURL & "api/multibase/import"

    ' Identifiers travel as form fields named clientId, deviceId and authCode. The file part uses
    ' the temporary file name both as its field name and as its file name.
    Dim multipartContent As New MultipartFormDataContent()
    multipartContent.Add(ClientIDContent, "clientId")
    multipartContent.Add(DeviceID, "deviceId")
    multipartContent.Add(AuthCode, "authCode")
    multipartContent.Add(FileContent, FileName, FileName)

    ' The post and the body read both block on .Result. The 10-minute timeout covers the whole
    ' request. A non-success status leaves ResultString empty, so the method returns Nothing.
    Using client As New HttpClient()
      client.Timeout = TimeSpan.FromMinutes(10)
      Using Response As HttpResponseMessage = client.PostAsync(URL, multipartContent).Result

        If Response.IsSuccessStatusCode Then
          ResultString = Response.Content.ReadAsStringAsync.Result
        End If
      End Using
    End Using

    If ResultString.Trim = "" Then Return Nothing

    oDataTable = Application.NetObjects.Access.JSONToDataTable(ResultString.Trim)

    FileFunctions = Nothing
    Return oDataTable

  End Function


  ''' <summary>
  ''' Asks the server to prepare an export and returns the DownloadToken normalized by
  ''' FormatGUID_Std. It also sets RowCount when the reply holds a numeric RowCount. It returns an
  ''' empty string for an empty body, no rows or no DownloadToken column, and throws when the reply
  ''' carries error text.
  ''' </summary>
  Public Function DownloadPrepare(ByVal clientId As String, ByVal SessionToken As String,
                                  ByVal StartDatum As Date?, ByVal EndDatum As Date?,
                                  Optional ByRef RowCount As Integer = 0) As String

    Dim ResultString As String = ""
    Dim Request As Newtonsoft.Json.Linq.JObject
    Dim Data As StringContent
    Dim URL As String

    Dim ResultDataTable As DataTable

    Dim Result As String = ""

    URL = cBasisURL & "api/multibase/PrepareExportData"

    RowCount = 0

    Request = New Newtonsoft.Json.Linq.JObject
    Request.Add("clientId", clientId.Trim.ToUpper.Replace("{", "").Replace("}", ""))
    Request.Add("deviceId", NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Application.GUID_Application))
    Request.Add("authCode", SessionToken)
    ' Dates are sent day first with dots (dd.MM.yyyy, so the 7th of March gives 07.03. and the
    ' year). A missing date leaves the key out entirely.
    If StartDatum.HasValue Then Request.Add("dateFrom", StartDatum.Value.ToString("dd.MM.yyyy"))
    If EndDatum.HasValue Then Request.Add("dateTo", EndDatum.Value.ToString("dd.MM.yyyy"))

    ' StringContent with only an encoding is sent with the text/plain media type, unlike the JSON
    ' helper calls above.
    Data = New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(Request), Encoding.UTF8)

    Using client As New HttpClient()
      client.Timeout = TimeSpan.FromMinutes(30)
      ' The body is read whatever the status code, so an error reply in JSON still reaches the
      ' message checks below.
      Using Response As HttpResponseMessage = client.PostAsync(URL, Data).Result
        ResultString = Response.Content.ReadAsStringAsync.Result
      End Using
    End Using

    If ResultString.Trim = "" Then Return ""


    ResultDataTable = Application.NetObjects.Access.JSONToDataTable(ResultString.Trim)

    If ResultDataTable.Rows.Count = 0 Then Return ""

    ' Joins Message, ExceptionMessage, ExceptionType and StackTrace from the first row, separated
    ' by blank lines. Any non-empty result throws instead of returning a token.
    ResultString = ""
    If ResultDataTable.Columns.Contains("Message") Then
      ResultString = NZ(ResultDataTable.Rows(0)("Message"), "").ToString.Trim
    End If
    If ResultDataTable.Columns.Contains("ExceptionMessage") Then
      If ResultString <> "" Then ResultString &= vbNewLine & vbNewLine
      If NZ(ResultDataTable.Rows(0)("ExceptionMessage"), "").ToString.Trim <> "" Then ResultString &= NZ(ResultDataTable.Rows(0)("ExceptionMessage"), "").ToString.Trim
    End If
    If ResultDataTable.Columns.Contains("ExceptionType") Then
      If ResultString <> "" Then ResultString &= vbNewLine & vbNewLine
      If NZ(ResultDataTable.Rows(0)("ExceptionType"), "").ToString.Trim <> "" Then ResultString &= NZ(ResultDataTable.Rows(0)("ExceptionType"), "").ToString.Trim
    End If
    If ResultDataTable.Columns.Contains("StackTrace") Then
      If ResultString <> "" Then ResultString &= vbNewLine & vbNewLine
      If NZ(ResultDataTable.Rows(0)("StackTrace"), "").ToString.Trim <> "" Then ResultString &= NZ(ResultDataTable.Rows(0)("StackTrace"), "").ToString.Trim
    End If
    If ResultString IsNot Nothing AndAlso ResultString.Trim <> "" Then Throw New Exception("Fehler bei der Vorbereitung des Daten-Downloads:" & vbNewLine & vbNewLine & ResultString)


    If ResultDataTable.Columns.Contains("RowCount") Then
      ' RowCount stays 0 unless the value passes IsNumber, which keeps CInt from failing on text.
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(ResultDataTable.Rows(0)("RowCount"), "").ToString.Trim) Then RowCount = CInt(NZ(ResultDataTable.Rows(0)("RowCount"), "").ToString.Trim)
    End If

    If ResultDataTable.Columns.Contains("DownloadToken") Then
      Result = FormatGUID_Std(NZ(ResultDataTable.Rows(0)("DownloadToken"), "").ToString.Trim)
    End If

    Return Result

  End Function

  ''' <summary>
  ''' Redeems a token from DownloadPrepare. The token is lower-cased and the client ID upper-cased,
  ''' both without braces. Returns the first table of the XML reply, or Nothing on a failed status,
  ''' an empty body or no tables.
  ''' </summary>
  Public Function DownloadData(ByVal clientId As String, ByVal SessionToken As String,
                               ByVal DownloadToken As String) As DataTable

    Dim ResultString As String = ""

    Dim Result As System.Data.DataSet
    Dim XmlReader As System.Xml.XmlReader
    Dim Request As Newtonsoft.Json.Linq.JObject
    Dim Data As StringContent
    Dim URL As String = ""

    URL = cBasisURL & "api/multibase/ExportData"

    Request = New Newtonsoft.Json.Linq.JObject
    Request.Add("clientId", clientId.Trim.ToUpper.Replace("{", "").Replace("}", ""))
    Request.Add("deviceId", NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Application.GUID_Application))
    Request.Add("authCode", SessionToken)
    Request.Add("downloadToken", DownloadToken.Trim.ToLower.Replace("{", "").Replace("}", ""))

    Data = New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(Request), Encoding.UTF8)

    '//response ist kein json, sondern xml!

    Using client As New HttpClient()
      client.Timeout = TimeSpan.FromMinutes(30)
      Using Response As HttpResponseMessage = client.PostAsync(URL, Data).Result
        If Response.IsSuccessStatusCode Then
          ResultString = Response.Content.ReadAsStringAsync.Result
        Else
          Return Nothing
        End If
      End Using
    End Using

    If ResultString.Trim = "" Then Return Nothing

    ' ReadXml builds the tables from the XML, using an inline schema when the reply contains one,
    ' such as the one UploadData writes.
    XmlReader = System.Xml.XmlReader.Create(New System.IO.StringReader(ResultString))

    Result = New DataSet()
    Result.ReadXml(XmlReader)

    If Result Is Nothing Then Return Nothing
    If Result.Tables.Count = 0 Then Return Nothing

    Return Result.Tables(0)

  End Function


End Class
