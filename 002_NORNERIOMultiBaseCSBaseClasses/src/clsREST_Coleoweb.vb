' Sends observation records to a remote web service as HTTP GET requests whose base address comes
' from the `ColeowebURL` setting. `CheckLoginData` sends a login probe to the "stillalive"
' endpoint. `SetBeobachtungen` sends each record as its own "recordy" request. Both percent-encode
' free-text values through `EncodeQueryValue` and read the JSON reply as a `DataTable` from the
' application's REST helper. Records that are skipped or rejected are reported as log items rather
' than exceptions, and the upload returns how many records the service accepted.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Public Class clsREST_Coleoweb
    ''' <summary>
    ''' Supplies `NetObjects.RESTFunctions`, through which every request here is sent, so it must be
    ''' set before either public method is called.
    ''' </summary>
    Public Property Application As clsApplication

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' `Nothing` becomes an empty string instead of an error. `Uri.EscapeDataString`
    ''' percent-encodes reserved characters, so "a&amp;b c" becomes "a%26b%20c" and cannot split the
    ''' query string.
    ''' </summary>
    Private Shared Function EncodeQueryValue(Value As String) As String
        If Value Is Nothing Then Return ""
        Return Uri.EscapeDataString(Value)
    End Function


    ''' <summary>
    ''' Returns True only when the reply has a row and a "message" column whose first-row value,
    ''' trimmed and upper-cased, is "OK". For example, " ok " passes. A `Nothing` reply, an empty
    ''' reply or a missing column all give False.
    ''' </summary>
    Public Function CheckLoginData(Benutzername As String, PasswordMD5 As String) As Boolean
        Dim strURL As String = My.Settings.ColeowebURL & $"ajax/req/stillalive/?login={EncodeQueryValue(Benutzername)}&password={EncodeQueryValue(PasswordMD5.ToLower)}"

        Dim result = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL, "", "GET", "", 60000, "application/json", Nothing, False)

        If result Is Nothing Then
            Return False
        ElseIf result.Rows.Count = 0 Then
            Return False
        Else
            If result.Columns.Contains("message") Then
                If result.Rows(0).Item("message").ToString.Trim.ToUpper = "OK" Then Return True
            End If

            Return False
        End If

    End Function

    ''' <summary>
    ''' `LogItems` is replaced with a new list, so the caller receives only this run's entries. The
    ''' progress bar steps once per record, skipped ones included. Cancellation is checked only
    ''' after a record is accepted, and then the count so far is returned.
    ''' </summary>
    Public Function SetBeobachtungen(Benutzername As String, PasswordMD5 As String, Beobachtungen As List(Of clsREST_Coleoweb_Beobachtung), ByRef LogItems As List(Of clsLogItem), Optional ByVal oProgress As frmProgress = Nothing) As Integer
        Dim str As New Text.StringBuilder
        Dim strURL As String


        Dim result As DataTable
        Dim iCount As Integer = 0

        LogItems = New List(Of clsLogItem)

        For Each Beobachtung As clsREST_Coleoweb_Beobachtung In Beobachtungen

            If oProgress IsNot Nothing Then oProgress.PerformStep()

            ' The builder is reused across records, so it must be emptied or each URL would carry
            ' the previous record's parameters.
            str.Clear()

            If Beobachtung.date1 Is Nothing Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID), "Datum", "", "Keine oder ungültige Datumsangabe vorhanden.", 0, True))
                Continue For
            End If

            ' Only the pair (0, 0) counts as missing, so a point with one zero coordinate is still
            ' sent.
            If Beobachtung.xWGS84 = 0 And Beobachtung.yWGS84 = 0 Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID), "Koordinaten", "", "Keine Koordinaten vorhanden.", 0, True))
                Continue For
            End If

            str.Append(My.Settings.ColeowebURL & "ajax/req/recordy/")
            str.Append("?login=" & EncodeQueryValue(Benutzername))
            str.Append("&password=" & EncodeQueryValue(PasswordMD5.ToLower))
            ' The GUID is normalised by `FormatGUID_Std` and lower-cased before encoding, so it
            ' has the same form on every request.
            If Beobachtung.GUID.Trim <> "" Then str.Append("&guid=" & EncodeQueryValue(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID).ToLower))
            If Beobachtung.ext_id.Trim <> "" Then str.Append("&ext_id=" & EncodeQueryValue(Beobachtung.ext_id))
            ' Latitude is the y value and longitude the x value. `ToString` follows the current
            ' culture, so a German-formatted 51,5 is rewritten to 51.5.
            str.Append("&lat=" & Beobachtung.yWGS84.ToString.Replace(",", "."))
            str.Append("&lng=" & Beobachtung.xWGS84.ToString.Replace(",", "."))
            If Beobachtung.country.Trim <> "" Then str.Append("&country=" & EncodeQueryValue(Beobachtung.country))
            If Beobachtung.region.Trim <> "" Then str.Append("&region=" & EncodeQueryValue(Beobachtung.region))
            If Beobachtung.town.Trim <> "" Then str.Append("&town=" & EncodeQueryValue(Beobachtung.town))
            If Beobachtung.district.Trim <> "" Then str.Append("&district=" & EncodeQueryValue(Beobachtung.district))
            If Beobachtung.village.Trim <> "" Then str.Append("&village=" & EncodeQueryValue(Beobachtung.village))
            If Beobachtung.location.Trim <> "" Then str.Append("&location=" & EncodeQueryValue(Beobachtung.location))
            ' Height and mtb are appended without encoding. A zero height is omitted, and mtb is
            ' sent only when positive.
            If Beobachtung.height <> 0 Then str.Append("&height=" & Beobachtung.height)
            If Beobachtung.Habitat.Trim <> "" Then str.Append("&habitat=" & EncodeQueryValue(Beobachtung.Habitat))
            If Beobachtung.mtb > 0 Then str.Append("&mtb=" & Beobachtung.mtb)
            If Beobachtung.precision.Trim <> "" Then str.Append("&precision=" & EncodeQueryValue(Beobachtung.precision))
            If Beobachtung.pcomment.Trim <> "" Then str.Append("&pcomment=" & EncodeQueryValue(Beobachtung.pcomment))
            ' `date1` is always set here because of the earlier check. Dates are written as
            ' two-digit day, two-digit month and four-digit year, separated by dots.
            If Beobachtung.date1 IsNot Nothing Then str.Append("&date1=" & Beobachtung.date1.Value.ToString("dd.MM.yyyy"))
            If Beobachtung.date2 IsNot Nothing Then str.Append("&date2=" & Beobachtung.date2.Value.ToString("dd.MM.yyyy"))
            If Beobachtung.collection.Trim <> "" Then str.Append("&coll=" & EncodeQueryValue(Beobachtung.collection))
            If Beobachtung.det.Trim <> "" Then str.Append("&det=" & EncodeQueryValue(Beobachtung.det))
            If Beobachtung.leg.Trim <> "" Then str.Append("&leg=" & EncodeQueryValue(Beobachtung.leg))
            If Beobachtung.vid.Trim <> "" Then str.Append("&vid=" & EncodeQueryValue(Beobachtung.vid))
            If Beobachtung.praep.Trim <> "" Then str.Append("&praep=" & EncodeQueryValue(Beobachtung.praep))
            If Beobachtung.stage.Trim <> "" Then str.Append("&stage=" & EncodeQueryValue(Beobachtung.stage))
            ' `count` is sent on every request, even when it is zero.
            str.Append("&count=" & Beobachtung.count)
            If Beobachtung.comment.Trim <> "" Then str.Append("&comment=" & EncodeQueryValue(Beobachtung.comment))
            If Beobachtung.project.Trim <> "" Then str.Append("&project=" & EncodeQueryValue(Beobachtung.project))
            If Beobachtung.fhl.Trim <> "" Then str.Append("&fhl=" & EncodeQueryValue(Beobachtung.fhl))
            If Beobachtung.genus.Trim <> "" Then str.Append("&genus=" & EncodeQueryValue(Beobachtung.genus))
            If Beobachtung.species.Trim <> "" Then str.Append("&species=" & EncodeQueryValue(Beobachtung.species))
            If Beobachtung.methode.Trim <> "" Then str.Append("&methode=" & EncodeQueryValue(Beobachtung.methode))
            If Beobachtung.source.Trim <> "" Then str.Append("&source=" & EncodeQueryValue(Beobachtung.source))

            strURL = str.ToString

            result = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL, "", "GET", "", 60000, "application/json", Nothing, False)

            ' A `Nothing` reply and an empty reply are logged with the same generic message.
            If result Is Nothing Then

                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID), "", "", ("Der Webservice konnte die Beobachtung nicht verarbeiten."), 0, True))

            Else
                If result.Rows.Count = 0 Then
                    LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID), "", "", ("Der Webservice konnte die Beobachtung nicht verarbeiten."), 0, True))
                Else
                    ' Any "error" column marks the record as rejected. Its first-row value, passed
                    ' through `NZ` with an empty-string fallback, becomes the log text.
                    If result.Columns.Contains("error") Then
                        LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID), "", "", CStr(clsGlobalFunctions.NZ(result.Rows(0).Item("error"), "")), 0, True))
                    Else
                        ' A record counts as accepted when the reply is non-empty and has no
                        ' "error" column.
                        iCount += 1

                        If oProgress IsNot Nothing AndAlso oProgress.IsCancelClicked Then
                            Return iCount
                        End If
                    End If

                End If

            End If

        Next

        ' Skipped and rejected records are not included in this count.
        Return iCount
    End Function

End Class
