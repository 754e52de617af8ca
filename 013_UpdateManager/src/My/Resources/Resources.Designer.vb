Option Strict On
Option Explicit On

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
                    resourceMan = New Global.System.Resources.ResourceManager("UpdateManager.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, resourceCulture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property _7544() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_7544")
            End Get
        End Property

        Friend ReadOnly Property media_pause() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("media_pause")
            End Get
        End Property

        Friend ReadOnly Property heart_new() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("heart_new")
            End Get
        End Property

        Friend ReadOnly Property ShutDown() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ShutDown")
            End Get
        End Property

        Friend ReadOnly Property ticket_green() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ticket_green")
            End Get
        End Property
    End Module
End Namespace
