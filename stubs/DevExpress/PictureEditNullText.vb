' Stand-in for DevExpress WinForms, written from this repository's callers (part 015); not the vendor's code.
Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemPictureEdit
        ''' <summary>Text shown while the picture is empty.</summary>
        Public Property NullText As String = ""
    End Class

End Namespace
