' Wraps a native map-rendering library and the Windows registry entries of an installed map
' product, so .NET callers can find installed map versions, load a map and render it as an image.
' Registry lookups build key paths through CountryName under two product roots and, in some
' lookups, their WOW6432Node twins, and each registry-reading property returns an empty result in
' a 64-bit process. A map is loaded through the SetMapActiveDir overloads, all of which end in the
' string overload; it passes the install directory to the native side and turns the returned block
' into a MapInfo. Area, size and coordinate calls then act on that loaded map, and the native
' return values 0 and -1000 are turned into NoMapLoadedException. GetImage combines the native raw
' RGB buffer with a DIB section cached in instance fields and released in Finalize.
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.BaseClasses

Public Class clsTourExplorer
    ''' <summary>
    ''' The country value picks the registry path segment through CountryName and the letter prefix
    ''' through MagicMapCode and Country.
    ''' </summary>
    Public Enum eCountry
        Deutschland = 1
        Österreich = 2
        Schweiz = 3
    End Enum
    ''' <summary>
    ''' Probes versions 3 to 10 in ascending order and keeps those for which GetNumMaps reports at
    ''' least one map; with maps under 5.0 and 7.0 the result is [5, 7]. The list is empty when
    ''' nothing is found.
    ''' </summary>
    Public ReadOnly Property GetAllVersions(Optional oCountry As eCountry = eCountry.Deutschland) As List(Of Integer)
        Get
            Dim list As New List(Of Integer)
            ' In a 64-bit process the empty list is returned without reading the registry, as in
            ' the other registry lookups.
            If Environment.Is64BitProcess = True Then
                Return list
            End If
            ' The same 3 to 10 range is probed by GetLatestVersion, so a version outside it is
            ' neither listed nor reported as latest.
            For i As Integer = 3 To 10
                If Me.GetNumMaps(i, oCountry) > 0 Then
                    list.Add(i)
                End If
            Next
            Return list
        End Get
    End Property

    ''' <summary>
    ''' Returns the names of maps registered for one version, read from the plain and the
    ''' 50-suffixed product roots only. Version 0 means the latest version.
    ''' </summary>
    Public ReadOnly Property GetMaps(Optional nVersion As Integer = 0, Optional oCountry As eCountry = eCountry.Deutschland) As List(Of String)
        Get
            Dim list As New List(Of String)
            If Environment.Is64BitProcess = True Then
                Return list
            End If

            ' If GetLatestVersion also finds nothing, nVersion stays 0 and the matches below look
            ' for a subkey named "0.0".
            If nVersion = 0 Then
                nVersion = Me.GetLatestVersion(oCountry)
            End If

            Dim reg_key As Microsoft.Win32.RegistryKey
            Dim reg_sub_key As Microsoft.Win32.RegistryKey
            Dim strKeyName As String
            ' Germany has one subkey per map under the country key, each holding version subkeys.
            ' Austria and Switzerland have only a FlyAway key with version subkeys, so for them
            ' the country name itself is the list entry.
            Select Case oCountry
                Case eCountry.Deutschland
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            ' FlyAway holds version entries rather than a map, so it is never
                            ' reported as a map name.
                            If strKeyName <> "FlyAway" Then
                                reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                    ' Subkey names are compared as text, so version 7 matches only
                                    ' a subkey named "7.0".
                                    If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                        list.Add((strKeyName))
                                    End If
                                Next
                                reg_sub_key.Close()

                            End If
                        Next
                        reg_key.Close()
                    End If
                    ' This repeats the scan under the 50-suffixed root, so a map registered under
                    ' both roots appears twice in the list.
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            If strKeyName <> "FlyAway" Then
                                reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                    If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                        list.Add((strKeyName))
                                    End If
                                Next
                                reg_sub_key.Close()

                            End If
                        Next
                        reg_key.Close()
                    End If

                Case eCountry.Österreich
                    ' The registry segment for Austria is "Austria" (from CountryName), while the
                    ' list entry added below is "Österreich".
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                ' One entry is added for each root that holds the version, so the
                                ' result has zero, one or two identical entries.
                                list.Add(("Österreich"))
                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                list.Add(("Österreich"))
                            End If
                        Next
                        reg_key.Close()
                    End If

                Case eCountry.Schweiz
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                list.Add(("Schweiz"))
                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                list.Add(("Schweiz"))
                            End If
                        Next
                        reg_key.Close()
                    End If

            End Select

            Return list
        End Get
    End Property
    ''' <summary>
    ''' Returns the highest version found for a country, or 0 when none is found or the process is
    ''' 64-bit.
    ''' </summary>
    Public ReadOnly Property GetLatestVersion(Optional oCountry As eCountry = eCountry.Deutschland) As Integer
        Get
            If Environment.Is64BitProcess = True Then
                Return 0
            End If

            'Gibt die aktuellste Versionsnummer des TourExplorers zurück. 0 bedeutet, dass keine gefunden werden konnte
            Dim reg_sub_key As Microsoft.Win32.RegistryKey

            ' Within a root, versions are tried from 10 down to 3 and the first existing key wins.
            ' Roots are tried one after another, so a 7.0 key under the first root is returned
            ' even when 9.0 exists under a later root.
            For i As Integer = 10 To 3 Step -1
                reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway\" & i & ".0", False)
                If reg_sub_key IsNot Nothing Then
                    reg_sub_key.Close()
                    Return (i)
                End If
            Next
            For i As Integer = 10 To 3 Step -1
                reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway\" & i & ".0", False)
                If reg_sub_key IsNot Nothing Then
                    reg_sub_key.Close()
                    Return (i)
                End If
            Next
            ' The WOW6432Node roots are consulted only after both plain roots yielded nothing.
            For i As Integer = 10 To 3 Step -1
                reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway\" & i & ".0", False)
                If reg_sub_key IsNot Nothing Then
                    reg_sub_key.Close()
                    Return (i)
                End If
            Next
            For i As Integer = 10 To 3 Step -1
                reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway\" & i & ".0", False)
                If reg_sub_key IsNot Nothing Then
                    reg_sub_key.Close()
                    Return (i)
                End If
            Next


            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Looks up the install directory of one version, resolving version 0 to the latest.
    ''' </summary>
    Public ReadOnly Property GetInstallDir(Optional nVersion As Integer = 0, Optional oCountry As eCountry = eCountry.Deutschland) As String
        Get
            'Gibt den Pfad zum TourExplorer zurück. nVersion = 0 bedeutet, dass die aktuellste Version des TourExplorers gesucht wird Bei einem Fehler wird "" zurückgegeben
            Dim reg_sub_key As Microsoft.Win32.RegistryKey
            If Environment.Is64BitProcess = True Then
                Return ""
            End If
            If nVersion = 0 Then
                nVersion = Me.GetLatestVersion(oCountry)
            End If
            ' The four roots are tried in the same order as in GetLatestVersion, and the trimmed
            ' INSTDIR value of the first existing version key is returned; "" when none exists.
            reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway\" & nVersion & ".0", False)
            If reg_sub_key IsNot Nothing Then
                Dim strDir As String = reg_sub_key.GetValue("INSTDIR").ToString.Trim
                reg_sub_key.Close()
                Return (strDir)
            Else
                If nVersion = 0 Then
                    nVersion = Me.GetLatestVersion(oCountry)
                End If
                reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway\" & nVersion & ".0", False)
                If reg_sub_key IsNot Nothing Then
                    Dim strDir As String = reg_sub_key.GetValue("INSTDIR").ToString.Trim
                    reg_sub_key.Close()
                    Return (strDir)
                Else
                    If nVersion = 0 Then
                        nVersion = Me.GetLatestVersion(oCountry)
                    End If
                    reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway\" & nVersion & ".0", False)
                    If reg_sub_key IsNot Nothing Then
                        Dim strDir As String = reg_sub_key.GetValue("INSTDIR").ToString.Trim
                        reg_sub_key.Close()
                        Return (strDir)
                    Else
                        If nVersion = 0 Then
                            nVersion = Me.GetLatestVersion(oCountry)
                        End If
                        reg_sub_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway\" & nVersion & ".0", False)
                        If reg_sub_key IsNot Nothing Then
                            Dim strDir As String = reg_sub_key.GetValue("INSTDIR").ToString.Trim
                            reg_sub_key.Close()
                            Return (strDir)
                        End If
                    End If
                End If
            End If

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Joins the install directory with "norm.ini"; "C:\Maps" gives "C:\Maps\norm.ini", and a
    ''' missing directory gives "\norm.ini".
    ''' </summary>
    Public ReadOnly Property NormIniPath(Optional nVersion As Integer = 0, Optional oCountry As eCountry = eCountry.Deutschland) As String
        Get
            If nVersion = 0 Then
                nVersion = Me.GetLatestVersion(oCountry)
            End If
            ' nVersion is already resolved here, so GetInstallDir receives a concrete version
            ' unless GetLatestVersion found none.
            Return (Me.GetInstallDir(nVersion, oCountry) & "\norm.ini")
        End Get
    End Property

    Public ReadOnly Property ExistNormIni(Optional nVersion As Integer = 0, Optional oCountry As eCountry = eCountry.Deutschland) As Boolean
        Get
            ' Checks only that the file exists at the derived path, not what it contains.
            Return IO.File.Exists(Me.NormIniPath(nVersion, oCountry))
        End Get
    End Property

    ''' <summary>
    ''' Counts the maps registered for a version across all four roots; GetAllVersions relies on
    ''' this being greater than 0 for an installed version.
    ''' </summary>
    Public ReadOnly Property GetNumMaps(Optional nVersion As Integer = 0, Optional oCountry As eCountry = eCountry.Deutschland) As Integer
        Get
            Dim reg_key As Microsoft.Win32.RegistryKey
            Dim reg_sub_key As Microsoft.Win32.RegistryKey
            Dim intCount As Integer = 0
            Dim strKeyName As String
            If Environment.Is64BitProcess = True Then
                Return (0)
            End If
            If nVersion = 0 Then
                nVersion = Me.GetLatestVersion(oCountry)
            End If
            Select Case oCountry
                Case eCountry.Deutschland
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            If strKeyName <> "FlyAway" Then
                                ' If no version resolves (nVersion 0), every non-FlyAway map key
                                ' counts regardless of its versions. Otherwise, only maps holding
                                ' a matching version subkey count.
                                If nVersion > 0 Then
                                    reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                    For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                        If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                            intCount += 1
                                        End If
                                    Next
                                    reg_sub_key.Close()
                                Else
                                    intCount += 1
                                End If

                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            If strKeyName <> "FlyAway" Then
                                If nVersion > 0 Then
                                    reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                    For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                        If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                            intCount += 1
                                        End If
                                    Next
                                    reg_sub_key.Close()
                                Else
                                    intCount += 1
                                End If

                            End If
                        Next
                        reg_key.Close()
                    End If
                    ' Unlike GetMaps, the count also includes the WOW6432Node roots, so it need
                    ' not equal the length of the GetMaps list for the same arguments.
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            If strKeyName <> "FlyAway" Then
                                If nVersion > 0 Then
                                    reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                    For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                        If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                            intCount += 1
                                        End If
                                    Next
                                    reg_sub_key.Close()
                                Else
                                    intCount += 1
                                End If

                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry), False)
                    If reg_key IsNot Nothing Then
                        For i As Integer = 0 To reg_key.SubKeyCount - 1
                            strKeyName = reg_key.GetSubKeyNames(i)
                            If strKeyName <> "FlyAway" Then
                                If nVersion > 0 Then
                                    reg_sub_key = reg_key.OpenSubKey(strKeyName)
                                    For j As Integer = 0 To reg_sub_key.SubKeyCount - 1
                                        If reg_sub_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                            intCount += 1
                                        End If
                                    Next
                                    reg_sub_key.Close()
                                Else
                                    intCount += 1
                                End If

                            End If
                        Next
                        reg_key.Close()
                    End If


                ' Austria and Switzerland count matching version subkeys under each root's FlyAway
                ' key, so the result lies between 0 and 4.
                Case eCountry.Österreich, eCountry.Schweiz
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                intCount += 1
                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                intCount += 1
                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                intCount += 1
                            End If
                        Next
                        reg_key.Close()
                    End If
                    reg_key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\WOW6432Node\MagicMaps\Tour Explorer 50\" & Me.CountryName(oCountry) & "\FlyAway", False)
                    If reg_key IsNot Nothing Then
                        For j As Integer = 0 To reg_key.SubKeyCount - 1
                            If reg_key.GetSubKeyNames(j) = nVersion & ".0" Then
                                intCount += 1
                            End If
                        Next
                        reg_key.Close()
                    End If

            End Select

            Return intCount
        End Get
    End Property
    ''' <summary>
    ''' Returns the version reported by the native library directly, without the 64-bit guard or any
    ''' error check.
    ''' </summary>
    Public ReadOnly Property GetVersionIK3D() As Double
        Get
            Return _getVersionV2()
        End Get
    End Property
    ''' <summary>
    ''' These values mirror the integers returned by the native coordinate-system query; 0 is not a
    ''' member because it signals that no map is loaded.
    ''' </summary>
    Public Enum CoordSystemType
        CST_GaussKrueger = 1
        CST_UTM = 2
        CST_Austria = 3
        CST_Swiss = 4
        CST_France = 5
        CST_Luxembourg = 6
    End Enum
    Public ReadOnly Property GetCoordSystem() As CoordSystemType
        Get
            ' A nonzero integer is converted to the enum implicitly, so a value not listed in
            ' CoordSystemType still passes through unchanged.
            Dim nType As Integer = _getCoordSystemV2()
            If nType <> 0 Then
                Return nType
            Else
                Throw New NoMapLoadedException()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the code parsed by SetMapActiveDirByCode: (7, Schweiz) gives "CH_7", and a country
    ''' outside the enum falls back to the "D_" prefix.
    ''' </summary>
    ReadOnly Property MagicMapCode(nVersion As Integer, oCountry As eCountry) As String
        Get
            Select Case oCountry
                Case eCountry.Deutschland
                    Return "D_" & nVersion
                Case eCountry.Österreich
                    Return "A_" & nVersion
                Case eCountry.Schweiz
                    Return "CH_" & nVersion
                Case Else
                    Return "D_" & nVersion
            End Select
        End Get
    End Property

    Public ReadOnly Property GetCoordSystemZone() As Integer
        Get
            Dim nZone As Integer = _getCoordSystemZoneV2()
            ' The native side uses -1000 as its sentinel for no loaded map, because 0 and negative
            ' zones could be real results.
            If nZone <> -1000 Then
                Return nZone
            Else
                Throw New NoMapLoadedException()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inverse of the MagicMapCode prefix. Input is trimmed and upper-cased, so " ch" maps to
    ''' Schweiz, and any unknown code falls back to Deutschland.
    ''' </summary>
    Private Function Country(CountryCode As String) As eCountry
        Select Case CountryCode.Trim.ToUpper
            Case "D"
                Return eCountry.Deutschland
            Case "A"
                Return eCountry.Österreich
            Case "CH"
                Return eCountry.Schweiz
        End Select
        Return eCountry.Deutschland
    End Function
    ''' <summary>
    ''' Produces the registry path segment. Austria uses its English name while the others use their
    ''' German names; unknown values fall back to "Deutschland".
    ''' </summary>
    Private Function CountryName(oCountry As eCountry) As String
        Select Case oCountry
            Case eCountry.Deutschland
                Return "Deutschland"
            Case eCountry.Österreich
                Return "Austria"
            Case eCountry.Schweiz
                Return "Schweiz"
        End Select
        Return "Deutschland"
    End Function

    ''' <summary>
    ''' Parses a code such as "CH_8" into parts ["CH", "8"], giving version 8 and Schweiz. It then
    ''' looks up that install directory and loads it.
    ''' </summary>
    Public Function SetMapActiveDirByCode(MagicMapCode As String) As MapInfo
        Try
            ' Only the first two parts are used, so "D_7_x" loads version 7 for Deutschland.
            Dim strParts As String() = MagicMapCode.Split(New Char() {"_"c})
            If strParts.Length < 2 Then
                Throw New NoMapLoadedException(String.Format("Konnte keine Karte mit dem angegebenen Code laden!"))
            End If
            Dim nVersion As Integer
            If clsGlobalFunctions.IsNumber(strParts(1)) Then
                ' The checked string is converted to Integer implicitly here.
                nVersion = strParts(1)
            Else
                Throw New NoMapLoadedException(String.Format("Konnte keine Karte mit dem angegebenen Code laden!"))
            End If
            Dim strCountry As String = strParts(0).Trim
            Dim oCountry As eCountry = Country(strCountry)

            Dim strInstallDir As String = Me.GetInstallDir(nVersion, oCountry)

            Return Me.SetMapActiveDir(strInstallDir)
        Catch ex As Exception
            Throw New NoMapLoadedException(String.Format("Konnte keine Karte mit dem angegebenen Code laden!"))
        End Try
    End Function


    ''' <summary>
    ''' Version 0 resolves to the latest version inside GetInstallDir. If no directory is found, the
    ''' empty string makes the string overload fall back to the latest Deutschland directory.
    ''' </summary>
    Public Function SetMapActiveDir(nVersion As Integer, oCountry As eCountry) As MapInfo
        Try
            Dim strInstallDir As String = Me.GetInstallDir(nVersion, oCountry)

            Return Me.SetMapActiveDir(strInstallDir)
        Catch ex As Exception
            Throw New NoMapLoadedException(String.Format("Konnte keine Karte mit den angegebenen Daten laden!"))
        End Try
    End Function

    ''' <summary>
    ''' Loads the latest version of a country, but only when GetNumMaps(0, country) reports at least
    ''' one map. Example: Schweiz with a single FlyAway\8.0 key gives a count of 1 and loads version
    ''' 8.
    ''' </summary>
    Public Function SetMapActiveDir(Optional oCountry As eCountry = eCountry.Deutschland) As MapInfo
        Try
            Dim nVersion As Integer
            Select Case oCountry
                Case eCountry.Deutschland
                    If Me.GetNumMaps(0, eCountry.Deutschland) > 0 Then
                        nVersion = Me.GetLatestVersion(eCountry.Deutschland)
                        Return (Me.SetMapActiveDir(nVersion, eCountry.Deutschland))
                    End If

                Case eCountry.Österreich
                    If Me.GetNumMaps(0, eCountry.Österreich) > 0 Then
                        nVersion = Me.GetLatestVersion(eCountry.Österreich)
                        Return (Me.SetMapActiveDir(nVersion, eCountry.Österreich))
                    End If
                Case eCountry.Schweiz
                    If Me.GetNumMaps(0, eCountry.Schweiz) > 0 Then
                        nVersion = Me.GetLatestVersion(eCountry.Schweiz)
                        Return (Me.SetMapActiveDir(nVersion, eCountry.Schweiz))
                    End If
            End Select
            ' Reached when the count is 0; the throw is caught by this method's own Catch and
            ' rethrown with the same message.
            Throw New NoMapLoadedException(String.Format("Konnte keine Karte laden!"))
        Catch ex As Exception
            Throw New NoMapLoadedException(String.Format("Konnte keine Karte laden!"))
        End Try
    End Function

    ''' <summary>
    ''' These values correspond to the nonzero codes returned by the native area setters; 0 is
    ''' reserved for no loaded map.
    ''' </summary>
    Public Enum SelectionInfo
        OutOfMap = 1
        PartlyOutOfMap = 2
        Success = 3
    End Enum

    ''' <summary>
    ''' Requires x1 &gt; x0 and y0 &gt; y1, with y0 as the larger value. (10, 200, 110, 50) passes,
    ''' while (10, 50, 110, 200) throws ArgumentException before the native call is made.
    ''' </summary>
    Public Function SetOrgPixelArea(x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer) As SelectionInfo
        If x1 - x0 <= 0 OrElse y0 - y1 <= 0 Then
            Throw New ArgumentException(String.Format("Der ausgewählte Bereich ist ungültig: x0: {0} y0: {1} x1: {2} y1: {3}",
                                                      x0.ToString, y0.ToString, x1.ToString, y1.ToString))
        End If
        Dim nResult As Integer = _setOrgPixelAreaV2(x0, y0, x1, y1)
        If nResult <> 0 Then
            ' The nonzero native code becomes a SelectionInfo through implicit conversion.
            Return nResult
        Else
            Throw New NoMapLoadedException()
        End If
    End Function

    ''' <summary>
    ''' Applies the same bounds rule as SetOrgPixelArea but calls a different native entry point.
    ''' </summary>
    Public Function SetPixelArea(x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer) As SelectionInfo
        If x1 - x0 <= 0 OrElse y0 - y1 <= 0 Then
            Throw New ArgumentException(String.Format("Der ausgewählte Bereich ist ungültig: x0: {0} y0: {1} x1: {2} y1: {3}",
                                                      x0.ToString, y0.ToString, x1.ToString, y1.ToString))
        End If
        Dim nResult As Integer = _setPixelAreaV2(x0, y0, x1, y1)
        If nResult <> 0 Then
            Return nResult
        Else
            Throw New NoMapLoadedException()
        End If
    End Function

    ''' <summary>
    ''' The results come back through the ByRef arguments with no error check; HasError and
    ''' GetLastError report whether the native side failed.
    ''' </summary>
    Public Sub ConvertGK2Pixel(gkx As Integer, gky As Integer, ByRef px As Integer, ByRef py As Integer)
        _convertGK2PixelV2(gkx, gky, px, py)
    End Sub

    Public Sub ConvertPixel2GK(px As Integer, py As Integer, ByRef gkx As Integer, ByRef gky As Integer)
        _convertPixel2GKV2(px, py, gkx, gky)
    End Sub

    ''' <summary>
    ''' The native side writes the pixel size into x and y.
    ''' </summary>
    Public Sub GetOrgPixelSize(ByRef x As Integer, ByRef y As Integer)
        _getOrgPixelSizeV2(x, y)
    End Sub

    ''' <summary>
    ''' The native Boolean return is marshalled as a 4-byte Win32 BOOL by default.
    ''' </summary>
    Public ReadOnly Property HasError() As Boolean
        Get
            Return _wasErrorV2()
        End Get
    End Property

    Public ReadOnly Property GetLastError() As String
        Get
            ' A null native pointer yields "" through CharPtrToString.
            Return CharPtrToString(_getLastErrorV2())
        End Get
    End Property

    ''' <summary>
    ''' Buffers returned by GetRawRGB must be passed back here; GetImage does this itself on each of
    ''' its exits after a buffer was obtained.
    ''' </summary>
    Public Sub FreeRawRGB(p As IntPtr)
        _freeRawRGBV2(p)
    End Sub

    ''' <summary>
    ''' Stores the size as the base size, which GetImage uses to scale a requested width and to
    ''' restore the native size afterwards.
    ''' </summary>
    Public Sub SetSize(sx As Integer, sy As Integer)
        _ImageWidth = sx
        _ImageHeight = sy
        _setSizeV2(_ImageWidth, _ImageHeight)
    End Sub

    ''' <summary>
    ''' Requires the upper-right corner to be strictly right of and above the lower-left one. A flat
    ''' or inverted area returns OutOfMap without a native call, whereas the pixel setters throw in
    ''' that case.
    ''' </summary>
    Public Function SetArea(llGKx As Integer, llGKy As Integer, urGKx As Integer, urGKy As Integer) As SelectionInfo
        If urGKx - llGKx <= 0 OrElse urGKy - llGKy <= 0 Then
            Return SelectionInfo.OutOfMap
        End If

        Dim nResult As Integer = _setAreaV2(llGKx, llGKy, urGKx, urGKy)
        If nResult <> 0 Then
            Return nResult
        Else
            Throw New NoMapLoadedException()
        End If
    End Function

    ''' <summary>
    ''' x and y receive the dimensions of the rendered buffer, and a zero pointer signals failure.
    ''' The caller must release a returned buffer through FreeRawRGB.
    ''' </summary>
    Public Function GetRawRGB(ByRef x As Integer, ByRef y As Integer) As IntPtr
        Return _getRawRGBV2(x, y)
    End Function

    Private Structure DIBInfo
        Private hBitmap As IntPtr
        Private pBits As IntPtr
    End Structure

    ''' <summary>
    ''' Native DIB section handle reused across GetImage calls; width and height record the size it
    ''' was created for, and Finalize releases it.
    ''' </summary>
    Dim DIBInfoStruct As IntPtr = IntPtr.Zero
    Private width As Integer
    Private height As Integer

    ''' <summary>
    ''' An empty directory falls back to the latest Deutschland install directory. The path is
    ''' copied into unmanaged memory as ANSI for the native call only.
    ''' </summary>
    Public Function SetMapActiveDir(InstallDir As String) As MapInfo
        If InstallDir = "" Then
            InstallDir = Me.GetInstallDir(0, eCountry.Deutschland)
        End If
        Dim pDir As IntPtr = Marshal.StringToHGlobalAnsi(InstallDir)
        Dim mitPtr As IntPtr = _setMapActiveDirV2(pDir)
        Marshal.FreeHGlobal(pDir)
        ' A zero pointer means the native side could not load a map from that directory.
        If mitPtr <> IntPtr.Zero Then
            Return MITemp_To_MI(getMITFromPointer(mitPtr))
        Else
            Throw New NoMapLoadedException(String.Format("Konnte keine Karte aus Ordner {0} laden!", InstallDir))
        End If
    End Function

    Public ReadOnly Property GetDIB() As IntPtr
        Get
            ' A zero pointer from the native side is turned into an exception instead of being
            ' returned.
            Dim p As IntPtr = _getDIBV2()
            If p <> IntPtr.Zero Then
                Return p
            Else
                Throw New Exception("Beim Erstellen des HBITMAP trat ein Fehler auf!")
            End If
        End Get
    End Property

    Private stdPictureHandle As Integer = 0
    ''' <summary>
    ''' Base image size set through SetSize; both stay 0 until SetSize is called.
    ''' </summary>
    Private _ImageWidth As Integer = 0
    Private _ImageHeight As Integer = 0
    Public ReadOnly Property ImageWidth() As Integer
        Get
            Return _ImageWidth
        End Get
    End Property
    Public ReadOnly Property ImageHeight() As Integer
        Get
            Return _ImageHeight
        End Get
    End Property

    ''' <summary>
    ''' Renders the current area into an Image. With NewImageWidth the height keeps the aspect
    ''' ratio: base 800x600 with width 400 gives 600*400/800 = 300. A nonzero ImageWidth from
    ''' SetSize is needed for that scaling.
    ''' </summary>
    Public Function GetImage(Optional NewImageWidth As Integer = 0) As System.Drawing.Image
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim newHeight As Integer = 0
        If NewImageWidth > 0 Then
            ' "/" divides in floating point and the assignment rounds, so 600*401/800 = 300.75
            ' gives 301.
            newHeight = ImageHeight * NewImageWidth / ImageWidth
            _setSizeV2(NewImageWidth, newHeight)
        End If
        Dim p As IntPtr = GetRawRGB(x, y)
        ' Restores the base size so the temporary width applies only to this render. newHeight
        ' stays 0 when no width was requested, and then the native size is left untouched.
        If newHeight > 0 Then SetSize(ImageWidth, ImageHeight)

        If p = IntPtr.Zero Then
            Throw New ApplicationException("Konnte keine RGB-Rohdaten von der MagicMaps-DLL bekommen")
        End If
        If x > 0 AndAlso y > 0 Then
            ' A new DIB section is created only on the first call or when the buffer dimensions
            ' change; otherwise the cached one is reused.
            If DIBInfoStruct = IntPtr.Zero OrElse x <> width OrElse y <> height Then
                If DIBInfoStruct <> IntPtr.Zero Then
                    FreeDIBInfo(DIBInfoStruct)
                End If
                width = x
                height = y
                DIBInfoStruct = GetNewDIBSection(width, height)
            End If


            Dim hBitmap As IntPtr = FillHBitmapFromRawRGB(p, width, height, DIBInfoStruct)
            ' A zero handle means the bitmap helper failed; the raw buffer is released before the
            ' exception is thrown.
            If hBitmap = IntPtr.Zero Then
                FreeRawRGB(p)
                Throw New Exception("Beim erstellen des HBITMAP in Dll ""MMConnector.dll"" trat ein Fehler auf!")
            End If

            '' Convert this to an image object
            Dim img As System.Drawing.Image = System.Drawing.Image.FromHbitmap(hBitmap)

            FreeRawRGB(p)
            Return img
        Else
            ' Zero dimensions mean no usable pixels, so the buffer is released and an error is
            ' raised.
            FreeRawRGB(p)
            Throw New Exception("Beim Laden der rohen RGB-Daten ist ein Fehler aufgetreten!")
        End If
    End Function



    ''' <summary>
    ''' Decodes a native null-terminated ANSI string, and maps a null pointer to "".
    ''' </summary>
    Private Function CharPtrToString(charPtr As IntPtr) As String
        If charPtr <> IntPtr.Zero Then
            Return Marshal.PtrToStringAnsi(charPtr)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Mirrors the native map-info block field by field in sequential layout, so the field order
    ''' must match the native side. The string fields are raw char pointers decoded later by
    ''' CharPtrToString.
    ''' </summary>
    Private Structure MapInfoTemp
        Public mapname As IntPtr 'Name der Karte
        Public copyright As IntPtr  'Copyright-String
        Public parts As IntPtr  'Version oder source (bei TK-Karten)
        Public dir As IntPtr  'Installationsverzeichnis
        Public zone As Integer  'Zone falls UTM, sonst: eCoordSystemType (Standardkoordinatensystem bei TEX)
        Public llGKx As Integer  'x-Koordinate Lower Left (Rechtswert
        Public llGKy As Integer  'y-Koordinate Lower Left (Hochwert)
        Public urGKx As Integer  'x-Koordinate Upper Right  (Rechtswert
        Public urGKy As Integer  'y-Koordinate Upper Right  (Hochwert)
        Public res As Single  'Auflösung der Karte (dots per km)
    End Structure

    ''' <summary>
    ''' Managed form of the map info returned to callers; MITemp_To_MI fills it field by field in
    ''' managed code.
    ''' </summary>
    Public Structure MapInfo
        <MarshalAs(UnmanagedType.BStr)>
        Public mapname As String  'Name der Karte
        <MarshalAs(UnmanagedType.BStr)>
        Public copyright As String  'Copyright-String
        <MarshalAs(UnmanagedType.BStr)>
        Public parts As String  'Version oder source (bei TK-Karten)
        <MarshalAs(UnmanagedType.BStr)>
        Public dir As String  'Installationsverzeichnis
        Public zone As Integer  'Zone falls UTM, sonst: eCoordSystemType (Standardkoordinatensystem bei TEX)
        Public llGKx As Integer  'x-Koordinate Lower Left (Rechtswert
        Public llGKy As Integer  'y-Koordinate Lower Left (Hochwert)
        Public urGKx As Integer  'x-Koordinate Upper Right  (Rechtswert
        Public urGKy As Integer  'y-Koordinate Upper Right  (Hochwert)
        Public res As Single  'Auflösung der Karte (dots per km)
    End Structure

    ''' <summary>
    ''' Copies the native block into a managed MapInfoTemp before DestroyStructure is called on the
    ''' pointer. The string fields still point into native memory and are decoded afterwards by
    ''' MITemp_To_MI.
    ''' </summary>
    Private Function getMITFromPointer(mitPtr As IntPtr) As MapInfoTemp
        Dim mit As MapInfoTemp = New MapInfoTemp()
        mit = DirectCast(Marshal.PtrToStructure(mitPtr, GetType(MapInfoTemp)), MapInfoTemp)
        Marshal.DestroyStructure(mitPtr, GetType(MapInfoTemp))
        Return mit
    End Function

    ''' <summary>
    ''' Decodes each string pointer and copies the numeric fields unchanged.
    ''' </summary>
    Private Function MITemp_To_MI(mit As MapInfoTemp) As MapInfo
        Dim mi As MapInfo = New MapInfo()
        mi.mapname = CharPtrToString(mit.mapname)
        mi.copyright = CharPtrToString(mit.copyright)
        mi.parts = CharPtrToString(mit.parts)
        mi.dir = CharPtrToString(mit.dir)
        ' A dir containing a backslash is cut to its parent, so "C:\Maps\D\norm.ini" becomes
        ' "C:\Maps\D" and "C:\Maps\D\" also becomes "C:\Maps\D".
        If mi.dir.Contains("\") Then mi.dir = System.IO.Path.GetDirectoryName(mi.dir)
        mi.zone = mit.zone
        mi.llGKx = mit.llGKx
        mi.llGKy = mit.llGKy
        mi.urGKx = mit.urGKx
        mi.urGKy = mit.urGKy
        mi.res = mit.res

        Return mi
    End Function


#Region "Dll connections"

    ''' <summary>
    ''' Each private V2 function binds to one export of the map library by entry-point name. The
    ''' library is resolved on the first call, so a missing DLL surfaces as DllNotFoundException at
    ''' that call.
    ''' </summary>
    <DllImport("IK3D.DLL", EntryPoint:="getNumMaps")> _
    Private Shared Function _getNumMapsV2() As Integer
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="getVersion")> _
    Private Shared Function _getVersionV2() As Double
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="getCoordSystem")> _
    Private Shared Function _getCoordSystemV2() As Integer
    End Function


    <DllImport("IK3D.DLL", EntryPoint:="getCoordSystemZone")> _
    Private Shared Function _getCoordSystemZoneV2() As Integer
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="setOrgPixelArea")> _
    Private Shared Function _setOrgPixelAreaV2(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer) As Integer
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="setPixelArea")> _
    Private Shared Function _setPixelAreaV2(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer) As Integer
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="convertGK2Pixel")> _
    Private Shared Sub _convertGK2PixelV2(ByVal gkx As Integer, ByVal gky As Integer, ByRef px As Integer, ByRef py As Integer)
    End Sub

    <DllImport("IK3D.DLL", EntryPoint:="convertPixel2GK")> _
    Private Shared Sub _convertPixel2GKV2(ByVal px As Integer, ByVal py As Integer, ByRef gkx As Integer, ByRef gky As Integer)
    End Sub

    <DllImport("IK3D.DLL", EntryPoint:="getOrgPixelSize")> _
    Private Shared Sub _getOrgPixelSizeV2(ByRef x As Integer, ByRef y As Integer)
    End Sub

    <DllImport("IK3D.DLL", EntryPoint:="wasError")> _
    Private Shared Function _wasErrorV2() As Boolean
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="getLastError")> _
    Private Shared Function _getLastErrorV2() As IntPtr
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="freeRawRGB")> _
    Private Shared Sub _freeRawRGBV2(ByVal p As IntPtr)
    End Sub


    <DllImport("IK3D.DLL", EntryPoint:="setSize")> _
    Private Shared Sub _setSizeV2(ByVal sx As Integer, ByVal sy As Integer)
    End Sub

    <DllImport("IK3D.DLL", EntryPoint:="setArea")> _
    Private Shared Function _setAreaV2(ByVal llGKx As Integer, ByVal llGKy As Integer, ByVal urGKx As Integer, ByVal urGKy As Integer) As Integer
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="getRawRGB")> _
    Private Shared Function _getRawRGBV2(ByRef x As Integer, ByRef y As Integer) As IntPtr
    End Function

    <DllImport("IK3D.DLL", EntryPoint:="setMapActive")> _
    Private Shared Function _setMapActiveV2(ByVal n As Integer) As IntPtr

    End Function


    <DllImport("IK3D.DLL", EntryPoint:="setMapActiveDir")> _
    Private Shared Function _setMapActiveDirV2(ByVal dir As IntPtr) As IntPtr
    End Function


    <DllImport("IK3D.DLL", EntryPoint:="getDIB")> _
    Private Shared Function _getDIBV2() As IntPtr
    End Function

    ''' <summary>
    ''' Bitmap helper exports used by GetImage: GetNewDIBSection returns the block that
    ''' FillHBitmapFromRawRGB fills and that FreeDIBInfo releases.
    ''' </summary>
    <DllImport("MMConnector.dll", EntryPoint:="FillHBitmapFromRawRGB")> _
    Public Shared Function FillHBitmapFromRawRGB(rawRGB As IntPtr, width As Integer, height As Integer, dibInfoStruct As IntPtr) As IntPtr
    End Function

    <DllImport("MMConnector.dll", EntryPoint:="GetNewDIBSection")> _
    Public Shared Function GetNewDIBSection(width As Integer, height As Integer) As IntPtr
    End Function

    <DllImport("MMConnector.dll", EntryPoint:="FreeDIBInfo")> _
    Public Shared Sub FreeDIBInfo(dibInfo As IntPtr)
    End Sub

    <DllImport("GDI32.dll", EntryPoint:="DeleteObject")> _
    Public Shared Function DeleteObject(ByVal hObject As Integer) As Boolean
    End Function


#End Region

#Region "IDisposable"
    Public Sub Dispose()

    End Sub

    ''' <summary>
    ''' Releases the cached DIB section, if one was created, when the garbage collector finalizes
    ''' the instance.
    ''' </summary>
    Protected Overloads Overrides Sub Finalize()
        If DIBInfoStruct <> IntPtr.Zero Then
            FreeDIBInfo(DIBInfoStruct)
        End If
        MyBase.Finalize()
    End Sub


#End Region

    ''' <summary>
    ''' Forces a collection so that unreachable instances become eligible for finalization. Their
    ''' finalizers run later, and this call does not wait for them.
    ''' </summary>
    Public Sub invokeGC()
        GC.Collect()
    End Sub

End Class
