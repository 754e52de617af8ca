Namespace DevEx

    ''' <summary>
    ''' Kennzeichnet ein eigenes Steuerelement als einzeiliges Eingabefeld: clsLayoutZeilen gibt ihm die
    ''' Höhe einer Eingabezeile.
    ''' </summary>
    Public Interface IEinzeiligesFeld
    End Interface

End Namespace
