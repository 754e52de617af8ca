Imports System.Runtime.InteropServices

Namespace BaseClasses

    ''' <summary>
    ''' Whether a computer is in a workgroup or a domain, and the name of that workgroup or domain.
    ''' Windows answers through NetGetJoinInformation; where netapi32 does not exist the computer
    ''' counts as a workgroup member named after the user's domain (the machine name on Linux).
    ''' </summary>
    Public Class clsNetworkInformation

        ''' <summary>The values of NETSETUP_JOIN_STATUS, under the names the callers use.</summary>
        Public Enum JoinStatus
            Unknown = 0
            Unjoined = 1
            Workgroup = 2
            NetSetupWorkgroupName = 2
            WorkGroupJoined = 2
            WorkstationJoined = 2
            Domain = 3
            NetSetupDomainName = 3
            DomainJoined = 3
        End Enum

        <DllImport("netapi32.dll", CharSet:=CharSet.Unicode)>
        Private Shared Function NetGetJoinInformation(ByVal server As String, ByRef nameBuffer As IntPtr, ByRef status As Integer) As Integer
        End Function

        <DllImport("netapi32.dll")>
        Private Shared Function NetApiBufferFree(ByVal buffer As IntPtr) As Integer
        End Function

        Public ReadOnly Property ComputerName As String
        Public ReadOnly Property Status As JoinStatus = JoinStatus.Unknown
        Public ReadOnly Property DomainName As String = ""

        Public Sub New(ByVal ComputerName As String)
            Me.ComputerName = ComputerName
            Try
                Dim pName As IntPtr = IntPtr.Zero
                Dim iStatus As Integer
                If NetGetJoinInformation(ComputerName, pName, iStatus) = 0 Then
                    Status = CType(iStatus, JoinStatus)
                    DomainName = Marshal.PtrToStringUni(pName)
                    NetApiBufferFree(pName)
                End If
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                Status = JoinStatus.Workgroup
                DomainName = Environment.UserDomainName
            End Try
        End Sub

    End Class

End Namespace
