' Gathers stateless shared helpers for string building, display truncation, XML child lookup, MIME
' lookup by extension, a LocalDB registry check, exception report formatting, TLS certificate
' validation, symmetric string encryption, and cleanup of files and datasets. GetExceptionText
' builds on GetExceptionSQL to add a stored query to its report. Encrypt and Decrypt share one key
' derivation and must stay identical to remain compatible. No method keeps state between calls.
Option Strict Off
Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports System.Windows.Forms

Namespace Components

Partial Public Class clsGlobalFunctions

    ''' <summary>
    ''' Imports the shell function by ordinal 185 instead of by name; Ansi makes the text, title and
    ''' id strings marshal as ANSI.
    ''' </summary>
    Private Declare Ansi Function SHMessageBoxCheck Lib "shlwapi" Alias "#185" (ByVal hWnd As IntPtr, ByVal MsgBoxText As String, ByVal MsgBoxTitle As String, ByVal MsgBoxStyle As MsgBoxStyle, ByVal iDefault As Integer, ByVal lpszId As String) As Integer

    ''' <summary>
    ''' Builds a delimited list incrementally. The separator is written only before the second and
    ''' later items, and the prefix goes before each item. For example, appending "A" to an empty
    ''' builder and then "B" with prefix "x:" yields "A, x:B".
    ''' </summary>
    Public Shared Sub AppendToStringBuilder(oSB As System.Text.StringBuilder, Value As String, Optional Separator As String = ", ", Optional Praefix As String = "")
        If oSB Is Nothing Then Exit Sub
        ' Blank or whitespace-only values are skipped entirely, so they never produce an empty
        ' entry or a doubled separator.
        If Value.Trim = "" Then Exit Sub
        If oSB.Length > 0 Then oSB.Append(Separator)
        oSB.Append(Praefix + Value)
    End Sub

    ''' <summary>
    ''' Searches only the direct children of oNode, not deeper descendants. The first child whose
    ''' trimmed name matches TagName case-insensitively wins, and its trimmed InnerText is returned.
    ''' DefaultValue comes back when no child matches.
    ''' </summary>
    Public Shared Function GetChildValue(oNode As XmlNode, TagName As String, Optional DefaultValue As String = "") As String
        For i = 0 To oNode.ChildNodes.Count - 1
            If oNode.ChildNodes(i).Name.Trim.ToLower = TagName.Trim.ToLower Then
                Return oNode.ChildNodes(i).InnerText.Trim
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Reports True as soon as any installed-version subkey carries a non-empty ParentInstance
    ''' value. It returns False when the parent key is absent, no subkey qualifies, or the outer
    ''' block raises an error.
    ''' </summary>
    Public Shared Function IsLocalDBInstalled() As Boolean
        Dim vv() As String
        Dim regValue As String = ""
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server Local DB\Installed Versions", False)
            If key Is Nothing Then
                Return False
            End If
            vv = key.GetSubKeyNames
            key.Close()
            For Each v As String In vv
                key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server Local DB\Installed Versions\" + v, False)
                ' A subkey that cannot be read is skipped by this inner handler, so the loop still
                ' checks the remaining versions.
                Try
                    regValue = key.GetValue("ParentInstance", "").ToString
                    key.Close()
                    If regValue.Trim <> "" Then
                        Return True
                    End If
                Catch ex As Exception
                    regValue = Nothing
                End Try
            Next
            Return False
        Catch exc As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Produces a multi-part error report: the message, then the translated inner-exception
    ''' messages and any DebugInfo data, then a condensed call list and any attached query text. If
    ''' any step fails, only exc.Message is returned.
    ''' </summary>
    Public Shared Function GetExceptionText(ByRef exc As Exception) As String
        Dim myStackTrace As New StackTrace()
        Dim oAccess As New NORNERIO.Standard.Components.clsAccess
        Dim exText As New System.Text.StringBuilder
        Dim StackTrace As String = ""
        Dim querySQL As String = ""

        Dim stackList As New System.Text.StringBuilder
        Dim CallStackList As New System.Text.StringBuilder
        Dim found As Boolean = False
        ' exTemp walks down the InnerException chain. The loop collects each inner message once
        ' and stops at the innermost exception.
        Dim exTemp As Exception = exc
        Dim Zeilen As String()
        Dim i As Integer ' Zählvariable für Schleife
        Dim merker As String = "" ' um Doppelzeilen zu vermeiden
        Dim zerlege As String = "" ' (Sub/Function) zerlegen
        Dim Zeilenangabe As String = ""

        Try
            Dim FehlerOrt As String = myStackTrace.GetFrame(1).GetMethod.Name
            Dim fileName As String = myStackTrace.GetFrame(1).GetMethod.ReflectedType.FullName

            ' If the exception has no stack trace (for example, one that was never thrown), this
            ' throws, and the handler returns just the message.
            CallStackList.Append(exc.StackTrace.ToString)
            querySQL = clsGlobalFunctions.GetExceptionSQL(exc)

            While Not found
                If Not exTemp Is Nothing Then
                    If Not exTemp.InnerException Is Nothing Then
                        ' The duplicate check compares the raw inner message against the text
                        ' collected so far, not against the translated text that is appended.
                        If Not stackList.ToString.Contains(exTemp.InnerException.Message) Then
                            If stackList.Length > 0 Then stackList.Append(vbCrLf)
                            stackList.Append(oAccess.TranslateOracleError(exTemp.InnerException.Message))
                        End If
                        ' Each inner stack trace is inserted at the front. The combined text
                        ' therefore runs from the innermost exception's trace to the outer one's.
                        If CallStackList.Length > 0 Then CallStackList.Insert(0, vbCrLf)
                        CallStackList.Insert(0, exTemp.InnerException.StackTrace)

                        exTemp = exTemp.InnerException
                    Else
                        Exit While
                    End If
                Else
                    Exit While
                End If
            End While

            If stackList.Length > 0 Then
                exText.Append("CallStack:" & vbCrLf)
                exText.Append(stackList.ToString)
            End If

            ' The null-conditional chain yields Nothing when Data is missing, and the If treats
            ' that as False.
            If exc?.Data?.Contains("DebugInfo") Then
                If exc.Data("DebugInfo").ToString.Trim <> "" Then
                    If exText.Length > 0 Then exText.Append(vbCrLf & vbCrLf)
                    exText.Append("DebugInfo:" & vbCrLf)
                    exText.Append(exc.Data("DebugInfo").ToString.Trim)
                End If
            End If


            If CallStackList.Length > 0 Then
                Zeilen = Split(CallStackList.ToString, vbCrLf)
                CallStackList.Clear()
                ' Walking the lines backwards reverses the combined trace. The list starts at the
                ' outermost caller of the outer exception and ends at the frame where the
                ' innermost exception was thrown.
                For i = Zeilen.GetUpperBound(0) To Zeilen.GetLowerBound(0) Step -1
                    If Zeilen(i).IndexOf("(") = -1 Then Continue For

                    zerlege = Substring(Zeilen(i).ToString, Zeilen(i).IndexOf("(")).Trim

                    ' Strips the "bei " prefix that German-localized .NET stack traces put before
                    ' each frame.
                    If zerlege.StartsWith("bei ") Then zerlege = zerlege.Substring(4).Trim
                    Zeilenangabe = ""
                    ' Extracts the number after "Zeile ". For example, a line ending in "Zeile
                    ' 42." gives "42" once the text is trimmed and the periods are removed.
                    If Zeilen(i).IndexOf("Zeile ") > 0 Then
                        Zeilenangabe = Zeilen(i).ToString.Substring(Zeilen(i).IndexOf("Zeile ") + 6).Trim
                        Zeilenangabe = Zeilenangabe.Replace(".", "")
                    End If

                    ' Only consecutive repeats are suppressed. merker holds the previous frame
                    ' text, so the same frame reappearing later is kept.
                    If merker <> zerlege Then
                        If CallStackList.Length > 0 Then CallStackList.Append(vbCrLf)
                        If Zeilenangabe <> "" Then
                            CallStackList.Append(zerlege & " (Zeile: " & Zeilenangabe & ")")
                        Else
                            CallStackList.Append(zerlege)
                        End If
                    End If
                    merker = zerlege
                Next
            End If

            If CallStackList.Length > 0 Then
                StackTrace = "Aufrufliste: " + vbCrLf + CallStackList.ToString
            End If

            ' The query section follows the call list, separated by a blank line, or stands alone
            ' when there is no call list.
            If querySQL.Trim <> "" Then
                If StackTrace.Trim = "" Then
                    StackTrace = "Datenbank-Abfrage: " + vbCrLf + querySQL.Trim
                Else
                    StackTrace &= vbCrLf & vbCrLf & "Datenbank-Abfrage: " + vbCrLf + querySQL.Trim
                End If
            End If
            Return exc.Message + vbCrLf + exText.ToString + vbCrLf + StackTrace

        Catch ex As Exception
            Return exc.Message
        End Try
    End Function

    ''' <summary>
    ''' Shortens Text one character at a time until the text plus "..." is narrower than MaxMeasure.
    ''' Each attempt is measured again with the given font. Text that already fits is returned
    ''' unchanged, without an ellipsis.
    ''' </summary>
    Public Shared Function GetMeasuredString(Text As String, MaxMeasure As Integer, TextFont As Font) As String
        Dim TextSize As Size
        Dim newText As String = ""
        TextSize = MeasureString(Text, TextFont)
        If TextSize.Width < MaxMeasure Then
            Return Text
        End If
        newText = Text
        Do
            TextSize = MeasureString(newText & "...", TextFont)
            If TextSize.Width < MaxMeasure Then
                Return (newText & "...")
            Else
                newText = newText.Substring(0, newText.Length - 1)
            End If
            ' Once trimming leaves only whitespace or nothing, that remainder is returned without
            ' the ellipsis.
            If newText.Trim = "" Then
                Return newText
            End If
        Loop
    End Function

    ''' <summary>
    ''' TextRenderer measures with GDI, so the width matches text drawn by TextRenderer, not by
    ''' Graphics.DrawString.
    ''' </summary>
    Public Shared Function MeasureString(Text As String, TextFont As Font) As Size
        Return System.Windows.Forms.TextRenderer.MeasureText(Text, TextFont)
    End Function

    Public Shared Function GetMimeType(FileName As String) As String
        ' GetExtension returns only the last extension, so "a.tar.gz" maps as ".gz". The value is
        ' lowercased so that ".PDF" matches ".pdf".
        Dim extension As String = Path.GetExtension(FileName).Trim.ToLower()

        Select Case extension
            Case ".gpx"
                Return "application/gpx+xml"
            Case ".json"
                Return "application/json"
            Case ".doc"
                Return "application/msword"
            Case ".pdf"
                Return "application/pdf"
            Case ".geojson"
                Return "application/vnd.geo+json"
            Case ".kml"
                Return "application/vnd.google-earth.kml+xml"
            Case ".kmz"
                Return "application/vnd.google-earth.kmz"
            Case ".xls"
                Return "application/vnd.ms-excel"
            Case ".msg"
                Return "application/vnd.ms-outlook"
            Case ".ppt"
                Return "application/vnd.ms-powerpoint"
            Case ".odc"
                Return "application/vnd.oasis.opendocument.chart"
            Case ".odf"
                Return "application/vnd.oasis.opendocument.formula"
            Case ".odg"
                Return "application/vnd.oasis.opendocument.graphics"
            Case ".odi"
                Return "application/vnd.oasis.opendocument.image"
            Case ".odp"
                Return "application/vnd.oasis.opendocument.presentation"
            Case ".ods"
                Return "application/vnd.oasis.opendocument.spreadsheet"
            Case ".odt"
                Return "application/vnd.oasis.opendocument.text"
            Case ".pptx"
                Return "application/vnd.openxmlformats-officedocument.presentationml.presentation"
            Case ".xlsx"
                Return "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet"
            Case ".docx"
                Return "application/vnd.openxmlformats-officedocument.wordprocessingml.document"
            Case ".7z"
                Return "application/x-7z-compressed"
            Case ".gz"
                Return "application/x-gzip"
            Case ".rar"
                Return "application/x-rar-compressed"
            Case ".tar"
                Return "application/x-tar"
            Case ".xmind"
                Return "application/x-xmind"
            Case ".xml"
                Return "application/xml"
            Case ".zip"
                Return "application/zip"
            Case ".aac"
                Return "audio/aac"
            Case ".mpg"
                Return "audio/mpeg"
            Case ".mpeg"
                Return "audio/mpeg"
            Case ".mp3"
                Return "audio/mpeg"
            Case ".opus"
                Return "audio/opus"
            Case ".wav"
                Return "audio/wav"
            Case ".wma"
                Return "audio/x-ms-wma"
            Case ".bmp"
                Return "image/bmp"
            Case ".gif"
                Return "image/gif"
            Case ".heic"
                Return "image/heic"
            Case ".heif"
                Return "image/heif"
            Case ".jpg"
                Return "image/jpeg"
            Case ".jpeg"
                Return "image/jpeg"
            Case ".png"
                Return "image/png"
            Case ".tiff"
                Return "image/tiff"
            Case ".tif"
                Return "image/tiff"
            Case ".webp"
                Return "image/webp"
            Case ".eml"
                Return "message/rfc822"
            Case ".csv"
                Return "text/csv"
            Case ".txt"
                Return "text/plain"
            Case ".mp4"
                Return "video/mp4"
            Case ".mov"
                Return "video/quicktime"
            Case ".m4v"
                Return "video/x-m4v"
            Case ".wmv"
                Return "video/x-ms-wmv"
            Case ".avi"
                Return "video/x-msvideo"
            ' Unknown extensions and names without an extension give an empty string rather than a
            ' generic binary type.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Counts character mismatches at equal positions plus the length difference; inserted
    ''' characters are not aligned. "abc" against "abxd" gives 1 + 1 = 2, but "abc" against "xabc"
    ''' gives 3 + 1 = 4.
    ''' </summary>
    Public Shared Function NumTextChanges(Text1 As String, Text2 As String) As Integer
        Dim NumChanges As Integer = 0

        If Text1.Length <= Text2.Length Then
            For i As Integer = 0 To Text1.Length - 1
                If Text1(i) <> Text2(i) Then
                    NumChanges = NumChanges + 1
                End If
            Next
            NumChanges = NumChanges + (Text2.Length - Text1.Length)
        Else
            For i As Integer = 0 To Text2.Length - 1
                If Text1(i) <> Text2(i) Then
                    NumChanges = NumChanges + 1
                End If
            Next
            NumChanges = NumChanges + (Text1.Length - Text2.Length)
        End If
        Return NumChanges
    End Function

    ''' <summary>
    ''' Returns the Data("Query") entry of ex itself if present. Otherwise it returns the entry from
    ''' the nearest inner exception that has one, or an empty string.
    ''' </summary>
    Public Shared Function GetExceptionSQL(ex As Exception) As String
        Dim exTemp As Exception = ex
        If ex Is Nothing Then Return ""

        If ex?.Data?.Contains("Query") Then
            Return ex.Data("Query").ToString
        End If

        While True
            If exTemp.InnerException IsNot Nothing Then
                If exTemp.InnerException.Data?.Contains("Query") Then
                    Return exTemp.InnerException.Data("Query").ToString
                Else
                    exTemp = exTemp.InnerException
                End If
            Else
                Return ""
            End If
        End While
    End Function

    ''' <summary>
    ''' Matches the RemoteCertificateValidationCallback signature. It either returns True or throws
    ''' an exception carrying a German message, so a rejection reaches the caller as an exception
    ''' rather than as False.
    ''' </summary>
    Public Shared Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Dim valid As Boolean = False
        If certificate Is Nothing Then
            Throw New ArgumentNullException("certificate")
        End If

        ' valid is set only for HttpWebRequest senders whose URI contains one of the two
        ' configured host fragments. It switches on the stricter subject and issuer checks further
        ' down.
        If TypeOf sender Is System.Net.HttpWebRequest Then
            If DirectCast(sender, System.Net.HttpWebRequest).RequestUri.AbsoluteUri.ToLower.Contains(".gis-portal.example") Then
                valid = True
            End If
            If DirectCast(sender, System.Net.HttpWebRequest).RequestUri.AbsoluteUri.ToLower.Contains(".vendor-site.example") Then
                valid = True
            End If
        Else
            valid = False
        End If

        ' Any reported policy error is rejected for every host, before the other checks run.
        If sslPolicyErrors <> System.Net.Security.SslPolicyErrors.None Then
            Throw New Exception("Das Zertifikat ist nicht gültig.")
        End If

        ' Identical subject and issuer are treated as a self-signed certificate, and this check
        ' applies only to the matched hosts.
        If valid Then
            If certificate.Subject.Trim.ToLower = certificate.Issuer.Trim.ToLower Then
                Throw New Exception("Selbst-signierte Zertifikate sind für diese Anwendung nicht gültig.")
            End If
        End If

        If chain IsNot DBNull.Value Then
            If chain.ChainStatus IsNot DBNull.Value Then
                ' An untrusted root gets its own message. Any other non-NoError chain status is
                ' rejected with a general message.
                For Each status As System.Security.Cryptography.X509Certificates.X509ChainStatus In chain.ChainStatus
                    If status.Status = System.Security.Cryptography.X509Certificates.X509ChainStatusFlags.UntrustedRoot Then
                        Throw New Exception("Das Zertifikat stammt von einer nicht vertrauenswürdigen Zertifizierungsstelle. Es ist für diese Anwendung nicht gültig.")
                    ElseIf status.Status <> System.Security.Cryptography.X509Certificates.X509ChainStatusFlags.NoError Then
                        Throw New Exception("Das Zertifikat konnte nicht geprüft werden. Es ist für diese Anwendung nicht gültig.")
                    End If
                Next
            End If
        End If

        'Checking the validaty date
        If IsDate(certificate.GetExpirationDateString()) Then
            ' The expiry string is parsed with the current culture and compared with local time.
            ' If the string does not parse as a date, the check is skipped.
            If CDate(certificate.GetExpirationDateString()) < Now Then
                Throw New Exception("Das Zertifikat ist nicht mehr gültig.")
            End If
        End If

        ' For the matched hosts, the subject must contain one of the listed names, or the issuer
        ' and subject must match the specific pair in the last test; otherwise the certificate is
        ' rejected.
        If valid Then  'Eigene zusätzliche Prüfung
            If certificate.Subject.Trim.ToLower.Contains("*.vendor-site.example".ToLower) Then Return True
            If certificate.Subject.Trim.ToLower.Contains("*.gis-portal.example".ToLower) Then Return True
            If certificate.Subject.Trim.ToLower.Contains("service.vendor-site.example".ToLower) Then Return True
            If certificate.Subject.Trim.ToLower.Contains("service.gis-portal.example".ToLower) Then Return True
            If certificate.Subject.Trim.ToLower.Contains("Example Vendor GmbH".ToLower) Then Return True
            If certificate.Issuer.Trim.ToLower.Contains("Let's Encrypt".ToLower) AndAlso certificate.Subject.Trim.ToLower.Contains("maps.gis-portal.example".ToLower) Then Return True

            Throw New Exception("Das Zertifikat ist für diese Anwendung nicht gültig.")
        End If

        ' Other hosts that passed the error, chain and expiry checks are accepted.
        Return True
    End Function

    ''' <summary>
    ''' Encrypts the UTF-16 bytes of Text with AES and returns Base64. The key and IV come from the
    ''' fixed passphrase and salt, which Decrypt repeats exactly.
    ''' </summary>
    Public Shared Function Encrypt(Text As String) As String
        Dim secretKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim clearText() As Byte
        clearText = System.Text.Encoding.Unicode.GetBytes(Text)

        ' Whitespace-only input returns an empty string instead of ciphertext, and Decrypt maps an
        ' empty string back to empty.
        If Text.Trim = "" Then Return ""

        Using aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
            Dim pdb As New Security.Cryptography.Rfc2898DeriveBytes(secretKey, New Byte() {&H0, &H0, &H0, &H0, &H0, _
               &H0, &H0, &H0, &H0, &H0, &H0, &H0, _
               &H0})
            ' Rfc2898DeriveBytes continues one output stream, so the IV is the 16 bytes after the
            ' 32-byte key. Changing this order or the sizes would make existing ciphertexts
            ' undecryptable.
            aes.Key = pdb.GetBytes(32)
            aes.IV = pdb.GetBytes(16)
            Using ms As New System.IO.MemoryStream()
                Using cs As New Security.Cryptography.CryptoStream(ms, aes.CreateEncryptor(), Security.Cryptography.CryptoStreamMode.Write)
                    cs.Write(clearText, 0, clearText.Length)
                    ' Closing the CryptoStream flushes the final padded block into ms before
                    ' ToArray reads it; MemoryStream.ToArray still works after the stream is
                    ' closed.
                    cs.Close()
                End Using
                Text = Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
        Return Text
    End Function

    ''' <summary>
    ''' Reverses Encrypt with the same key derivation. Invalid Base64, a wrong padding block or any
    ''' other failure yields an empty string instead of an exception.
    ''' </summary>
    Public Shared Function Decrypt(Text As String) As String
        Try
            Dim secretKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
            Dim cipherText() As Byte

            If Text.Trim = "" Then Return ""

            cipherText = Convert.FromBase64String(Text)

            Using aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
                Dim pdb As New Security.Cryptography.Rfc2898DeriveBytes(secretKey, New Byte() {&H0, &H0, &H0, &H0, &H0, _
                   &H0, &H0, &H0, &H0, &H0, &H0, &H0, _
                   &H0})
                aes.Key = pdb.GetBytes(32)
                aes.IV = pdb.GetBytes(16)
                Using ms As New System.IO.MemoryStream()
                    Using cs As New Security.Cryptography.CryptoStream(ms, aes.CreateDecryptor(), Security.Cryptography.CryptoStreamMode.Write)
                        cs.Write(cipherText, 0, cipherText.Length)
                        cs.Close()
                    End Using
                    Text = System.Text.Encoding.Unicode.GetString(ms.ToArray())
                End Using
            End Using
            Return Text
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Only the existence check is done first; Delete can still throw if the file is locked or
    ''' access is denied.
    ''' </summary>
    Public Shared Sub TryDelete(sFile As String)
        If IO.File.Exists(sFile) = True Then
            IO.File.Delete(sFile)
        End If
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's variable be set to Nothing. The null-conditional calls make a
    ''' Nothing dataset a no-op.
    ''' </summary>
    Public Shared Sub DisposeDataset(ByRef oDataset As System.Data.DataSet)
        oDataset?.Clear()
        oDataset?.Tables?.Clear()
        oDataset?.Dispose()
        oDataset = Nothing
        ' Forces a full garbage collection on every call, which blocks the calling thread while it
        ' runs.
        GC.Collect()
    End Sub

End Class

End Namespace
