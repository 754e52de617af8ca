Namespace DevEx

    Partial Public Class Eingabe
        ''' <summary>True while the field picks a file or folder (FileOpen, FileSave, FolderSelect); False turns such a field into a text box.</summary>
        Public Property IsFileInput As Boolean
            Get
                Return Type = eType.FileOpen OrElse Type = eType.FileSave OrElse Type = eType.FolderSelect
            End Get
            Set(value As Boolean)
                If value = IsFileInput Then Return
                Type = If(value, eType.FileOpen, eType.Textbox)
            End Set
        End Property
    End Class

End Namespace
