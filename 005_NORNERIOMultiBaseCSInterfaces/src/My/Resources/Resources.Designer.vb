Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NORNERIO.MultiBaseCS.Interfaces.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Textbegrenzung() As String
            Get
                Return ResourceManager.GetString("Textbegrenzung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Trennzeichen() As String
            Get
                Return ResourceManager.GetString("Trennzeichen", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
