Partial Public Class clsReferenzEditor

    ''' <summary>The window that owns the editor's dialogs.</summary>
    Public Property Eigentuemer As IWin32Window

End Class
