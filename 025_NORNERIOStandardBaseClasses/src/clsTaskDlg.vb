' Shows a Windows task dialog by calling the native TaskDialog function in Comctl32.dll, then maps
' the pressed button back to the class's own enum. Show passes the title, texts, button flags and
' icon with no owner window, then translates the ID the native call writes into PushedButton.
Imports System.Runtime.InteropServices

''' <summary>
''' This Class makes it possible to use a Vista-TaskDialog with IE-Style
''' </summary>
Public Class clsTaskDlg
    ''' <summary>
    ''' Values are single bits, so several buttons can be combined with Or and passed as one
    ''' dwButtons value.
    ''' </summary>
    Public Enum TaskDlgButton
        OK = 1
        Yes = 2
        No = 4
        Cancel = 8
        Retry = 16
        Close = 32
    End Enum

    ''' <summary>
    ''' Show keeps only the low 16 bits of the value, so a negative value such as -1 is sent as
    ''' 65535.
    ''' </summary>
    Public Enum TaskDlgIcon
        NoIcon = 0
        WarningIcon = -1
        ErrorIcon = -2
        InfoIcon = -3
        QuestionIcon = 32514
        SecurityIcon = -4
        SecurityIconBlue = -5
        SecurityIconWarning = -6
        SecurityIconError = -7
        SecurityIconOK = -8
        SecurityIconGrey = -9
    End Enum

#Region "Declarations"
    <DllImport("Comctl32.dll", EntryPoint:="TaskDialog", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function TaskDialog(ByVal hWnd As IntPtr, _
                                       ByVal hInstance As IntPtr, _
                                       <MarshalAs(UnmanagedType.VBByRefStr)> _
                                       ByRef lpTitle As String, _
                                       <MarshalAs(UnmanagedType.VBByRefStr)> _
                                       ByRef lpMainText As String, _
                                       <MarshalAs(UnmanagedType.VBByRefStr)> _
                                       ByRef lpContentText As String, _
                                       ByVal dwButtons As Integer, _
                                       ByVal dwIcon As Integer, _
                                       ByRef wButton As Integer) As Integer
    End Function

#End Region

    Public Shared Function Show(ByVal WindowTitle As String, ByVal MainText As String, ByVal ContentText As String, ByVal Buttons As TaskDlgButton, ByVal Icon As TaskDlgIcon) As TaskDlgButton
        Dim PushedButton As Integer
        ' The function's return value is not checked, so PushedButton stays 0 if nothing is
        ' written to it.
        TaskDialog(IntPtr.Zero, IntPtr.Zero, WindowTitle, MainText, ContentText, Buttons, CInt(&HFFFF) And Icon, PushedButton)

        ' The native button IDs differ from the flag values: for example, ID 6 maps to Yes and ID
        ' 2 maps to Cancel.
        Select Case PushedButton
            Case 1
                Return TaskDlgButton.OK
            Case 2
                Return TaskDlgButton.Cancel
            Case 4
                Return TaskDlgButton.Retry
            Case 6
                Return TaskDlgButton.Yes
            Case 7
                Return TaskDlgButton.No
            Case 8
                Return TaskDlgButton.Close
            ' Any unlisted ID, including 0, is reported as Cancel.
            Case Else
                Return TaskDlgButton.Cancel
        End Select
    End Function
End Class
