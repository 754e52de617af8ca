''' <summary>
''' Checks software licences held on a hardware dongle through the native matrix32.dll, either
''' locally or through a network licence file. LoginLicence, LogoutLicense and ReadDongleData all
''' run the same sequence. They call Init_MatrixAPI, then SetConfig_MatrixNet with the access mode
''' and file, then GetConfig_MatrixNet(1), then loop over dongles 1 to Dongle_Count(85) and stop at
''' the first dongle that answers without error. HasLicense builds on this by logging in and
''' straight out again, and failing native codes are turned into German messages by GetErrDesc and
''' handed back through the optional ByRef sErrDesc. The licence file path can be looked up in or
''' written to HKEY_LOCAL_MACHINE through a lazily created clsRegistry, keyed by AppTitle.
''' </summary>
Public Class clsMatrix
    ''' <summary>
    ''' Created on first use by the LicenseFile getter or setter and reused for every later registry
    ''' call.
    ''' </summary>
    Private _Reg As clsRegistry = Nothing


    ''' <summary>
    ''' Registry subkey name used to find and store the licence file; while it is empty the getter
    ''' returns "" unless a path was set explicitly, and the setter writes nothing to the registry.
    ''' </summary>
    Private _AppTitle As String = ""

    Public Property AppTitle As String
        Get
            AppTitle = _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
        End Set
    End Property


    Private _LicenseFile As String = ""
    ''' <summary>
    ''' Returns the explicitly set path first; otherwise it tries four HKEY_LOCAL_MACHINE keys in
    ''' turn and returns the first non-empty Licensefile value, or "" when none has one.
    ''' </summary>
    Public Property LicenseFile As String
        Get
            ' A value made only of spaces counts as unset, so the registry search still runs.
            If Not _LicenseFile.Trim = "" Then Return _LicenseFile

            If Not _AppTitle = "" Then
                If _Reg Is Nothing Then _Reg = New clsRegistry

                Dim intRet As String

                'Zuerst die Laufzeitumgebung abklappern
                intRet = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\" & _AppTitle, "Licensefile", "")
                If Not intRet = "" Then Return intRet
                ' Same subkey under Wow6432Node, where a 32-bit program's entries land on 64-bit
                ' Windows.
                intRet = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\" & _AppTitle, "Licensefile", "")
                If Not intRet = "" Then Return intRet


                '2. Direkte Referenz auf melrevik
                intRet = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\" & _AppTitle, "Licensefile", "")
                ' The third and fourth lookups place AppTitle under a fixed vendor subkey of
                ' Software, again plain first and Wow6432Node second.
                If Not intRet = "" Then Return intRet

                intRet = _Reg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\melrevik GmbH\" & _AppTitle, "Licensefile", "")
                If Not intRet = "" Then Return intRet

            End If
            Return ""
        End Get
        Set(ByVal value As String)
            ' The value is kept in memory even when AppTitle is empty, so the getter returns it
            ' without touching the registry.
            _LicenseFile = value

            If Not _AppTitle = "" Then
                If _Reg Is Nothing Then _Reg = New clsRegistry
                ' Only Software\AppTitle is written; the Wow6432Node and vendor keys the getter
                ' also reads are left as they are. Writing under HKEY_LOCAL_MACHINE normally needs
                ' administrative rights.
                _Reg.SaveSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "SOFTWARE\" & _AppTitle, "Licensefile", value)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Tells GetErrDesc which native call a return code came from, since the same number means
    ''' different things per call.
    ''' </summary>
    Public Enum eMatrixAPI
        Init_MatrixAPI = 1
        GetConfig_MatrixNet
        LogIn_MatrixNet
        LogOut_MatrixNet
    End Enum

    ''' <summary>
    ''' Maps a native return code to a German message for the given call. A code of 0 gives an empty
    ''' string, except for Init_MatrixAPI, which has a success text. Any code not listed gives
    ''' "Unbekannter Fehlercode.". Example: LogIn_MatrixNet with -31 returns the no-free-UserSlot
    ''' message.
    ''' </summary>
    Private Function GetErrDesc(ByVal API As eMatrixAPI, ByVal ErrNumer As Long) As String
        Select Case API
            Case eMatrixAPI.Init_MatrixAPI
                Select Case ErrNumer
                    Case 0
                        Return "Die API wurde erfolgreich gestartet."
                    Case -1
                        Return "Die 32-Bit API (DLL) wurde nicht gefunden. Dieser Returncode wird nur von der 16-Bit API zurückgegeben."
                    Case -10
                        Return "Die API ist gerade von einer anderen Applikation belegt. Dieser Rückgabewert kann nur dann auftreten, wenn die Option »Gemeinsamer Zugriff auf die parallele Schnittstelle« aktiviert wurde."
                    Case -20
                        Return "Beim Zugriff auf den LPT-Treiber ist ein Fehler aufgetreten."
                    Case -21
                        Return "Eine alte LPT-Treiberversion wurde gefunden, die API kann diesen LPT-Treiber nicht verwenden. Installieren Sie den neueren LPT-Treiber."
                    Case -22
                        Return "Eine alte USB-Treiberversion wurde gefunden, die API kann diesen USB-Treiber nicht verwenden. Installieren Sie den neueren USB-Treiber."
                    Case Else
                        Return "Unbekannter Fehlercode."

                End Select
            Case eMatrixAPI.GetConfig_MatrixNet
                Select Case ErrNumer
                    Case 0
                        Return ""
                    Case -1
                        Return "Die angeforderte Kategorie konnte nicht gelesen werden, oder der Netzwerk-Zugriff wurde noch nicht aktiviert (siehe SetConfig_MatrixNet)."
                    Case -7
                        Return "Die angegebene Kategorie ist unbekannt."

                    Case -32
                        Return "Die Server-Datei wurde nicht gefunden."

                    Case -33
                        Return "Die Server-Datei kann nicht belegt werden, da diese gerade von einer anderen Anwendung belegt ist."
                    Case -34
                        Return "Beim Zugriff auf den Server-Datei-Port ist ein Fehler aufgetreten."

                    Case -35
                        Return "Das MxNet Serverprogramm ist inaktiv. Bitte verständigen Sie den zuständigen Systemadministrator."

                    Case Else
                        Return "Unbekannter Fehlercode."

                End Select

            Case eMatrixAPI.LogIn_MatrixNet
                Select Case ErrNumer
                    Case 0
                        Return ""
                    Case -1
                        Return "Der mit ’DngNr’ angegebene Dongle oder die mit ’AppSlot’ angegebene Feldnummer (»Application-Slot«) wurde nicht gefunden."

                    Case -2

                        Return "Der angegebene ’UserCode’ entspricht nicht dem UserCode aus dem Dongle."
                    Case -31
                        Return "Es ist kein UserSlot mehr frei, der LogIn wurde nicht durchgeführt."

                    Case -32
                        Return "Die Server-Datei wurde nicht gefunden."

                    Case -33
                        Return "Die Server-Datei kann nicht belegt werden, da diese gerade von einer anderen Anwendung belegt ist."
                    Case -34
                        Return "Beim Zugriff auf den Server-Datei-Port ist ein Fehler aufgetreten."

                    Case -35
                        Return "Das MxNet Serverprogramm ist inaktiv. Bitte verständigen Sie den zuständigen Systemadministrator."

                    Case Else
                        Return "Unbekannter Fehlercode."
                End Select
            ' Logout shares the login texts for -1, -2 and -31 to -34; -35 has no entry here and
            ' falls to the unknown-code text.
            Case eMatrixAPI.LogOut_MatrixNet
                Select Case ErrNumer
                    Case 0
                        Return ""
                    Case -1
                        Return "Der mit ’DngNr’ angegebene Dongle oder die mit ’AppSlot’ angegebene Feldnummer (»Application-Slot«) wurde nicht gefunden."

                    Case -2

                        Return "Der angegebene ’UserCode’ entspricht nicht dem UserCode aus dem Dongle."

                    Case -31
                        Return "Es ist kein UserSlot mehr frei, der LogIn wurde nicht durchgeführt."

                    Case -32
                        Return "Die Server-Datei wurde nicht gefunden."

                    Case -33
                        Return "Die Server-Datei kann nicht belegt werden, da diese gerade von einer anderen Anwendung belegt ist."
                    Case -34
                        Return "Beim Zugriff auf den Server-Datei-Port ist ein Fehler aufgetreten."

                    Case Else
                        Return "Unbekannter Fehlercode."
                End Select

            ' An API value outside the enum yields an empty message.
            Case Else
                Return ""
        End Select


    End Function

    Public Enum eDongelNummern
        Entwicklung_Velbeno = 1253552393
        MisaTia_Dresden = 1253552394
        MisaTia_Dresden_2 = 1268406840
        Entwicklung_Syvolin = 1258466948
        Entwicklung_Telririx = 1258466950
        Selmevik_Dalnevan = 1268406837
    End Enum
    ''' <summary>
    ''' Passed as the UserCode argument to every login, logout and read call, widened to Integer
    ''' there; according to GetErrDesc, a mismatch with the dongle comes back as -2.
    ''' </summary>
    Private Const UserCode As Short = 15021
    ''' <summary>
    ''' Field numbers on the dongle; the value is passed as AppSlot to login and logout, and as the
    ''' read position FPos in ReadDongleData.
    ''' </summary>
    Public Enum eMartixPlace
        Entwicklung = 1
        GisAdmin = 5
        MultiBaseCS_RefPflege = 6
        MultiBaseCS = 7
        MultiBaseCS_Transaktion = 8
        MultiBaseCS_MagicMapsSupport = 9
        MultiBaseCS_PMFSupport = 10
        MultiBaseCS_XMLImport = 11
        MultiBaseCS_WriteGISTable = 12
    End Enum
    ''' <summary>
    ''' Because these are Declare statements, matrix32.dll is loaded on the first call, so a missing
    ''' DLL surfaces as an exception at that point rather than at start-up.
    ''' </summary>
    Private Declare Function Dongle_Count Lib "matrix32.dll" (ByVal DNG_Port As Short) As Short
    Private Declare Function Init_MatrixAPI Lib "matrix32.dll" () As Short
    Private Declare Function SetConfig_MatrixNet Lib "matrix32.dll" (ByVal nAccess As Short, ByRef nFile As String) As Short
    Private Declare Function GetConfig_MatrixNet Lib "matrix32.dll" (ByVal Category As Short) As Integer
    Private Declare Function LogIn_MatrixNet Lib "matrix32.dll" (ByVal UserCode As Integer, ByVal AppSlot As Short, ByVal DNG_Nr As Short) As Short
    Private Declare Function LogOut_MatrixNet Lib "matrix32.dll" (ByVal UserCode As Integer, ByVal AppSlot As Short, ByVal DNG_Nr As Short) As Short


    Private Declare Function Dongle_ReadDataEx Lib "matrix32.dll" (ByVal UserCode As Integer, ByRef Data As Integer, ByVal FPos As Short, ByVal Count As Short, ByVal DNG_Nr As Short, ByVal PortNr As Short) As Short
    Private Declare Function Dongle_ReadData Lib "matrix32.dll" (ByVal UserCode As Integer, ByRef Data() As Integer, ByVal Count As Short, ByVal DNG_Nr As Short, ByVal PortNr As Short) As Short

    ''' <summary>
    ''' Access mode passed as nAccess to SetConfig_MatrixNet; callers treat a return of 1 as network
    ''' mode active and 0 as local.
    ''' </summary>
    Public Enum eMatrixZugang
        Lokal = 0
        Netzwerk = 1
    End Enum
    ''' <summary>
    ''' Returns the Integer stored at position Field on the first dongle whose read reports a
    ''' positive status. It returns -1 when the API cannot start, when no dongle answers, or when
    ''' any exception occurs, so a stored value of -1 cannot be told apart from failure.
    ''' </summary>
    Public Function ReadDongleData(ByVal Zugang As eMatrixZugang, ByVal sLicenceFile As String, ByVal Field As eMartixPlace) As Integer
        'Wenn das Programm über Matrix autorisiert ist, 
        'Dann wird die Seriennummer als Integer übergeben,
        'bei Fehler wird natürlich -1 zurückgegeben.
        Try

            Dim Returncode As Integer
            Dim Data As Integer

            ' Every public entry point starts the API anew; here any non-zero status ends the read
            ' with -1.
            Returncode = Init_MatrixAPI()
            If Not Returncode = 0 Then Return -1

            Returncode = SetConfig_MatrixNet(Zugang, sLicenceFile) 'Switch CategoryFile (Network)
            ' A return of 1 means the network file is in use, so the category check must pass
            ' first. A return of 0 means local access, and the dongles are read directly. Any
            ' other value falls through to -1.
            If Returncode = 1 Then
                ' Category 1 must report a positive value before any dongle is read; otherwise the
                ' method ends with -1.
                Returncode = GetConfig_MatrixNet(1) ' Niveau
                If Returncode > 0 Then
                    Dim i As Short
                    ' Dongle numbers start at 1; when Dongle_Count returns 0 the loop body never
                    ' runs and -1 is returned.
                    For i = 1 To Dongle_Count(85)

                        ' Reads one value (Count 1) at position Field from dongle i into Data
                        ' through ByRef; the loop moves on to the next dongle unless the status is
                        ' positive.
                        Returncode = Dongle_ReadDataEx(UserCode, Data, Field, 1, i, 85)
                        If Returncode > 0 Then
                            Return Data
                        End If
                    Next

                End If

            ElseIf Returncode = 0 Then
                Dim i As Short
                For i = 1 To Dongle_Count(85)
                    Returncode = Dongle_ReadDataEx(UserCode, Data, Field, 1, i, 85)
                    If Returncode > 0 Then
                        Return Data
                    End If
                Next
            End If
            Return -1

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Checks a slot by logging in and immediately out; the result is True only when LoginLicence
    ''' returns a non-negative value. Messages from both calls are discarded, so sErrDesc stays as
    ''' the caller passed it.
    ''' </summary>
    Public Function HasLicense(ByVal Zugang As eMatrixZugang, ByVal sLicenceFile As String, ByVal AppSlot As eMartixPlace, Optional ByRef sErrDesc As String = "") As Boolean
        Try

            If Me.LoginLicence(Zugang, sLicenceFile, AppSlot, "") < 0 Then
                Return False
            End If

            ' The logout result is ignored, so True depends on the login alone.
            Me.LogoutLicense(sLicenceFile, AppSlot, "")

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the first non-negative LogIn_MatrixNet status across the dongles. On failure it
    ''' returns the last negative status, or -100099 when initialisation or the category check
    ''' fails, with sErrDesc set from GetErrDesc. When SetConfig does not report network mode, it
    ''' falls back to a local read of the slot and returns 0 or -1.
    ''' </summary>
    Public Function LoginLicence(ByVal Zugang As eMatrixZugang, ByVal sLicenceFile As String, ByVal AppSlot As eMartixPlace, Optional ByRef sErrDesc As String = "") As Long
        'Wenn das Programm über Matrix autorisiert ist, 
        'Dann wird die Seriennummer als Integer übergeben,
        'bei Fehler wird natürlich -1 zurückgegeben.

        Dim intRet As Long = -100099
        ' intRet starts at the same sentinel, -100099, and keeps it unless the dongle loop assigns
        ' the last login status.
        Dim Returncode As Integer = -100099

        ' Cleared first so that an old message from the caller does not survive a successful call.
        sErrDesc = ""
        Returncode = Init_MatrixAPI()
        If Returncode = 0 Then
            Returncode = SetConfig_MatrixNet(Zugang, sLicenceFile) 'Switch CategoryFile (Network)
            If Returncode = 1 Then
                Returncode = GetConfig_MatrixNet(1) ' Niveau
                If Returncode > 0 Then
                    Dim i As Short
                    For i = 1 To Dongle_Count(85)

                        Returncode = LogIn_MatrixNet(UserCode, AppSlot, i)
                        ' Example: with two dongles, where dongle 1 gives -1 and dongle 2 gives 0,
                        ' the loop returns 0 and sErrDesc stays empty.
                        If Returncode > -1 Then Return Returncode

                    Next
                    intRet = Returncode
                    ' Only the last dongle's code is described; if every dongle gave -31, the
                    ' result is -31 with the no-free-UserSlot message.
                    sErrDesc = GetErrDesc(eMatrixAPI.LogIn_MatrixNet, Returncode)
                Else
                    sErrDesc = GetErrDesc(eMatrixAPI.GetConfig_MatrixNet, Returncode)

                End If
            Else
                ' Local fallback that rereads the slot with local access and an empty file name. A
                ' positive stored value counts as licensed and is reported as 0; any other value
                ' gives -1 without a message.
                If Me.ReadDongleData(eMatrixZugang.Lokal, "", AppSlot) > 0 Then
                    Return 0
                End If
                Return -1
            End If
        Else
            sErrDesc = GetErrDesc(eMatrixAPI.Init_MatrixAPI, Returncode)
        End If
        Return intRet
    End Function
    ''' <summary>
    ''' Mirrors the login loop with LogOut_MatrixNet, but always requests network access (1). It
    ''' returns 0 for the first dongle that accepts the logout, or the last negative code if none
    ''' does.
    ''' </summary>
    Public Function LogoutLicense(ByVal sLicenceFile As String, ByVal AppSlot As eMartixPlace, Optional ByRef sErrDesc As String = "") As Integer
        Dim intRet As Integer = -100099
        Dim Returncode As Integer = -100099
        ' Any exception, including one from loading the DLL, is swallowed by the empty Catch, and
        ' the method returns whatever intRet held, usually -100099.
        Try
            Returncode = Init_MatrixAPI()
            ' If Init_MatrixAPI fails, no message is set and the sentinel -100099 is returned.
            If Returncode = 0 Then

                ' When SetConfig does not return 1, the result stays -100099 and sErrDesc says
                ' that network access is disabled.
                Returncode = SetConfig_MatrixNet(1, sLicenceFile) 'Switch CategoryFile (Network)
                If Returncode = 1 Then
                    Returncode = GetConfig_MatrixNet(1) ' Niveau
                    If Returncode > 0 Then
                        Dim i As Short
                        For i = 1 To Dongle_Count(85)
                            Returncode = LogOut_MatrixNet(UserCode, AppSlot, i)
                            If Returncode > -1 Then
                                intRet = 0
                                Return intRet
                            End If

                        Next
                        intRet = Returncode
                        sErrDesc = GetErrDesc(eMatrixAPI.LogOut_MatrixNet, Returncode)

                    Else
                        sErrDesc = GetErrDesc(eMatrixAPI.GetConfig_MatrixNet, Returncode)
                    End If

                Else
                    'Kein Netzwerk
                    sErrDesc = "Der Netzwerkzugriff wurde deaktiviert."
                End If
            End If
        Catch
        End Try
        Return intRet
    End Function


End Class
