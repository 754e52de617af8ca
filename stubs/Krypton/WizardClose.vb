' Stand-in (Krypton): closing a KryptonForm validates as on .NET, not as Mono's Form.WmClose does.
Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonForm
        ''' <summary>Mono's Form.WmClose calls this and validates every selectable control, those on hidden wizard pages too;
        ''' .NET closes a modal dialog without validating and a modeless form validating only its active control.</summary>
        Public Overrides Function ValidateChildren() As Boolean
            Return Modal OrElse Validate(True)
        End Function
    End Class
End Namespace
