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
                    resourceMan = New Global.System.Resources.ResourceManager("NORNERIO.Standard.Controls.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _3Point() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_3Point")
            End Get
        End Property

        Friend ReadOnly Property _7079() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_7079")
            End Get
        End Property

        Friend ReadOnly Property checkbox() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("checkbox")
            End Get
        End Property

        Friend ReadOnly Property checkbox_unchecked() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("checkbox_unchecked")
            End Get
        End Property

        '''<summary>The SQL editor configuration (XML) of FilterBar and FilterBarEx.</summary>
        Friend ReadOnly Property config() As String
            Get
                Return ResourceManager.GetString("config", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Explorer_Arrow() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Explorer_Arrow")
            End Get
        End Property

        Friend ReadOnly Property Eye() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Eye")
            End Get
        End Property

        Friend ReadOnly Property GoToFirstRecord() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToFirstRecord")
            End Get
        End Property

        Friend ReadOnly Property GoToLastRecord() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToLastRecord")
            End Get
        End Property

        Friend ReadOnly Property GoToNextRecord() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToNextRecord")
            End Get
        End Property

        Friend ReadOnly Property GoToPreviousRecord() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToPreviousRecord")
            End Get
        End Property

        Friend ReadOnly Property Info() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Info")
            End Get
        End Property

        Friend ReadOnly Property information() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("information")
            End Get
        End Property

        Friend ReadOnly Property navigate_beginning() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("navigate_beginning")
            End Get
        End Property

        Friend ReadOnly Property navigate_end() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("navigate_end")
            End Get
        End Property

        Friend ReadOnly Property navigate_left() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("navigate_left")
            End Get
        End Property

        Friend ReadOnly Property navigate_plus() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("navigate_plus")
            End Get
        End Property

        Friend ReadOnly Property navigate_right() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("navigate_right")
            End Get
        End Property

    End Module
End Namespace
