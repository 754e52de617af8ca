Namespace My.Resources

    '''<summary>
    '''  The pictures of this part; they are not in the tree, so a blank 16x16 bitmap stands in.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        '''<summary>The plus sign of the wizards' add buttons.</summary>
        Friend ReadOnly Property add() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        '''<summary>The blank picture of the wizards' placeholder buttons.</summary>
        Friend ReadOnly Property Empty() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(16, 16)
            End Get
        End Property

    End Module
End Namespace
