''' <summary>
''' Looks up a taxon name by sending a GET request to a REST matching service, using the request
''' helpers reached through the supplied application object. It returns the GUID field of the first
''' row in the resulting table. A name containing a slash, a missing table or zero rows all give an
''' empty string instead.
''' </summary>
Public Class clsREST_EUNomen

    Public Property Application As clsApplication

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Function GetGUID(TaxonName As String) As String
        If TaxonName.Contains("/") = True Then
            Return ""
        End If
        Dim URL = $"http://eu-nomen.eu/portal/rest/PESIRecordsByMatchTaxon/{TaxonName}"
        Dim ResponseText As String = ""
        Dim Data As DataTable = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, ResponseText, "GET", "", 60000, "application/json", Nothing, False)

        If Data Is Nothing Then Return ""
        If Data.Rows.Count = 0 Then Return ""

        Return CStr(Data.Rows(0)("GUID"))
    End Function

End Class
