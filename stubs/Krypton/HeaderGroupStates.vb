' Stand-in for ComponentFactory.Krypton.Toolkit, written from this repository's callers: the header
' group's state palettes that 009's observation form colours (StateCommon/StateNormal/StateDisabled).
Imports System.Drawing

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonHeaderGroup
        Public ReadOnly Property StateCommon As New PaletteHeaderGroupValues
        Public ReadOnly Property StateNormal As New PaletteHeaderGroupValues
        Public ReadOnly Property StateDisabled As New PaletteHeaderGroupValues
    End Class

    ''' <summary>Colours of one state of a header group; HeaderPrimary holds the primary header's.</summary>
    Public Class PaletteHeaderGroupValues
        Public ReadOnly Property HeaderPrimary As New PaletteTripleValues
        Public ReadOnly Property Back As New PaletteTripleValues
    End Class

End Namespace
