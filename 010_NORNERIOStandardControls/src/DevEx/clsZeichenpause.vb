' Suspends painting of a control by turning WM_SETREDRAW off when constructed and back on when
' disposed, so it belongs in a Using block around the changes. A shared counter per window handle
' lets nested pauses on one control share a single suspension. Only the first pause stops drawing,
' and only the last Dispose restores it and repaints. A control that is Nothing, disposed, without
' a handle or invisible is not paused, and Dispose then does nothing.
Imports System.Runtime.InteropServices

Namespace DevEx

    ''' <summary>
    ''' Pausiert die grafische Darstellung des gesperrten Controls. Manche optischen
    ''' Zustände von Controls flackern, wenn das Aussehen nicht wie bei Formularen
    ''' gepuffert wird. Die Laufzeit vom Sperren bis zur Entsperrung soll so kurz
    ''' wie möglich sein
    ''' </summary>
    Public NotInheritable Class clsZeichenpause

        Implements IDisposable

#Region "Deklarationen"

        Private Const WM_SETREDRAW As Integer = &HB
        Private Const RDW_INVALIDATE As Integer = &H1
        Private Const RDW_ERASE As Integer = &H4
        Private Const RDW_FRAME As Integer = &H400
        Private Const RDW_ALLCHILDREN As Integer = &H80
        Private Const RDW_UPDATENOW As Integer = &H100

        Private Const SW_HIDE As Integer = 0

        <DllImport("user32.dll", EntryPoint:="SendMessage")>
        Private Shared Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll", EntryPoint:="RedrawWindow")>
        Private Shared Function RedrawWindow(hWnd As IntPtr, lprcUpdate As IntPtr, hrgnUpdate As IntPtr, iFlags As Integer) As Boolean
        End Function

        <DllImport("user32.dll", EntryPoint:="ShowWindow")>
        Private Shared Function ShowWindow(hWnd As IntPtr, nCmdShow As Integer) As Boolean
        End Function

#End Region

#Region "Konstruktion"

        Public Sub New(ByVal oControl As Control)

            If oControl Is Nothing OrElse oControl.IsDisposed Then Exit Sub
            If Not oControl.IsHandleCreated OrElse Not oControl.Visible Then Exit Sub

            _Control = oControl
            _Handle = oControl.Handle

            Dim iTiefe As Integer = 0
            ' A missing entry leaves the depth at 0, meaning no pause is open yet for this handle.
            _Pausen.TryGetValue(_Handle, iTiefe)
            If iTiefe = 0 Then SendMessage(_Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
            ' Example: two nested pauses give depth 2; the first Dispose lowers it to 1 and
            ' drawing stays off.
            _Pausen(_Handle) = iTiefe + 1

        End Sub

#End Region

#Region "Auflösung"

        Private _Control As Control = Nothing
        Private _Handle As IntPtr = IntPtr.Zero
        ''' <summary>
        ''' Shared by all instances, keyed by window handle; the value counts the open pauses on
        ''' that handle.
        ''' </summary>
        Private Shared ReadOnly _Pausen As New Dictionary(Of IntPtr, Integer)

        Public Sub Dispose() Implements IDisposable.Dispose

            If _Control Is Nothing Then Exit Sub

            Dim oControl As Control = _Control
            ' Clearing the control first makes a second Dispose call a no-op.
            _Control = Nothing

            Dim iTiefe As Integer = 0
            _Pausen.TryGetValue(_Handle, iTiefe)
            iTiefe -= 1
            If iTiefe > 0 Then
                _Pausen(_Handle) = iTiefe
                Exit Sub
            Else
                ' The entry is removed even when the control is gone, so no count is left behind
                ' for that handle.
                _Pausen.Remove(_Handle)
                If oControl.IsDisposed OrElse Not oControl.IsHandleCreated Then Exit Sub
            End If

            SendMessage(_Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
            ' If the control was hidden during the pause while its parent is shown, the window is
            ' hidden explicitly instead of repainted.
            If Not oControl.Visible AndAlso (oControl.Parent Is Nothing OrElse oControl.Parent.Visible) Then
                ShowWindow(_Handle, SW_HIDE)
            Else
                ' Invalidates and erases the whole window, frame and all children, and paints at
                ' once, since nothing was drawn during the pause.
                RedrawWindow(_Handle, IntPtr.Zero, IntPtr.Zero, RDW_INVALIDATE Or RDW_ERASE Or RDW_UPDATENOW Or RDW_ALLCHILDREN Or RDW_FRAME)
            End If

        End Sub

#End Region

    End Class

End Namespace
