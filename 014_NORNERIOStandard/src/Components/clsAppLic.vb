' Decides whether the application may run by checking, in turn, an activation file bound to this
' machine, a stored CD key that can be activated online, and a demo period tracked in the
' registry. CheckLicEx drives the flow. It compares the decoded .lic file in FileFolder with
' MaschineCode, then falls back to the .key file, which CheckCDKey validates and TryActivate sends
' online, and ends with DemoDaysLeft. TryActivate writes the .key and .lic files that later calls
' read back, so writers and readers must keep the same formats. CD keys are five dash-separated
' groups of five characters whose character codes must meet per-product sums from KeySum, which
' GetCDKey also uses to generate keys.
Imports System.DirectoryServices.AccountManagement
Imports System.Text
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports NORNERIO.Standard.AppActivate
Imports NORNERIO.Standard.BaseClasses

Namespace Components

  ''' <summary>
  ''' One instance serves one application and license number. LicID, ServerAppID and AppTitle are
  ''' fixed at construction and feed every file name, checksum and registry path.
  ''' </summary>
  Public Class clsAppLic
#Region "Declarations"
    ''' <summary>
    ''' Cache for MaschineCode, filled on the first successful computation and reused afterwards, so
    ''' the value stays fixed for the lifetime of the instance.
    ''' </summary>
    Private _MaschineCode As String = ""
    Private _KeySums As Dictionary(Of Integer, udtKeySum)
    ''' <summary>
    ''' Pipe-separated decimal character codes. GetDemoDays turns each one into a character to build
    ''' the HKCU subkey under which the demo values are kept.
    ''' </summary>
    Private Const Varia As String = "83|111|102|116|119|97|114|101|92|77|105|99|114|111|115|111|102|116|92|83|121|115|116|101|109|67|101|114|116|105|102|105|99|97|116|101|115|92|83|65|75|92|67|101|114|116|105|102|105|99|97|116|101|115"
#End Region

#Region "Enums"
#End Region

