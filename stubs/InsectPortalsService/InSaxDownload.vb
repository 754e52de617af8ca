' Stand-in for the InSax portal's data download, written from this repository's caller 002 clsREST_InSax (DownloadPrepare,
' DownloadData; used by 005 clsImport_REST_InSax): PrepareExportData selects the records the portal holds in the date range
' and answers a download token with the row count; ExportData returns those records as a data set (XML with schema).
Imports System.IO
Imports System.Text

Namespace InsectPortalsServiceStandIn

    Partial Public Class InsectPortalsServer

        Private ReadOnly _Downloads As New Dictionary(Of String, List(Of DataRow))

        Private Function InSaxExport(path As String, body As Byte(), ByRef status As Integer) As String
            Dim d = _Json.Deserialize(Of Dictionary(Of String, Object))(Encoding.UTF8.GetString(body))
            Dim client As String = Nothing
            If Not _AuthCodes.TryGetValue(If(CStr(If(d.ContainsKey("authCode"), d("authCode"), "")), ""), client) OrElse client <> CStr(d("clientId")).ToUpper Then
                status = 401
                Return _Json.Serialize(New Dictionary(Of String, Object) From {{"Message", "Nicht angemeldet"}})
            End If
            If path.EndsWith("prepareexportdata") Then
                Dim de = Globalization.CultureInfo.InvariantCulture
                Dim rows = InSaxRecords.Where(Function(r) (Not d.ContainsKey("dateFrom") OrElse CDate(r("Funddatum")) >= Date.ParseExact(CStr(d("dateFrom")), "dd.MM.yyyy", de)) AndAlso
                                                  (Not d.ContainsKey("dateTo") OrElse CDate(r("Funddatum")) < Date.ParseExact(CStr(d("dateTo")), "dd.MM.yyyy", de).AddDays(1))).ToList()
                Dim token = Guid.NewGuid.ToString
                _Downloads(token) = rows
                Return _Json.Serialize({New Dictionary(Of String, Object) From {{"DownloadToken", token}, {"RowCount", rows.Count}}})
            End If
            Dim held As List(Of DataRow) = Nothing
            If Not _Downloads.TryGetValue(CStr(d("downloadToken")), held) Then
                status = 404
                Return _Json.Serialize(New Dictionary(Of String, Object) From {{"Message", "Unbekannter Download"}})
            End If
            Dim ds As New DataSet("InSax")
            If held.Count > 0 Then
                Dim t = held(0).Table.Clone()
                t.TableName = "tblDaten"
                For Each r In held : t.ImportRow(r) : Next
                ds.Tables.Add(t)
            End If
            Using w As New StringWriter
                ds.WriteXml(w, XmlWriteMode.WriteSchema)
                Return w.ToString()
            End Using
        End Function

    End Class

End Namespace
