' Gives ImageToIcon the user32 call that frees the GetHicon handle once the icon is cloned.
Imports System.Runtime.InteropServices

Friend NotInheritable Class NativeMethods

    <DllImport("user32.dll", EntryPoint:="DestroyIcon", SetLastError:=True)> _
    Friend Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

End Class
