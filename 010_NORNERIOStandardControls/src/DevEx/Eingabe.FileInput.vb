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

        ''' <summary>True when the host's FileDialog handler (asked as the button asks it for a text field) wants a save dialog
        ''' and the typed file's folder exists: a file field for a file to be written takes a new file name.</summary>
        Private Function IsNewFileToSave(Pfad As String) As Boolean
            Dim Cancel As Boolean = True, DialogType As eDialogType = eDialogType.OpenFileDialog, Title As String = "", Filter As String = FileDialog_FileFilter, Index As Integer = FileDialog_FilterIndex, Overwrite As Boolean
            RaiseEvent FileDialog(Cancel, DialogType, Title, Filter, Index, Pfad, Overwrite)
            Return Not Cancel AndAlso DialogType = eDialogType.SaveFileDialog AndAlso IO.Directory.Exists(IO.Path.GetDirectoryName(Pfad))
        End Function
    End Class

End Namespace
