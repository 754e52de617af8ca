Partial Public Class clsApplication

    Public Enum eEditorContextEnum
        None = 0
        OpenForEdit = 1
        OpenedForNewSearchFrame = 2
    End Enum

    ''' <summary>How the observation editor was opened; the list's SQL error messages depend on it.</summary>
    Public Property EditorContext As eEditorContextEnum = eEditorContextEnum.None

End Class
