' Stand-in for DevExpress WinForms, written from this repository's callers (part 014); not the vendor's code.
Namespace DevExpress.XtraLayout

    Partial Public Class OptionsCustomizationFormLayout
        ''' <summary>Where the designer last placed the customization form; kept as set.</summary>
        Public Property DesignTimeCustomizationFormPositionAndSize As System.Nullable(Of System.Drawing.Rectangle)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemCheckEdit
        ''' <summary>Check edits with the same index above -1 act as one radio group; kept as set.</summary>
        Public Property RadioGroupIndex As Integer = -1
    End Class

End Namespace
