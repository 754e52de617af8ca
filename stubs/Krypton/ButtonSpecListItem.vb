' Stand-in for ComponentFactory.Krypton.Toolkit (members used by part 002), written from this repository's callers.
Imports System.Drawing

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class ButtonSpecAny
        ''' <summary>
        ''' Only kept here; Krypton also shows this picture in the spec's tooltip.
        ''' </summary>
        Public Property ToolTipImage As Image
    End Class

    Partial Public Class PaletteTripleValues
        Private _LongText As PaletteTripleValues
        Public ReadOnly Property LongText As PaletteTripleValues
            Get
                If _LongText Is Nothing Then _LongText = New PaletteTripleValues
                Return _LongText
            End Get
        End Property
    End Class

    Partial Public Class KryptonListItem
        Public Sub New(shortText As String, longText As String, image As Image)
            Me.ShortText = shortText
            Me.LongText = longText
            Me.Image = image
        End Sub
    End Class

End Namespace
