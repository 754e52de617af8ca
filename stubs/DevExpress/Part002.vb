' Stand-in for DevExpress (LookAndFeel.SkinStyle), written from this repository's callers.
Namespace DevExpress.LookAndFeel

    ''' <summary>A named skin; the program picks one of the shared instances.</summary>
    Partial Public NotInheritable Class SkinStyle
        Public Shared ReadOnly Office2010Blue As New SkinStyle("Office 2010 Blue")
        Public Shared ReadOnly Office2010Black As New SkinStyle("Office 2010 Black")
        Public Shared ReadOnly Office2010Silver As New SkinStyle("Office 2010 Silver")
        Public Shared ReadOnly Office2019White As New SkinStyle("Office 2019 White")

        Public ReadOnly Property Name As String

        Private Sub New(Name As String)
            Me.Name = Name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace
