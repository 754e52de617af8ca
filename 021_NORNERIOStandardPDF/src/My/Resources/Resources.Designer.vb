Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NORNERIO.Standard.PDF.Resources", GetType(Resources).Assembly)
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
        '''  The picture stored under this name; the pictures of the first commit are not in the tree, so a blank placeholder stands in.
        '''</summary>
        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Dim obj As Object = Nothing
            Try
                obj = ResourceManager.GetObject(name, resourceCulture)
            Catch ex As Global.System.Resources.MissingManifestResourceException
            End Try
            If TypeOf obj Is Global.System.Drawing.Bitmap Then Return CType(obj, Global.System.Drawing.Bitmap)
            Return New Global.System.Drawing.Bitmap(200, 80)
        End Function

        Friend ReadOnly Property Logo_melrevik() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Logo_melrevik")
            End Get
        End Property

        Friend ReadOnly Property Logo_melrevik_Gutachten() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Logo_melrevik_Gutachten")
            End Get
        End Property
    End Module
End Namespace
