' Stand-in for Windows' reg.exe, written from this repository's callers (014 clsDataBaseLicense: ADD "HKLM\..." /f /v Name /t REG_SZ /d "Value").
Imports Microsoft.Win32

Namespace RegExeStandIn

    ''' <summary>
    ''' reg ADD KeyName [/v ValueName] [/t REG_SZ|REG_DWORD] [/d Data] [/f]: writes the value into the
    ''' registry the running framework keeps (Mono keeps it in files). Exit code 0 on success, 1 otherwise.
    ''' </summary>
    Public Module Program

        Public Function Main(args() As String) As Integer
            Try
                If args.Length < 2 OrElse args(0).ToUpperInvariant() <> "ADD" Then
                    Console.Error.WriteLine("ERROR: only ADD KeyName [/v Name] [/t Type] [/d Data] [/f] is supported.")
                    Return 1
                End If
                Dim sName As String = "", sType As String = "REG_SZ", sData As String = ""
                For i As Integer = 2 To args.Length - 1
                    Select Case args(i).ToLowerInvariant()
                        Case "/v" : i += 1 : sName = args(i)
                        Case "/t" : i += 1 : sType = args(i).ToUpperInvariant()
                        Case "/d" : i += 1 : sData = args(i)
                    End Select
                Next
                Dim iSep As Integer = args(1).IndexOf("\"c)
                Dim sRoot As String = If(iSep < 0, args(1), args(1).Substring(0, iSep)).ToUpperInvariant()
                Dim sPath As String = If(iSep < 0, "", args(1).Substring(iSep + 1))
                Dim oRoot As RegistryKey
                Select Case sRoot
                    Case "HKLM", "HKEY_LOCAL_MACHINE" : oRoot = Registry.LocalMachine
                    Case "HKCU", "HKEY_CURRENT_USER" : oRoot = Registry.CurrentUser
                    Case "HKU", "HKEY_USERS" : oRoot = Registry.Users
                    Case "HKCR", "HKEY_CLASSES_ROOT" : oRoot = Registry.ClassesRoot
                    Case Else
                        Console.Error.WriteLine("ERROR: Invalid key name.")
                        Return 1
                End Select
                Using oKey As RegistryKey = oRoot.CreateSubKey(sPath)
                    If sType = "REG_DWORD" Then
                        oKey.SetValue(sName, CInt(sData), RegistryValueKind.DWord)
                    Else
                        oKey.SetValue(sName, sData, RegistryValueKind.String)
                    End If
                End Using
                Console.WriteLine("The operation completed successfully.")
                Return 0
            Catch ex As Exception
                Console.Error.WriteLine("ERROR: " & ex.Message)
                Return 1
            End Try
        End Function

    End Module

End Namespace
