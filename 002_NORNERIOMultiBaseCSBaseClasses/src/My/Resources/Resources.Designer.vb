Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NORNERIO.MultiBaseCS.BaseClasses.Resources", GetType(Resources).Assembly)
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

        '''<summary>
        '''  The picture stored under this name; the pictures of the first commit are not in the tree, so a blank 16x16 placeholder stands in.
        '''</summary>
        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Dim obj As Object = Nothing
            Try
                obj = ResourceManager.GetObject(name, resourceCulture)
            Catch ex As Global.System.Resources.MissingManifestResourceException
            End Try
            If TypeOf obj Is Global.System.Drawing.Bitmap Then Return CType(obj, Global.System.Drawing.Bitmap)
            Return New Global.System.Drawing.Bitmap(16, 16)
        End Function

        Friend ReadOnly Property IMG_2453_web() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("IMG_2453_web")
            End Get
        End Property

        Friend ReadOnly Property IMG_3136_web() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("IMG_3136_web")
            End Get
        End Property

        Friend ReadOnly Property IMG_3982_web() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("IMG_3982_web")
            End Get
        End Property

        Friend ReadOnly Property IMG_8354_web() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("IMG_8354_web")
            End Get
        End Property

    End Module

End Namespace
