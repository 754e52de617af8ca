Partial Public Class clsApplication_Proxy

    ''' <summary>True when a proxy mode other than "no proxy" is set.</summary>
    Public ReadOnly Property IsConfigured As Boolean
        Get
            Return ProxyModus > 0 AndAlso ProxyModus <> NORNERIO.Standard.BaseClasses.Enums.eProxyType.eNoProxy
        End Get
    End Property

End Class
