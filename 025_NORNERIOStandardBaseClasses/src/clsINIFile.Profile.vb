''' <summary>
''' The private-profile calls of clsINIFile. On Windows they go to the kernel32 API; elsewhere (Mono on
''' Linux has no kernel32) the same rules are applied to the file in managed code: sections and keys
''' are found without regard to case, a missing key gives the default, a value of Nothing removes the
''' key and a key of Nothing removes the whole section; the file is created when it is written.
''' </summary>
Partial Public Class clsINIFile

    ''' <summary>
    ''' Read once per process; Mono on Linux reports PlatformID.Unix, which selects the managed code
    ''' below.
    ''' </summary>
    Private Shared ReadOnly IsWindows As Boolean = (Environment.OSVersion.Platform = PlatformID.Win32NT)

    ''' <summary>
    ''' In the managed path, a missing file, section or key, or a Nothing section or key, gives
    ''' DefaultValue, with Nothing read as empty. A found value is the text after the first "=",
    ''' trimmed, with one pair of matching quotes removed, so  Name = "a b"  gives  a b .
    ''' </summary>
    Private Shared Function GetPrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String,
                                                    ByVal ReturnedString As System.Text.StringBuilder, ByVal Size As Integer, ByVal FileName As String) As Integer
        If IsWindows Then Return GetPrivateProfileStringApi(Section, Key, DefaultValue, ReturnedString, Size, FileName)
        Dim lines = ReadProfile(FileName)
        Dim value As String = If(DefaultValue, "")
        Dim keyIndex = FindKey(lines, Section, Key)
        If keyIndex >= 0 Then
            value = lines(keyIndex).Substring(lines(keyIndex).IndexOf("="c) + 1).Trim()
            If value.Length >= 2 AndAlso ((value.StartsWith("""") AndAlso value.EndsWith("""")) OrElse (value.StartsWith("'") AndAlso value.EndsWith("'"))) Then
                value = value.Substring(1, value.Length - 2)
            End If
        End If
        ' Keeps Size - 1 characters, as the API keeps room for its terminating null. For example,
        ' Size 5 and abcdefg give abcd and return 4; a Size of 0 or less gives an empty string.
        If value.Length > Size - 1 Then value = value.Substring(0, Math.Max(Size - 1, 0))
        ReturnedString.Length = 0
        ReturnedString.Append(value)
        Return value.Length
    End Function

    ''' <summary>
    ''' The managed path rewrites the whole file in the system default code page and returns 1 even
    ''' when nothing matched. A failing write throws from File.WriteAllLines rather than returning
    ''' 0.
    ''' </summary>
    Private Shared Function WritePrivateProfileString(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String) As Integer
        If IsWindows Then Return WritePrivateProfileStringApi(Section, Key, Value, FileName)
        Dim lines = ReadProfile(FileName)
        Dim sectionIndex = FindSection(lines, Section)
        If Key Is Nothing Then
            ' Removes the header and every line up to the next line starting with "[", including
            ' blank lines and comments.
            If sectionIndex >= 0 Then lines.RemoveRange(sectionIndex, SectionEnd(lines, sectionIndex) - sectionIndex)
        Else
            Dim keyIndex = FindKey(lines, Section, Key)
            If Value Is Nothing Then
                If keyIndex >= 0 Then lines.RemoveAt(keyIndex)
            ElseIf keyIndex >= 0 Then
                ' The whole line is replaced, so the key takes the casing passed in, and the
                ' spacing around "=" is lost.
                lines(keyIndex) = Key & "=" & Value
            ElseIf sectionIndex >= 0 Then
                Dim insertAt = SectionEnd(lines, sectionIndex)
                ' Steps back over trailing blank lines so the new key follows the section's last
                ' entry. For example, [A], x=1, blank, [B] plus y=2 gives [A], x=1, y=2, blank,
                ' [B].
                While insertAt > sectionIndex + 1 AndAlso lines(insertAt - 1).Trim() = ""
                    insertAt -= 1
                End While
                lines.Insert(insertAt, Key & "=" & Value)
            Else
                ' A missing section is appended at the end of the file, with no blank line before
                ' it.
                lines.Add("[" & Section & "]")
                lines.Add(Key & "=" & Value)
            End If
        End If
        System.IO.File.WriteAllLines(FileName, lines, System.Text.Encoding.Default)
        Return 1
    End Function

    ''' <summary>
    ''' The managed path does not use NoKey or NoSetting.
    ''' </summary>
    Private Shared Function DeletePrivateProfileSection(ByVal Section As String, ByVal NoKey As Integer, ByVal NoSetting As Integer, ByVal FileName As String) As Integer
        If IsWindows Then Return DeletePrivateProfileSectionApi(Section, NoKey, NoSetting, FileName)
        Return WritePrivateProfileString(Section, Nothing, Nothing, FileName)
    End Function

    Private Shared Function ReadProfile(ByVal FileName As String) As List(Of String)
        If Not System.IO.File.Exists(FileName) Then Return New List(Of String)
        Return New List(Of String)(System.IO.File.ReadAllLines(FileName, System.Text.Encoding.Default))
    End Function

    ''' <summary>
    ''' The first header whose trimmed name matches without regard to case wins, so "[ Main ]" is
    ''' found for "main", and a later duplicate section is never reached.
    ''' </summary>
    Private Shared Function FindSection(ByVal Lines As List(Of String), ByVal Section As String) As Integer
        For i As Integer = 0 To Lines.Count - 1
            Dim t = Lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") AndAlso String.Equals(t.Substring(1, t.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Shared Function SectionEnd(ByVal Lines As List(Of String), ByVal SectionIndex As Integer) As Integer
        Dim i = SectionIndex + 1
        ' Any line starting with "[" ends the section, even one without a closing bracket.
        While i < Lines.Count AndAlso Not Lines(i).Trim().StartsWith("[")
            i += 1
        End While
        Return i
    End Function

    Private Shared Function FindKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String) As Integer
        Dim sectionIndex = FindSection(Lines, Section)
        If sectionIndex < 0 OrElse Key Is Nothing Then Return -1
        For i As Integer = sectionIndex + 1 To SectionEnd(Lines, sectionIndex) - 1
            Dim pos = Lines(i).IndexOf("="c)
            ' pos > 0 skips lines that have no "=" or that start with it. Only the first matching
            ' key in the first matching section is found.
            If pos > 0 AndAlso String.Equals(Lines(i).Substring(0, pos).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Class
