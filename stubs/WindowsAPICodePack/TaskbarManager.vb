' Stand-in for the Windows API Code Pack taskbar progress (Microsoft.WindowsAPICodePack.Taskbar), written from this repository's callers.
' There is no Windows taskbar here: the manager keeps the progress state and value per window handle.
Namespace Microsoft.WindowsAPICodePack.Taskbar

    Public Enum TaskbarProgressBarState
        NoProgress = 0
        Indeterminate = 1
        Normal = 2
        [Error] = 4
        Paused = 8
    End Enum

    Public Class TaskbarManager
        Private Shared ReadOnly _Instance As New TaskbarManager

        Public Shared ReadOnly Property Instance As TaskbarManager
            Get
                Return _Instance
            End Get
        End Property

        Public Property State As TaskbarProgressBarState = TaskbarProgressBarState.NoProgress
        Public Property WindowHandle As IntPtr = IntPtr.Zero
        Public Property CurrentValue As Integer
        Public Property MaximumValue As Integer

        Public Sub SetProgressState(state As TaskbarProgressBarState, Optional windowHandle As IntPtr = Nothing)
            Me.State = state
            Me.WindowHandle = windowHandle
        End Sub

        Public Sub SetProgressValue(currentValue As Integer, maximumValue As Integer, Optional windowHandle As IntPtr = Nothing)
            Me.CurrentValue = Math.Max(0, Math.Min(currentValue, maximumValue))
            Me.MaximumValue = maximumValue
            If windowHandle <> IntPtr.Zero Then Me.WindowHandle = windowHandle
        End Sub
    End Class

End Namespace
