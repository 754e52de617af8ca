Public Class General
    ''' <summary>
    ''' Returns the largest number following any "/Count" marker in the file's text, or -1 when the
    ''' file is missing, not a PDF, or has no numeric count.
    ''' </summary>
    Public Function PDFPages(ByVal sFileName As String) As Integer
        Try
            If System.IO.File.Exists(sFileName) Then
                Dim oFile As New System.IO.FileInfo(sFileName)
                ' The comparison ignores case, so ".PDF" files are accepted too.
                If String.Equals(oFile.Extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
                    Using oInput As New System.IO.StreamReader(sFileName)
                    ' Starting at -1 makes a PDF with no numeric count indistinguishable from a
                    ' failure.
                    Dim iPages As Integer = -1
                    While oInput.EndOfStream = False
                        Dim sLine As String = oInput.ReadLine()
                        If sLine.Contains("/Count") Then
                            Dim iIndex As Integer = sLine.IndexOf("/Count")
                            ' Searching from one past the marker finds the next slash, which ends
                            ' the count.
                            Dim iEnd As Integer = sLine.IndexOf("/", iIndex + 1)
                            Dim sCount As String
                            If iEnd > -1 Then
                                ' Offset 7 skips "/Count" and one separator, so "/Count 12/Kids"
                                ' yields "12".
                                sCount = sLine.Substring(iIndex + 7, Math.Max(iEnd - iIndex - 7, 0))
                            Else
                                ' With no later slash the rest of the line is used; Math.Min keeps
                                ' the start valid when "/Count" ends the line.
                                sCount = sLine.Substring(Math.Min(iIndex + 7, sLine.Length))
                            End If
                            ' A non-numeric count keeps the scan going; the largest numeric one is
                            ' returned.
                            sCount = System.Text.RegularExpressions.Regex.Match(sCount, "^\s*-?\d+").Value
                            If IsNumeric(sCount) Then
                                ' A count too large for Integer makes CInt throw, so the Catch
                                ' returns -1.
                                iPages = Math.Max(iPages, CInt(sCount))
                            End If
                        End If
                    End While
                    oInput.Close()
                    Return iPages
                    End Using
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        Catch ex As Exception
            ' Any exception while reading, such as an unreadable file, yields -1.
            Return -1
        End Try
    End Function
End Class