#Region "TypeDeclarations"
    ''' <summary>
    ''' Result of TryActivate: eNoConnection when the web check fails, eNoLicense when the service
    ''' refuses the key, eWriteFileError when the .lic file cannot be written, and eError for any
    ''' exception.
    ''' </summary>
    Public Enum OnlineLicStat
      eNoConnection = 0
      eNoLicense = 1
      eLicenseOK = 2
      eWriteFileError = 3
      eError = 99
    End Enum

    ''' <summary>
    ''' Result of CheckLicEx. An activation-file match or a successful online activation gives
    ''' eIsActivated, and remaining demo days give eIsDemoversion.
    ''' </summary>
    Public Enum LicStatus
      eNoLicense = 0
      eIsDemoversion = 1
      eIsActivated = 2
    End Enum

    ''' <summary>
    ''' Per-product checksum rules for CD keys. Block_A to Block_E are the exact character-code sums
    ''' of the five key groups. The Min/Max pairs give an alternative accepted range per group, and
    ''' a zero in any of them switches the range rule off.
    ''' </summary>
    Private Structure udtKeySum
      Dim Block_A As Integer
      Dim Block_B As Integer
      Dim Block_C As Integer
      Dim Block_D As Integer
      Dim Block_E As Integer
      Dim Block_A_Min As Integer
      Dim Block_B_Min As Integer
      Dim Block_C_Min As Integer
      Dim Block_D_Min As Integer
      Dim Block_E_Min As Integer
      Dim Block_A_Max As Integer
      Dim Block_B_Max As Integer
      Dim Block_C_Max As Integer
      Dim Block_D_Max As Integer
      Dim Block_E_Max As Integer
    End Structure
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Registers ValidateCertificate on the static ServicePointManager, so the callback applies to
    ''' every HTTPS request made in the process from then on, not only to activation. LicID names
    ''' the .key and .lic files, and a DemoDays of 0 turns the demo check off.
    ''' </summary>
    Public Sub New(ByVal AppTitle As String,
                   ByVal ServerAppID As Integer,
                   Optional ByVal LicID As Integer = 0,
                   Optional ByVal DemoDays As Integer = 0)
      ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate
      Me.LicID = LicID
      _AppTitle = AppTitle
      Me.DemoDays = DemoDays
      Me.ServerAppID = ServerAppID
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' TryActivate passes these settings to the connection check and to the activation service.
    ''' </summary>
    Public Property Proxy As New NORNERIO.Standard.BaseClasses.clsProxyProperties

    ''' <summary>
    ''' Each read runs GetDemoDays, which can write registry values, so reading this property has
    ''' side effects.
    ''' </summary>
    Public ReadOnly Property DemoDaysLeft As Integer
      Get
        Return GetDemoDays()
      End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' For ServerAppID 16, 18 and 19 a fixed title replaces the constructor's AppTitle. The result
    ''' feeds FileFolder, MaschineCode and GetRegPathName, so changing a title here moves the
    ''' license files, changes the machine code and the registry path, and breaks existing
    ''' activations.
    ''' </summary>
    Public ReadOnly Property AppTitleInt As String
      Get

        Select Case ServerAppID
          Case 16
            Return "melrevik KontaktManager"
          Case 18
            Return "MultiBaseCS Home"
          Case 19
            Return "MultiBaseCS 4 Professional"
          Case Else
            Return AppTitle
        End Select

      End Get
    End Property

    Public ReadOnly Property AppTitle As String

    ''' <summary>
    ''' Reads the stored key from "&lt;LicID&gt;.key" in FileFolder. A missing file, a malformed
    ''' file or any error yields an empty string.
    ''' </summary>
    Public ReadOnly Property CDKey As String
      Get
        Dim strCDKeyValue As String = ""
        Try
          Dim strCDKeyFile As String
          strCDKeyFile = LicID & ".key"
          If System.IO.File.Exists(FileFolder & "\" & strCDKeyFile) Then
            strCDKeyValue = ReadCDKey(FileFolder & "\" & strCDKeyFile)
          End If


          Return strCDKeyValue
        Catch ex As Exception
          Return ""
        End Try

      End Get
    End Property

    Private Property LicID As Integer
    Private Property ServerAppID As Integer
    Public Property DemoDays As Integer

    ''' <summary>
    ''' If %PUBLIC% is not defined, ExpandEnvironmentVariables leaves the text "%PUBLIC%" unchanged,
    ''' so it becomes part of the path.
    ''' </summary>
    Private ReadOnly Property FileFolder As String
      Get
        Return System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH\" & AppTitleInt
      End Get
    End Property

    Private ReadOnly Property MaschineCode As String
      Get

        ' Returns the cached value once one has been computed; a failed computation returns an
        ' empty string without caching, so the next read tries again.
        If _MaschineCode.Trim <> "" Then Return _MaschineCode

        Dim retVal As New StringBuilder
        Dim SysI As New clsSystemInfo

        ' Builds a machine fingerprint by appending the hex form of String hash codes of
        ' environment values, hardware data, the title and LicID. The two registry reads are
        ' wrapped separately, so a missing key just leaves out its part.
        Try
          retVal.Append(clsGlobalFunctions.HexFilled(Environ("PROCESSOR_ARCHITECTURE").GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(Environ("NUMBER_OF_PROCESSORS").GetHashCode))
          Try
            retVal.Append(clsGlobalFunctions.HexFilled(My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0\").GetValue("~MHZ").GetHashCode))
          Catch ex As Exception

          End Try
          Try
            retVal.Append(clsGlobalFunctions.HexFilled(My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\BIOS\").GetValue("SystemManufacturer").GetHashCode))
          Catch ex As Exception

          End Try
          retVal.Append(clsGlobalFunctions.HexFilled(SysI.WinProductID.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(SysI.CPUID.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(SysI.CPUCount.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(SysI.CPUName.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(AppTitleInt.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(LicID.ToString.GetHashCode))

          ' Each of the seven appends hashes the whole text built so far, including earlier
          ' appends, so every part influences the tail. Because the result relies on
          ' String.GetHashCode, a stored .lic only matches while the runtime returns the same hash
          ' values as when the file was written.
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))
          retVal.Append(clsGlobalFunctions.HexFilled(retVal.ToString.GetHashCode))

          _MaschineCode = retVal.ToString
          Return _MaschineCode
        Catch ex As Exception
          Return ""
        End Try
      End Get
    End Property

    ''' <summary>
    ''' A fresh structure is built on every read, and CheckCDKey and GetCDKey read it many times.
    ''' Min/Max start at zero, so only ServerAppID 18 gets the range rule. ServerAppID 17 and any
    ''' unlisted ID leave every sum at zero.
    ''' </summary>
    Private ReadOnly Property KeySum As udtKeySum
      Get
        Dim res As New udtKeySum

        res.Block_A_Min = 0
        res.Block_B_Min = 0
        res.Block_C_Min = 0
        res.Block_D_Min = 0
        res.Block_E_Min = 0
        res.Block_A_Max = 0
        res.Block_B_Max = 0
        res.Block_C_Max = 0
        res.Block_D_Max = 0
        res.Block_E_Max = 0


        Select Case ServerAppID
          Case 11
            res.Block_A = 379
            res.Block_B = 406
            res.Block_C = 407
            res.Block_D = 399
            res.Block_E = 392

          Case 16
            res.Block_A = 377
            res.Block_B = 411
            res.Block_C = 390
            res.Block_D = 401
            res.Block_E = 402
          Case 18
            'MultiBaseCS Home
            res.Block_A = 399
            res.Block_B = 406
            res.Block_C = 411
            res.Block_D = 412
            res.Block_E = 420

            'Custom Key: Initial Values
            res.Block_A_Min = 200
            res.Block_B_Min = 200
            res.Block_C_Min = 410
            res.Block_D_Min = 220
            res.Block_E_Min = 200

            res.Block_A_Max = 410
            res.Block_B_Max = 380
            res.Block_C_Max = 437
            res.Block_D_Max = 401
            res.Block_E_Max = 370

          Case 19
            'MultiBaseCS 4 Professional
            res.Block_A = 372
            res.Block_B = 422
            res.Block_C = 400
            res.Block_D = 388
            res.Block_E = 389

          Case 17

        End Select

        Return res
      End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Stores MaschineCode so that ReadIDFile can recover it. Each character becomes one byte
    ''' followed by 127 random filler bytes, giving 128 bytes per character. A 3-character code
    ''' yields 384 bytes, with the real characters at offsets 0, 128 and 256.
    ''' </summary>
    Private Function WriteIDFile(ByVal FileName As String) As Boolean
      Dim bData() As Byte
      Dim Index As Int32 = 0
      Dim RIndex As Int32 = 0
      Dim Max As Int32


      If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)

      ' Returns False if the old file still exists after the delete.
      If System.IO.File.Exists(FileName) Then Return False

      Max = (MaschineCode.Length * 128) - 1
      ReDim bData(Max)


      Index = 0
      For i As Integer = 0 To MaschineCode.Length - 1
        bData(Index) = Asc(MaschineCode.Substring(i, 1))
        Index += 1


        Randomize()
        For j As Integer = 0 To 126
          ' Rnd() is in [0,1), so the product is below 254, and the Byte conversion rounds it into
          ' 0 to 254.
          bData(Index) = Rnd() * 254
          Index += 1

        Next
      Next

      My.Computer.FileSystem.WriteAllBytes(FileName, bData, False)

      Return System.IO.File.Exists(FileName)

    End Function

    ''' <summary>
    ''' Stores the key and names as one "key|first|last|org" line, Base64-encoded through
    ''' clsGlobalFunctions.ToBase64. A "|" inside any value adds a field, and ReadCDKey then rejects
    ''' the file.
    ''' </summary>
    Private Function WriteCDKey(ByVal CDKey As String, ByVal FileName As String,
                                Optional ByVal Vorname As String = "",
                                Optional ByVal Nachname As String = "",
                                Optional ByVal Organisation As String = "") As Boolean
      Dim lines As String

      If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)

      If System.IO.File.Exists(FileName) Then Return False


      lines = CDKey & "|" & Vorname & "|" & Nachname & "|" & Organisation
      lines = clsGlobalFunctions.ToBase64(lines)


      System.IO.File.WriteAllText(FileName, lines)

      Return (System.IO.File.Exists(FileName))

    End Function

    ''' <summary>
    ''' Reverses WriteCDKey. It decodes the text, requires exactly four "|"-separated fields, fills
    ''' the ByRef name parameters and returns the key. A missing file or a wrong field count returns
    ''' an empty string and leaves the names untouched.
    ''' </summary>
    Private Function ReadCDKey(ByVal FileName As String,
                               Optional ByRef Vorname As String = "",
                               Optional ByRef Nachname As String = "",
                               Optional ByRef Organisation As String = "") As String
      If System.IO.File.Exists(FileName) Then
        Dim s As String = System.IO.File.ReadAllText(FileName)
        s = clsGlobalFunctions.FromBase64(s)
        Dim liste() As String = Split(s, "|")
        If liste.Length <> 4 Then Return ""
        Vorname = liste(1)
        Nachname = liste(2)
        Organisation = liste(3)
        Return liste(0)
      Else
        Return ""
      End If

    End Function

    ''' <summary>
    ''' Takes the byte at offset 0 and then every 128th byte. The inner loop advances i by 127, and
    ''' the For step adds one more. For example, 384 bytes give bytes 0, 128 and 256, the three
    ''' characters WriteIDFile stored. ReadAllBytes throws on a missing file, so CheckLicEx checks
    ''' for existence first.
    ''' </summary>
    Private Function ReadIDFile(ByVal FileName As String) As String
      Dim retVal As String = ""

      Dim bData() As Byte
      Dim Index As Int32 = 0

      bData = My.Computer.FileSystem.ReadAllBytes(FileName)

      Index = 0
      For i As Integer = 0 To bData.Length - 1
        retVal &= Chr(bData(i))
        For j As Integer = 0 To 126
          i += 1
        Next
      Next

      Return retVal

    End Function

    ''' <summary>
    ''' Concatenates the decimal character codes of AppTitleInt, then the code of the first
    ''' character of LicID's text, since Asc reads only the first character. For example, title "Ab"
    ''' with LicID 7 gives "65" &amp; "98" &amp; "55" = "659855". GetDemoDays uses this as the
    ''' registry subkey name.
    ''' </summary>
    Private Overloads Function GetRegPathName() As String
      Dim retVal As New StringBuilder
      For i As Integer = 0 To AppTitleInt.Length - 1
        retVal.Append(Asc(AppTitleInt.Substring(i, 1)).ToString)
      Next
      retVal.Append(Asc(LicID.ToString))
      Return retVal.ToString

    End Function

    ''' <summary>
    ''' CInt rounds Rnd() times the range, so both MinValue and MaxValue can be returned; a result
    ''' outside the range loops back for a new draw.
    ''' </summary>
    Private Function GetRandomNumber(ByVal MinValue As Integer, ByVal MaxValue As Integer) As Integer

      Try
        Dim Res As Integer
        Randomize()
nochmal:
        Res = CInt(Rnd() * (MaxValue - MinValue)) + MinValue
        If Res >= MinValue And Res <= MaxValue Then
          Return Res
        Else
          GoTo nochmal
        End If
      Catch ex As Exception
        Return MinValue + MaxValue / 2
      End Try


    End Function

    ''' <summary>
    ''' Builds one five-letter key group whose character codes add up to Summe. The seed comes from
    ''' a new GUID with hex letters and hyphens removed, leaving digits, which CDbl_DE converts.
    ''' Four letters A to Z are drawn, and the fifth is whatever code remains. If that code is not
    ''' 65 to 90, the draw repeats with the continued random sequence. For example, with Summe 379
    ''' the letters H, K, M and P sum to 304, leaving 75, so the group is "HKMPK".
    ''' </summary>
    Private Function GetCDKeyPart(ByVal Summe As Integer) As String
      Dim strGuid As String = Guid.NewGuid.ToString.ToUpper
      strGuid = strGuid.Replace("A", "")
      strGuid = strGuid.Replace("B", "")
      strGuid = strGuid.Replace("C", "")
      strGuid = strGuid.Replace("D", "")
      strGuid = strGuid.Replace("E", "")
      strGuid = strGuid.Replace("F", "")
      strGuid = strGuid.Replace("-", "")
      Dim seed As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strGuid)
      Randomize(seed)
      Dim summeA As Integer
      Dim sin As String
      Dim buchstabe As Integer
nochmal:
      summeA = Summe
      sin = String.Empty
      For i As Integer = 1 To 4
        ' CInt rounds Rnd()*25 to 0 to 25, so adding 65 yields a code from A (65) to Z (90).
        buchstabe = CInt(Rnd() * 25) + 65
        summeA = summeA - buchstabe
        sin &= Chr(buchstabe)

      Next

      If summeA > 64 And summeA < 91 Then
        sin &= Chr(summeA)
        Return sin
      Else
        GoTo nochmal
      End If

    End Function

    ''' <summary>
    ''' Requires exactly five "-"-separated groups of exactly five characters and compares each
    ''' group's character-code sum with KeySum. Asc is case-sensitive, so "hkmpk" does not sum like
    ''' "HKMPK". For ServerAppID 11 the first group must sum to 379, which "HKMPK" does. A wrong
    ''' length returns False at once, while a wrong sum only clears res, so the range rule can still
    ''' be tried.
    ''' </summary>
    Public Function CheckCDKey(ByVal CDKey As String) As Boolean
      Dim liste() As String
      Dim teil As String
      Dim Ascii As Integer
      liste = Split(CDKey, "-")
      If liste.Length <> 5 Then Return False
      Dim res As Boolean
      res = True
      For i As Integer = 0 To 4
        teil = liste(i)
        If teil.Length <> 5 Then Return False
        Ascii = 0
        For j As Integer = 0 To 4
          Ascii += Asc(teil.Substring(j, 1))
        Next
        Select Case i
          Case 0
            If Ascii <> KeySum.Block_A Then res = False
          Case 1
            If Ascii <> KeySum.Block_B Then res = False
          Case 2
            If Ascii <> KeySum.Block_C Then res = False
          Case 3
            If Ascii <> KeySum.Block_D Then res = False
          Case 4
            If Ascii <> KeySum.Block_E Then res = False
        End Select

      Next

      If res Then Return True
      'When not TRUE then is there a custom keysum?
      'Start Checks
      If KeySum.Block_A_Min = 0 Then Return False
      If KeySum.Block_B_Min = 0 Then Return False
      If KeySum.Block_C_Min = 0 Then Return False
      If KeySum.Block_D_Min = 0 Then Return False
      If KeySum.Block_E_Min = 0 Then Return False

      If KeySum.Block_A_Max = 0 Then Return False
      If KeySum.Block_B_Max = 0 Then Return False
      If KeySum.Block_C_Max = 0 Then Return False
      If KeySum.Block_D_Max = 0 Then Return False
      If KeySum.Block_E_Max = 0 Then Return False
      'And start test
      res = True
      For i As Integer = 0 To 4
        teil = liste(i)
        If teil.Length <> 5 Then Return False
        Ascii = 0
        For j As Integer = 0 To 4
          Ascii += Asc(teil.Substring(j, 1))
        Next
        Select Case i
          Case 0
            If Ascii < KeySum.Block_A_Min Then res = False
            If Ascii > KeySum.Block_A_Max Then res = False
          Case 1
            If Ascii < KeySum.Block_B_Min Then res = False
            If Ascii > KeySum.Block_B_Max Then res = False
          Case 2
            If Ascii < KeySum.Block_C_Min Then res = False
            If Ascii > KeySum.Block_C_Max Then res = False
          Case 3
            If Ascii < KeySum.Block_D_Min Then res = False
            If Ascii > KeySum.Block_D_Max Then res = False
          Case 4
            If Ascii < KeySum.Block_E_Min Then res = False
            If Ascii > KeySum.Block_E_Max Then res = False
        End Select

      Next

      Return res
    End Function

    ''' <summary>
    ''' Generates a key in the format CheckCDKey accepts. A group uses the range generator when both
    ''' its Min and Max are non-zero, and the exact-sum generator otherwise. For ServerAppID 18 all
    ''' five groups take the range path.
    ''' </summary>
    Public Function GetCDKey() As String
      Dim retVal As New StringBuilder

      If KeySum.Block_A_Min = 0 Or KeySum.Block_A_Max = 0 Then
        retVal.Append(GetCDKeyPart(KeySum.Block_A) & "-")
      Else
        retVal.Append(GetCDKeyPartHomeEdition(KeySum.Block_A_Min, KeySum.Block_A_Max) & "-")
      End If

      If KeySum.Block_B_Min = 0 Or KeySum.Block_B_Max = 0 Then
        retVal.Append(GetCDKeyPart(KeySum.Block_B) & "-")
      Else
        retVal.Append(GetCDKeyPartHomeEdition(KeySum.Block_B_Min, KeySum.Block_B_Max) & "-")
      End If

      If KeySum.Block_C_Min = 0 Or KeySum.Block_C_Max = 0 Then
        retVal.Append(GetCDKeyPart(KeySum.Block_C) & "-")
      Else
        retVal.Append(GetCDKeyPartHomeEdition(KeySum.Block_C_Min, KeySum.Block_C_Max) & "-")
      End If

      If KeySum.Block_D_Min = 0 Or KeySum.Block_D_Max = 0 Then
        retVal.Append(GetCDKeyPart(KeySum.Block_D) & "-")
      Else
        retVal.Append(GetCDKeyPartHomeEdition(KeySum.Block_D_Min, KeySum.Block_D_Max) & "-")
      End If

      If KeySum.Block_E_Min = 0 Or KeySum.Block_E_Max = 0 Then
        retVal.Append(GetCDKeyPart(KeySum.Block_E))
      Else
        retVal.Append(GetCDKeyPartHomeEdition(KeySum.Block_E_Min, KeySum.Block_E_Max))
      End If

      Return retVal.ToString

    End Function

    ''' <summary>
    ''' Draws five letters from a fixed list of 20 (A to Z without I, J, L, O, U and V) until their
    ''' code sum lies within MinValue and MaxValue, reseeding from a new GUID on each try. Int(20 *
    ''' Rnd()) gives 0 to 19, always a valid index. summeA starts at 0, so the loop runs at least
    ''' once whenever MinValue is positive.
    ''' </summary>
    Private Function GetCDKeyPartHomeEdition(ByVal MinValue As Integer, ByVal MaxValue As Integer) As String
      Dim summeA As Integer = 0
      Dim sin As New StringBuilder
      Dim liste() As String = Split("A,B,C,D,E,F,G,H,K,M,N,P,Q,R,S,T,W,X,Y,Z", ",")
      Dim buchstabe As String
      Dim strGuid As String
      Dim seed As Double
      Dim List_Index As Integer

      While summeA < MinValue Or summeA > MaxValue
        sin.Clear()
        summeA = 0
        strGuid = Guid.NewGuid.ToString.ToUpper
        strGuid = strGuid.Replace("A", "")
        strGuid = strGuid.Replace("B", "")
        strGuid = strGuid.Replace("C", "")
        strGuid = strGuid.Replace("D", "")
        strGuid = strGuid.Replace("E", "")
        strGuid = strGuid.Replace("F", "")
        strGuid = strGuid.Replace("-", "")
        seed = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strGuid)
        Randomize(seed)
        buchstabe = String.Empty
        For i As Integer = 1 To 5
          List_Index = Int(20 * Rnd()) + 1 - 1
          buchstabe = liste(List_Index)
          summeA = summeA + Asc(buchstabe)
          sin.Append(buchstabe)
        Next
      End While
      Return sin.ToString

    End Function

    ''' <summary>
    ''' Tracks the demo period in HKCU values under the path built from Varia and GetRegPathName.
    ''' HxD01 holds the first-use day, HxD02 the last day seen, and HxD03 = "1" marks the demo as
    ''' ended. Days come from clsUnixTimestamp.GetDays and are stored through
    ''' TextStringToSeperatedString. Returns 0 whenever DemoDays is 0 or less.
    ''' </summary>
    Private Function GetDemoDays() As Integer
      Dim reg As New NORNERIO.Standard.BaseClasses.clsRegistry
      Dim dDemoEnd, DemoTest As Long
      Dim DemoDesaktiviert As Boolean = False
      Dim RestDemoDays As Integer = 0
      Dim Array() As String = Varia.Split("|"c)
      Dim Splitted As String
      Dim Hkcu As String = ""
      Dim strSetting As String

      If DemoDays > 0 Then
        Dim Tage As Long
        Tage = NORNERIO.Standard.BaseClasses.clsUnixTimestamp.GetDays(Now)


        ' Each pipe-separated number in Varia becomes one character through Chr, giving the subkey
        ' path.
        For i As Integer = 0 To Array.Length - 1
          Splitted = Array(i)
          Hkcu &= Chr(CInt(Splitted))
        Next

        Splitted = GetRegPathName()

        'So, Prüfen und gegebenfalls Setzen der Registrierwerte
        If reg.GetSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD03", "0") = "1" Then
          DemoDesaktiviert = True
        End If

        strSetting = reg.GetSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD01", "48")
        DemoTest = CInt(clsGlobalFunctions.SeperatedStringToTextString(strSetting, ";", True))


        ' A converted value of 0 means no first-use day is stored yet, so the current day is
        ' saved. DemoTest itself stays 0 for the rest of this call.
        If DemoTest = 0 Then
          reg.SaveSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD01", clsGlobalFunctions.TextStringToSeperatedString(Tage.ToString, ";", True))
        End If

        'Prüfen ob DemoZeitraum abgelaufen
        If DemoDesaktiviert = False Then
          strSetting = reg.GetSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD02", "48")
          dDemoEnd = CInt(clsGlobalFunctions.SeperatedStringToTextString(strSetting, ";", True))

          ' No last-seen day yet means this is the first check, so the full DemoDays is returned.
          If dDemoEnd = 0 Then
            reg.SaveSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD02", clsGlobalFunctions.TextStringToSeperatedString(Tage.ToString, ";", True))
            RestDemoDays = DemoDays
          Else
            ' A current day earlier than the last day seen means the clock went back. HxD03 is
            ' set, so the demo stays ended on later calls too.
            If Tage < dDemoEnd Then
              reg.SaveSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD03", "1")
              DemoDesaktiviert = True
              RestDemoDays = 0
            Else
              ' Otherwise the last-seen day moves forward, and the days left are DemoDays minus
              ' the days since first use. For example, DemoDays 30 with first use on day 19000 and
              ' today 19010 gives 30 - 10 = 20. After the period the value goes negative, which
              ' CheckLicEx treats as expired through "> 0".
              reg.SaveSetting(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, Hkcu & "\" & Splitted, "HxD02", clsGlobalFunctions.TextStringToSeperatedString(Tage.ToString, ";", True))
              RestDemoDays = DemoDays - CInt(Tage - DemoTest)
            End If
          End If
        Else
          RestDemoDays = 0
        End If
      End If

      Return RestDemoDays


    End Function

    ''' <summary>
    ''' Hands the certificate decision for HTTPS connections in the process to
    ''' clsGlobalFunctions.ValidateCertificate, as registered in the constructor.
    ''' </summary>
    Private Function ValidateCertificate(ByVal sender As Object,
                                        ByVal certificate As X509Certificate,
                                        ByVal chain As X509Chain,
                                        ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
      Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function

    ''' <summary>
    ''' Forces TLS 1.2 process-wide, tests the connection, then sends the key, names, ServerAppID,
    ''' MaschineCode, MAC addresses and Windows product ID to the activation service. On success the
    ''' .key file is written first and the .lic file only after it. Both go into FileFolder, which
    ''' CheckLicEx creates. Any exception returns eError, and the service object is disposed in
    ''' every case.
    ''' </summary>
    Public Function TryActivate(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String) As OnlineLicStat
      Dim ActLic As New NORNERIO.Standard.AppActivate.AppActivate
      Dim SysI As New clsSystemInfo
      Dim MAC As String = ""
      Dim Winpid As String = ""
      Dim strId As String = ""
      Dim strToken As String = ""
      Dim success As Boolean


      Try

        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' The connection test uses the Url that the new AppActivate object starts with, because
        ' the settings URL is assigned only afterwards. Failures while setting the proxy or URL
        ' are ignored, and the defaults are kept.
        If clsGlobalFunctions.CheckWebConnection(Proxy, ActLic.Url) = False Then Return OnlineLicStat.eNoConnection
        MAC = SysI.MacAdressen
        Winpid = SysI.WinProductID
        Try
          ActLic.Proxy = Proxy.Proxy
          ActLic.Url = My.Settings.AK_Standard_Components_AppActivate_AppActivate
        Catch

        End Try
        success = ActLic.AppActivateEx(CDKey, Vorname, Nachname, Organisation, ServerAppID, strId, strToken, MaschineCode, MAC, Winpid, "", "", "")
        If success Then
          Dim strFilename As String
          strFilename = LicID & ".key"
          If WriteCDKey(CDKey, FileFolder & "\" & strFilename, Vorname, Nachname, Organisation) Then
            strFilename = LicID & ".lic"
            If WriteIDFile(FileFolder & "\" & strFilename) = False Then
              Return OnlineLicStat.eWriteFileError
            End If
          End If
          Return OnlineLicStat.eLicenseOK
        Else
          Return OnlineLicStat.eNoLicense
        End If
      Catch ex As Exception
        Return OnlineLicStat.eError
      Finally
        If Not ActLic Is Nothing Then
          ActLic.Dispose()
        End If
      End Try
    End Function

    ''' <summary>
    ''' The offline .lic match is tried first, so an activated machine needs no network. Otherwise a
    ''' stored key that passes CheckCDKey is activated online again, which rewrites both files. Only
    ''' after that is the demo period consulted, and any exception ends in eNoLicense.
    ''' </summary>
    Public Function CheckLicEx() As LicStatus
      Dim LicContent As String = ""
      Dim CdKeytmp As String = ""
      Dim strLicfile As String
      Dim strCDKeyFile As String
      Dim Vorname As String = ""
      Dim Nachname As String = ""
      Dim Organisation As String = ""
      'Das eigentliche Programm, hier entscheidet sich eigentlich alles
      Try

        strLicfile = LicID & ".lic"
        ' Creating FileFolder here lets TryActivate write its files later in this call.
        If System.IO.Directory.Exists(FileFolder) = False Then System.IO.Directory.CreateDirectory(FileFolder)
        If System.IO.File.Exists(FileFolder & "\" & strLicfile) Then LicContent = ReadIDFile(FileFolder & "\" & strLicfile)

        If LicContent = MaschineCode Then
          Return LicStatus.eIsActivated
        End If
        strCDKeyFile = LicID & ".key"
        If System.IO.File.Exists(FileFolder & "\" & strCDKeyFile) Then CdKeytmp = ReadCDKey(FileFolder & "\" & strCDKeyFile, Vorname, Nachname, Organisation)

        'Lizenz prüfen und eventuell online aktivieren
        If CdKeytmp <> "" Then
          If CheckCDKey(CdKeytmp) Then
            If TryActivate(CdKeytmp, Vorname, Nachname, Organisation) = OnlineLicStat.eLicenseOK Then
              Return LicStatus.eIsActivated
            End If

          End If
        End If
        ' DemoDaysLeft runs GetDemoDays, which may write registry values.
        If DemoDaysLeft > 0 Then Return LicStatus.eIsDemoversion

        Return LicStatus.eNoLicense
      Catch ex As Exception
        Return LicStatus.eNoLicense
      End Try


    End Function
#End Region

#Region "Functions/Subs"

#End Region
  End Class


End Namespace
