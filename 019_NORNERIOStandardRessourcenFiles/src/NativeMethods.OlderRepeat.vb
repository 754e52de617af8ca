' Binds the Win32 DestroyIcon function from user32.dll so managed code can release icon handles.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.InteropServices

Friend NotInheritable Class NativeMethods
    ''' <summary>
    ''' On a False result, Marshal.GetLastWin32Error gives the failure code.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", SetLastError:=True)>
    Friend Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
End Class
