' Gathers hardware and operating-system details from WMI, the registry, Win32 calls and the
' Environment class, and exposes them as read-only properties. Only the mainboard values are read
' once, in the constructor, and cached in the four board fields. Every other property queries its
' source again on each read. Most failures are swallowed, so callers get an empty string or False
' rather than an exception. Multi-valued results such as MAC addresses and processor IDs are
' joined with "|", and GetCPUID splits that string back apart.
Imports System.DirectoryServices
Imports System.Environment
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32

Namespace Components
Public Class clsSystemInfo
    ''' <summary>
    ''' Filled only by the constructor, so the board properties return what was seen at construction
    ''' time.
    ''' </summary>
    Private _BoardVersion As String
    Private _BoardSerial As String
    Private _BoardProduct As String
    Private _BoardManufacturer As String

    ''' <summary>
    ''' Enumerates Win32_BaseBoard, and each instance overwrites the fields, so with several
    ''' instances the last one wins. Any exception is swallowed, leaving the remaining fields as
    ''' they stood at that point.
    ''' </summary>
    Sub New()
        Try
            Dim Searcher As System.Management.ManagementClass
            Dim Instances As System.Management.ManagementObjectCollection
            ' Set to "" before the query, so a failure before the loop still leaves every board
            ' field non-Nothing.
            _BoardManufacturer = ""
            _BoardVersion = ""
            _BoardProduct = ""
            _BoardSerial = ""
            Searcher = New System.Management.ManagementClass("Win32_BaseBoard")
            Instances = Searcher.GetInstances()
            For Each objItem As System.Management.ManagementObject In Instances
                Me._BoardManufacturer = clsGlobalFunctions.NZ(objItem.Properties("Manufacturer").Value, "").ToString
                Me._BoardVersion = clsGlobalFunctions.NZ(objItem.Properties("Version").Value, "").ToString
                Me._BoardProduct = clsGlobalFunctions.NZ(objItem.Properties("Product").Value, "").ToString
                Me._BoardSerial = clsGlobalFunctions.NZ(objItem.Properties("SerialNumber").Value, "").ToString
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Called by Is64BitOS; the Boolean result reports whether the call succeeded, and the WOW64
    ''' flag comes back through the ByRef argument.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function IsWow64Process(ByVal hProcess As IntPtr, ByRef wow64Process As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' These four imports serve DpiFactor only; window and device-context handles are passed as
    ''' Integer.
    ''' </summary>
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
    ''' <summary>
    ''' Returns the device value as a percentage of 96, rounded by CInt. For example, 120 gives 120
    ''' * 100 / 96 = 125, and 144 gives 150.
    ''' </summary>
    Public ReadOnly Property DpiFactor() As Integer
        Get
            Dim iWinForm As Integer = GetDesktopWindow()
            Dim iDc As Integer = GetDC(iWinForm)
            Dim iCaps As Integer = GetDeviceCaps(iDc, 88)
            ' The device context is released before the arithmetic, so it is not held past this
            ' read.
            ReleaseDC(iWinForm, iDc)
            Return CInt(iCaps * 100 / 96R)
        End Get
    End Property
    ''' <summary>
    ''' A 64-bit process implies a 64-bit OS. A 32-bit process asks IsWow64Process instead, which
    ''' reports True when it runs under WOW64.
    ''' </summary>
    Public ReadOnly Property Is64BitOS() As Boolean
        Get
            Dim blnIsWow64 As Boolean
            If IntPtr.Size = 8 Then Return True
            ' The native call is made only for version 5.1 and above (major 5 with minor at least
            ' 1, or major 6 or more). Version 5.0, for example, returns False without calling it.
            If (System.Environment.OSVersion.Version.Major = 5 AndAlso System.Environment.OSVersion.Version.Minor >= 1) OrElse System.Environment.OSVersion.Version.Major >= 6 Then
                Using p As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
                    ' If the call itself fails, the result is False rather than the uninitialised
                    ' flag.
                    If Not IsWow64Process(p.Handle, blnIsWow64) Then
                        Return False
                    Else
                        Return blnIsWow64
                    End If
                End Using
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reports a pending restart when UpdateExeVolatile is a positive number, or when
    ''' PendingFileRenameOperations holds at least one non-blank entry.
    ''' </summary>
    Public ReadOnly Property RestartPending() As Boolean
        Get
            Dim regMicrosoftUpdates As RegistryKey = Nothing
            Dim sUp As String
            Dim arr() As String
            Dim RenameRequired As Boolean
            Try
                'Reading of essential registry keys has to be seperated in 
                'case of registry keys are not present.
                regMicrosoftUpdates = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Updates")
                ' A missing key makes OpenSubKey return Nothing, and the resulting exception is
                ' caught below, so sUp falls back to "0". A missing value yields "0" via the
                ' default.
                sUp = CStr(regMicrosoftUpdates.GetValue("UpdateExeVolatile", 0))
            Catch ex As Exception
                sUp = "0"
            Finally
                If regMicrosoftUpdates IsNot Nothing Then regMicrosoftUpdates.Close()
            End Try
            Try
                regMicrosoftUpdates = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager")
                If regMicrosoftUpdates.GetValue("PendingFileRenameOperations", "") Is Nothing Then
                    arr = Nothing
                Else
                    ' When the value is absent, the default "" cannot be cast to String(), and the
                    ' Catch leaves arr as Nothing.
                    arr = CType(regMicrosoftUpdates.GetValue("PendingFileRenameOperations", ""), String())
                End If
            Catch ex As Exception
                arr = Nothing
            Finally
                If regMicrosoftUpdates IsNot Nothing Then regMicrosoftUpdates.Close()
            End Try
            Dim Reboot As Integer = 0
            ' A non-numeric sUp leaves Reboot at 0, so only the rename list can then signal a
            ' restart.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sUp) Then Reboot = CInt(sUp)
            If Reboot > 0 Then
                Return True
            ElseIf Reboot = 0 And arr Is Nothing Then
                Return False
            Else
                ' Entries that are empty or whitespace only are ignored. For example, {"", " "}
                ' returns False, while {"", "C:\x"} returns True.
                For i As Integer = 0 To arr.Length - 1
                    If arr(i).Trim <> "" Then
                        Return True
                    End If
                Next
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsWindowsXPOrHigher() As Boolean
        Get
            ' Requires the NT platform and a version of at least 5.1. For example, 5.0 gives False
            ' and 6.1 gives True.
            If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version < New Version(5, 1) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' gibt den Produktcode des Mainboards zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BoardProductCode() As String
        Get
            Return _BoardProduct
        End Get
    End Property
    Public ReadOnly Property BoardVersion() As String
        Get
            Return _BoardVersion
        End Get
    End Property
    Public ReadOnly Property BoardManufacturer() As String
        Get
            Return _BoardManufacturer
        End Get
    End Property
    Public ReadOnly Property BoardSerialNumber() As String
        Get
            Return _BoardSerial
        End Get
    End Property
    ''' <summary>
    ''' gibt die Seriennummer des verwendeten Produktes zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WinProductID() As String
        Get
            ' Stays "" when the query fails; with several instances, the last one's SerialNumber
            ' is returned.
            Dim sResult As String = ""
            Try
                Dim mo As System.Management.ManagementObject
                Dim moc As System.Management.ManagementObjectCollection
                Dim mc As System.Management.ManagementClass
                Dim ID As String = ""
                mc = New System.Management.ManagementClass("Win32_OperatingSystem")
                moc = mc.GetInstances()
                For Each mo In moc
                    ' A null SerialNumber throws here, and the empty Catch keeps whatever value
                    ' was set before.
                    sResult = mo.Properties("SerialNumber").Value.ToString()
                Next
            Catch
            End Try
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' gibt die Macadressen der Netzwerkkarten zurück. Trennzeichen ist |
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MacAdressen() As String
        Get
            ' Adapters without a MAC address are skipped. Two adapters yield "A|B", with no
            ' trailing separator.
            Dim MacAdr As String = ""
            Try
                Dim scope As New System.Management.ManagementScope("\\.\root\cimv2")
                Dim query As New System.Management.ObjectQuery("SELECT * FROM Win32_NetworkAdapterConfiguration")
                Dim searcher As New System.Management.ManagementObjectSearcher(scope, query)

                Dim queryCollection As System.Management.ManagementObjectCollection = searcher.Get()
                For Each objItem As System.Management.ManagementObject In queryCollection
                    If objItem("MacAddress") IsNot Nothing Then
                        If MacAdr = "" Then
                            MacAdr = objItem("MacAddress").ToString()
                        Else
                            MacAdr += "|" & objItem("MacAddress").ToString()
                        End If
                    End If
                Next
                ' Any exception discards the partial list and returns "".
                Return MacAdr
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' gibt die CPUID des Rechners zurück. Mehrfachnennungen sind möglich
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CPUID() As String
        Get
            Dim objmos As System.Management.ManagementObjectSearcher = Nothing
            Dim objmoc As System.Management.ManagementObjectCollection = Nothing
            Dim objmo As System.Management.ManagementObject = Nothing
            Dim sCPUID As String = ""
            Try
                objmos = New System.Management.ManagementObjectSearcher("Select * From Win32_Processor")
                objmoc = objmos.Get()
                ' One ID per processor instance, joined with "|". A null ProcessorID raises an
                ' exception, which turns the whole result into "".
                For Each objmo In objmoc
                    If sCPUID = "" Then
                        sCPUID = objmo("ProcessorID").ToString
                    Else
                        sCPUID += "|" & objmo("ProcessorID").ToString
                    End If
                Next
                Return sCPUID
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' gibt den Takt der CPU zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CPUTakt() As String
        Get
            Dim CPUKey As Microsoft.Win32.RegistryKey = Nothing
            Dim CPUSpeed As Integer
            Try
                ' Only the first processor's key is read. If it is missing, OpenSubKey returns
                ' Nothing and the resulting exception returns "".
                CPUKey = Registry.LocalMachine. _
                OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0")
                CPUSpeed = CInt(CPUKey.GetValue("~MHz", 0))
                ' A missing ~MHz value gives "0 MHz". Values of 1000 and above are divided, so
                ' 2400 formats as "2.4 GHz" and 3000 as "3 GHz", with a culture-dependent decimal
                ' separator.
                If CPUSpeed < 1000 Then
                    Return Format(CPUSpeed, "##0.##") & " MHz"
                Else
                    Return Format(CPUSpeed / 1000, "##0.##") & " GHz"
                End If
            Catch ex As Exception
                Return ""
            Finally
                If CPUKey IsNot Nothing Then CPUKey.Close()
            End Try
        End Get
    End Property
    ''' <summary>
    ''' gibt die Bezeichnung der CPU zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CPUName() As String
        Get
            Dim CPUKey As Microsoft.Win32.RegistryKey = Nothing
            Try
                CPUKey = Registry.LocalMachine. _
                OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0")
                ' A missing value yields "", and a missing key is caught below and also yields "".
                Return CStr(CPUKey.GetValue("ProcessorNameString", ""))
            Catch ex As Exception
                Return ""
            Finally
                If CPUKey IsNot Nothing Then CPUKey.Close()
            End Try
        End Get
    End Property
    Public ReadOnly Property UserName() As String
        Get
            Return (Environment.UserName)
        End Get
    End Property
    ''' <summary>
    ''' gibt den die Bezeichnung des Betriebssystems zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OSName() As String
        Get
            Return My.Computer.Info.OSFullName
        End Get
    End Property
    ''' <summary>
    ''' gibt die Anzahl der Prozessorkerne zurück.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CPUCount() As Integer
        Get
            Return (Environment.ProcessorCount)
        End Get
    End Property
    Public ReadOnly Property Workgroup() As String
        Get
            Dim sResult As String = ""
            Dim WMIObject As Management.ManagementObject
            Try
                ' Each instance overwrites sResult, so the last one wins. Any failure, including
                ' where WMI is unavailable, returns "".
                Dim WMISearcher As New Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystem") ' inside the Try: Mono has no WMI
                If sResult = "" Then
                    For Each WMIObject In WMISearcher.Get
                        ' A null Workgroup on any instance ends the read with "" at once, even if
                        ' an earlier instance had a value.
                        If WMIObject("Workgroup") Is Nothing Then Return ""
                        sResult = WMIObject("Workgroup").ToString
                    Next
                End If
            Catch
            End Try
            Return sResult
        End Get
    End Property
    Public ReadOnly Property Domain() As String
        Get
            Dim sResult As String = ""
            Dim WMIObject As Management.ManagementObject
            Try
                Dim WMISearcher As New Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystem") ' inside the Try: Mono has no WMI
                If sResult = "" Then
                    For Each WMIObject In WMISearcher.Get
                        ' Same rule as Workgroup: a null Domain returns "" immediately, and
                        ' otherwise the last instance's value is kept.
                        If WMIObject("Domain") Is Nothing Then Return ""
                        sResult = WMIObject("Domain").ToString
                    Next
                End If
            Catch
            End Try
            Return sResult
        End Get
    End Property
    Public ReadOnly Property MachineName() As String
        Get
            Return Environment.MachineName
        End Get
    End Property
    Public ReadOnly Property TotalPhysicalMemory() As String
        Get
            Dim Memory As Devices.ComputerInfo = New Devices.ComputerInfo
            ' Converts bytes to megabytes. For example, 8589934592 bytes is 8192, shown as
            ' "8,192.00 MB" with culture-dependent separators.
            Dim TotalRam As Double = (Memory.TotalPhysicalMemory / (1024 * 1024))
            Return Math.Round(TotalRam, 2).ToString("N2") & " MB"
        End Get
    End Property
    Public ReadOnly Property AvailablePhysicalMemory() As String
        Get
            Dim Memory As Devices.ComputerInfo = New Devices.ComputerInfo
            ' Converted the same way as TotalPhysicalMemory, but reflects free memory at the
            ' moment of the read.
            Dim FreeRam As Double = (Memory.AvailablePhysicalMemory / (1024 * 1024))
            Return Math.Round(FreeRam, 2).ToString("N2") & " MB"
        End Get
    End Property

    ''' <summary>
    ''' Splits the "|"-joined CPUID. When CPUID fails and returns "", the result is a one-element
    ''' array holding "".
    ''' </summary>
    Public Function GetCPUID() As String()
        Try
            Return CPUID.Split("|"c)
        Catch ex As Exception
            Return New String() {""}
        End Try
    End Function
End Class
End Namespace
