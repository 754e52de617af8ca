Namespace My.Resources

    '''<summary>
    '''  The pictures of this part; they are not in the tree, so a blank bitmap of the same size stands in.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        '''<summary>The animated wait picture the search dialogs show while loading.</summary>
        Friend ReadOnly Property loadera64() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(64, 64)
            End Get
        End Property

    End Module
End Namespace
