''' <summary>
''' Wraps a web service whose base URL comes from the settings. It checks a login, uploads
''' observations with one GET request each, counts matching observations, and downloads them page by
''' page. CheckLoginData gates both SetBeobachtungen and GetBeobachtungen. GetBeobachtungen_URL
''' builds the query for both the count and the paged download. Every request goes through
''' Application.NetObjects.RESTFunctions, either as a parsed table or as raw text. GetBeobachtungen
''' shares state with its caller through Progress and CancelRequested: it resets CancelRequested on
''' entry, and the DoEvents calls let the UI set it while the loop runs.
''' </summary>
Public Class clsREST_Naturgucker
    ''' <summary>
    ''' Supplies NetObjects.RESTFunctions for every request, so it must be set before any method is
    ''' called; the constructor does this.
    ''' </summary>
    Public Property Application As clsApplication
    ''' <summary>
    ''' Stepped once per downloaded row by GetBeobachtungen only; SetBeobachtungen reports progress
    ''' through its own oProgress argument instead.
    ''' </summary>
    Public Property Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    ''' <summary>
    ''' Polled after each downloaded row; setting it True makes GetBeobachtungen return Nothing
    ''' instead of the rows read so far.
    ''' </summary>
    Public Property CancelRequested As Boolean = False
    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub
    ''' <summary>
    ''' Returns True only when the first row's meldung field, trimmed and lower-cased, equals
    ''' "nutzer bekannt". A null table, an empty table or any other text gives False. The hash is
    ''' lower-cased so that an upper-case hex string matches.
    ''' </summary>
    Public Function CheckLoginData(eMail As String, PasswordMD5 As String) As Boolean
        PasswordMD5 = PasswordMD5.ToLower
        Dim URL = String.Format(My.Settings.NaturguckerURL & "?modul=login&service=900&email1={0}&md5={1}", Uri.EscapeDataString(eMail), Uri.EscapeDataString(PasswordMD5.ToLower))
        Dim DT = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, "", "GET", "", 60000, "application/json", Nothing, False)
        If DT Is Nothing Then Return False
        If DT.Rows.Count = 0 Then Return False

        Dim Meldung As String = DT.Rows(0).Item("meldung").ToString.Trim.ToLower
        Select Case Meldung
            Case "nutzer bekannt"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Returns how many observations the service accepted with status "0". LogItems is always
    ''' replaced by a new list, so earlier entries passed in by the caller are dropped.
    ''' </summary>
    Public Function SetBeobachtungen(eMail As String, PasswordMD5 As String, Beobachtungen As List(Of clsREST_Naturgucker_Beobachtung), ByRef LogItems As List(Of NORNERIO.Standard.Components.clsLogItem), Optional oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing) As Integer
        Dim U As New System.Text.StringBuilder
        Dim URL As String
        Dim DT As DataTable
        Dim Anz As Integer = 0
        LogItems = New List(Of Standard.Components.clsLogItem)
        PasswordMD5 = PasswordMD5.ToLower
        ' The login is checked once for the whole batch. On failure the method returns 0 with an
        ' empty LogItems, so the log alone does not show that the login failed.
        If CheckLoginData(eMail, PasswordMD5.ToLower) = False Then Return 0
        For Each B In Beobachtungen
            ' Cancel is checked before and after each observation, and the count of observations
            ' accepted so far is returned.
            If oProgress IsNot Nothing AndAlso oProgress.IsCancelClicked = True Then
                Return Anz
            End If
            If oProgress IsNot Nothing Then
                ' Steps for every observation, including those rejected below, so a bar sized to
                ' Beobachtungen.Count reaches its end.
                oProgress.PerformStep()
            End If
            ' The builder is reused across iterations; without clearing it, each URL would start
            ' with the previous one.
            U.Clear()

            ' Observations missing the fiart, date or anzahl value are logged against their
            ' formatted GUID and skipped without a request. Only the first missing value in this
            ' order is reported.
            If B.fiart = 0 Then
                LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "Art", "", "Es konnte keine Art ermittelt werden.", 0, True))
                Continue For
            End If

            If B.datum Is Nothing Then
                LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "Datum", "", "Es ist kein Datum vorhanden.", 0, True))
                Continue For
            End If

            If B.anzahl = 0 Then
                LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "Anzahl", "", "Es ist keine Anzahl angegeben.", 0, True))
                Continue For
            End If

            U.Append(My.Settings.NaturguckerURL & "?modul=beobachtungen_eintragen&service=900")

            U.Append("&email1=" & Uri.EscapeDataString(eMail))
            U.Append("&md5=" & Uri.EscapeDataString(PasswordMD5.ToLower))

            U.Append("&guid=" & Uri.EscapeDataString(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID).ToLower))
            ' The time is sent only when it is not midnight: 14:05 adds detailzeit=14:05, while
            ' 00:00 sends the date alone.
            If B.datum.Value.Hour > 0 Or B.datum.Value.Minute > 0 Then
                U.Append("&detailzeit=" & B.datum.Value.ToString("HH:mm"))
            End If
            U.Append("&datum=" & B.datum.Value.ToString("dd.MM.yyyy"))

            ' Coordinates are sent only if either is nonzero. ToString follows the current
            ' culture, so a comma decimal such as 52,5 is rewritten as 52.5.
            If B.xWGS84 <> 0 Or B.yWGS84 <> 0 Then
                U.Append("&lat=" & B.yWGS84.ToString.Replace(",", "."))
                U.Append("&lng=" & B.xWGS84.ToString.Replace(",", "."))
            End If

            ' Integer fields go in as plain decimal text; unset ones are sent as 0.
            U.Append("&anzahl=" & B.anzahl)
            U.Append("&fiart=" & B.fiart)
            U.Append("&fialter=" & B.fialter)
            U.Append("&figeschlecht=" & B.figeschlecht)
            U.Append("&fiwas=" & B.fiwas)

            ' If(...,"") turns Nothing into an empty string before escaping, so the parameter is
            ' still sent, just empty.
            U.Append("&geschaetzt=" & Uri.EscapeDataString(If(B.geschaetzt, "")))
            U.Append("&bemerkung=" & Uri.EscapeDataString(If(B.bemerkung, "")))

            URL = U.ToString

            DT = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, "", "GET", "", 60000, "application/json", Nothing, False)

            ' A null table and an empty table get the same log message, and the loop moves on to
            ' the next observation.
            If DT Is Nothing Then
                LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "", "", "Der Webservice konnte die Beobachtung nicht verarbeiten.", 0, True))
                Continue For
            End If

            If DT.Rows.Count = 0 Then
                LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "", "", "Der Webservice konnte die Beobachtung nicht verarbeiten.", 0, True))
                Continue For
            End If

            ' Only the exact text "0" counts as success; any other status is logged as
            ' unprocessed.
            Dim Status As String = DT.Rows(0).Item("status").ToString.Trim.ToLower

            Select Case Status
                Case "0"
                    Anz = Anz + 1
                Case Else
                    LogItems.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(B.GUID), "", "", "Der Webservice konnte die Beobachtung nicht verarbeiten.", 0, True))
            End Select

            If oProgress IsNot Nothing AndAlso oProgress.IsCancelClicked = True Then
                Return Anz
            End If

        Next

        Return Anz
    End Function
    ''' <summary>
    ''' Asks for zero rows at offset 0 and reads the count from the raw response text by string
    ''' position, not by parsing JSON.
    ''' </summary>
    Public Function GetBeobachtungen_Count(eMail As String, PasswordMD5 As String,
                                     Optional StartDatum As Date? = Nothing,
                                     Optional EndDatum As Date? = Nothing,
                                     Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0,
                                     Optional Radius As Integer = 0,
                                     Optional OnlyUserData As Boolean = True) As Integer

        PasswordMD5 = PasswordMD5.ToLower
        Dim URL = GetBeobachtungen_URL(eMail, PasswordMD5, 0, StartDatum, EndDatum, xWGS84, yWGS84, Radius, OnlyUserData, 0)
        Dim Text = Application.NetObjects.RESTFunctions.GetResponse_Text(URL, "GET", "", 60000, "application/json", Nothing)

        ' When "offset" is missing but "meldung" appears after index 0, the text from 8 characters
        ' past "meldung" up to the next "}" is thrown as an ArgumentException; for example, Start
        ' 2 and Ende 30 give Substring(10, 20).
        Dim Start As Integer = Text.IndexOf("offset")
        Dim Ende As Integer
        If Start < 0 Then
            If Text.IndexOf("meldung") > 0 Then
                Start = Text.IndexOf("meldung")
                Ende = Text.IndexOf("}", Start)
                Text = Text.Substring(Start + 8, Ende - Start - 8)
                Throw New ArgumentException(Text)
            End If
        End If

        ' A response with neither marker yields 0.
        If Start < 0 Then Return 0
        Ende = Text.IndexOf(",", Start)
        ' Also covers a missing comma: Ende becomes -1, which is below Start+7, so 0 is returned
        ' instead of calling Substring with a negative length.
        If Ende < Start + 7 Then Return 0
        ' Takes the characters from Start+7 up to the comma, for example Start 10 and Ende 20 give
        ' Substring(17, 3), and returns them only if IsNumber accepts them.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Text.Substring(Start + 7, Ende - Start - 7)) Then
            Return CInt(Text.Substring(Start + 7, Ende - Start - 7))
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Builds the query URL shared by the count and the paged download; the password is lower-cased
    ''' here too, so callers may pass either case.
    ''' </summary>
    Private Function GetBeobachtungen_URL(eMail As String, PasswordMD5 As String, Offset As Integer,
                                     Optional StartDatum As Date? = Nothing,
                                     Optional EndDatum As Date? = Nothing,
                                     Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0,
                                     Optional Radius As Integer = 0,
                                     Optional OnlyUserData As Boolean = True,
                                     Optional AnzahlZeilen As Integer = 100) As String
        Dim U As New System.Text.StringBuilder
        Dim URL As String

        PasswordMD5 = PasswordMD5.ToLower

        U.Append(My.Settings.NaturguckerURL & "?modul=beobachtungen&service=900")

        U.Append("&email1=" & Uri.EscapeDataString(eMail))
        U.Append("&md5=" & Uri.EscapeDataString(PasswordMD5))

        ' The radius is sent only together with coordinates, so a radius without a position has no
        ' effect.
        If xWGS84 <> 0 OrElse yWGS84 <> 0 Then
            U.Append("&lat=" & yWGS84.ToString.Replace(",", "."))
            U.Append("&lng=" & xWGS84.ToString.Replace(",", "."))
            U.Append("&radius=" & Radius)
        End If

        ' offset is the number of rows already read, and zeilen is the page size; the count
        ' request passes 0.
        U.Append("&offset=" & Offset)
        U.Append("&zeilen=" & AnzahlZeilen)

        If StartDatum IsNot Nothing Then
            If IsDate(StartDatum.Value) Then
                U.Append("&datumvon=" & StartDatum.Value.ToString("dd.MM.yyyy"))
            End If
        End If

        If EndDatum IsNot Nothing Then
            If IsDate(EndDatum.Value) Then
                U.Append("&datumbis=" & EndDatum.Value.ToString("dd.MM.yyyy"))
            End If
        End If

        ' The two filters are always sent as 0; only nureigenedaten follows OnlyUserData.
        U.Append("&nurservicenr=0")
        U.Append("&nurexaktverortet=0")
        If OnlyUserData = True Then
            U.Append("&nureigenedaten=1")
        Else
            U.Append("&nureigenedaten=0")
        End If
        URL = U.ToString

        Return URL
    End Function
    ''' <summary>
    ''' Reads pages of 100 rows at a growing offset until a page comes back null or empty, or until
    ''' MaxItems rows are collected. MaxItems 0 means no limit. A failed login returns an empty
    ''' list, and a cancel returns Nothing.
    ''' </summary>
    Public Function GetBeobachtungen(eMail As String, PasswordMD5 As String,
                                     Optional StartDatum As Date? = Nothing,
                                     Optional EndDatum As Date? = Nothing,
                                     Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0,
                                     Optional Radius As Integer = 0,
                                     Optional OnlyUserData As Boolean = True,
                                     Optional MaxItems As Integer = 0) As List(Of clsREST_Naturgucker_Beobachtung)
        Dim URL As String = ""
        Dim DT As DataTable
        Dim L As New List(Of clsREST_Naturgucker_Beobachtung)
        Dim B As clsREST_Naturgucker_Beobachtung
        Dim Datum As String = ""
        Dim Zeit As String = ""
        Dim IDX As Integer = 0
        Dim Finished As Boolean = False
        Dim Offset As Integer = 0
        PasswordMD5 = PasswordMD5.ToLower
        If CheckLoginData(eMail, PasswordMD5) = False Then Return L

        Me.CancelRequested = False

        Do
            ' Lets the UI process messages before each page request, for example a click that sets
            ' CancelRequested.
            System.Windows.Forms.Application.DoEvents()
            IDX = 0
            URL = GetBeobachtungen_URL(eMail, PasswordMD5, Offset, StartDatum, EndDatum, xWGS84, yWGS84, Radius, OnlyUserData, 100)
            DT = Application.NetObjects.RESTFunctions.GetResponse_JSON(URL, "", "GET", "", 60000, "application/json", Nothing, True)

            ' An empty page marks the end of the data; a failed request also ends the loop,
            ' returning the rows read so far in the same way.
            If DT Is Nothing Then Return L
            If DT.Rows.Count = 0 Then Return L

            For Each R As DataRow In DT.Rows
                Datum = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("datum"), "")
                Zeit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("detailzeit"), "")
                ' Counts every row read, so the next page starts after it: after two full pages,
                ' Offset is 200.
                Offset = Offset + 1

                B = New clsREST_Naturgucker_Beobachtung
                With B
                    .GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("guid"), "")
                    .bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("bemerkung"), "")
                    .gruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("gruppe"), "")
                    .gattung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("gattung"), "")
                    .taxon = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("taxon"), "")
                    .artname = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("artname"), "")
                    .vorname = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("vorname"), "")
                    .nachname = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("name"), "")
                    .bundesland = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("bundesland"), "")
                    .land = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("land"), "")
                    .geschaetzt = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("geschaetzt"), "")

                    ' Date and time are combined when the result parses; otherwise the date alone
                    ' is used, and if that fails too, datum stays Nothing.
                    If IsDate(Datum & " " & Zeit) Then
                        .datum = CDate(Datum & " " & Zeit)
                    ElseIf IsDate(Datum) Then
                        .datum = CDate(Datum)
                    End If

                    ' Numeric fields are assigned only when IsNumber accepts the text; otherwise
                    ' the default 0 remains, which SetBeobachtungen treats as missing for fiart
                    ' and anzahl.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fialter"), "")) Then .fialter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fialter"), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fiart"), "")) Then .fiart = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fiart"), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("figeschlecht"), "")) Then .figeschlecht = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("figeschlecht"), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fiwas"), "")) Then .fiwas = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("fiwas"), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("anzahl"), "")) Then .anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("anzahl"), "")

                    ' lat maps to yWGS84 and lng to xWGS84, the same pairing the upload uses.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("lat"), "")) Then .yWGS84 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("lat"), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("lng"), "")) Then .xWGS84 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R.Item("lng"), "")
                End With
                L.Add(B)

                ' Message pumping is throttled: IDX must exceed 10, so DoEvents runs after every
                ' 11th row, and only when Progress is set.
                If Progress IsNot Nothing Then
                    Progress?.PerformStep()
                    IDX = IDX + 1
                    If IDX > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        IDX = 0
                    End If
                End If

                ' Returning Nothing discards the rows collected so far, so callers must check for
                ' Nothing as well as for an empty list.
                If Me.CancelRequested = True Then
                    Return Nothing
                End If

                ' Checked after adding, so the list stops at exactly MaxItems; Finished also ends
                ' the outer page loop.
                If MaxItems > 0 Then
                    If L.Count >= MaxItems Then
                        Finished = True
                        Exit For
                    End If
                End If

            Next
            If Finished = True Then Exit Do
        Loop
        Return L
    End Function
End Class
''' <summary>
''' Holds one observation in the form used both for uploading and for rows read back from the
''' service.
''' </summary>
Public Class clsREST_Naturgucker_Beobachtung
    ''' <summary>
    ''' Nothing means no date, and SetBeobachtungen skips such entries; the time of day decides
    ''' whether detailzeit is sent.
    ''' </summary>
    Public Property datum As Date? = Nothing
    ''' <summary>
    ''' x is sent as lng and y as lat; both being 0 means no position, both on upload and when the
    ''' service returns no numeric value.
    ''' </summary>
    Public Property xWGS84 As Double = 0
    Public Property yWGS84 As Double = 0

    ''' <summary>
    ''' 0 means unset; the upload rejects entries with fiart 0 or anzahl 0.
    ''' </summary>
    Public Property fiart As Integer = 0
    Public Property geschaetzt As String = ""
    Public Property anzahl As Integer = 0
    Public Property fiwas As Integer = 0
    Public Property figeschlecht As Integer = 0
    Public Property fialter As Integer = 0
    Public Property bemerkung As String = ""
    Public Property gruppe As String = ""
    Public Property gattung As String = ""
    Public Property taxon As String = ""
    Public Property artname As String = ""
    ''' <summary>
    ''' On upload it is formatted with FormatGUID_Std and lower-cased; it is also the key used for
    ''' every log entry.
    ''' </summary>
    Public Property GUID As String = ""
    Public Property vorname As String = ""
    ''' <summary>
    ''' Filled from the service's "name" field.
    ''' </summary>
    Public Property nachname As String = ""
    Public Property bundesland As String = ""
    Public Property land As String = ""
End Class
