Public Class Enums

    ''' <summary>
    ''' BOLD, ITALIC, UNDERLINE and STRIKETHRU are single bits that combine with Or; BOLDITALIC
    ''' is 1 Or 2.
    ''' </summary>
    Public Enum FontStyle As Integer
        NORMAL = 0
        BOLD = 1
        ITALIC = 2
        UNDERLINE = 4
        STRIKETHRU = 8
        BOLDITALIC = 3 ' BOLD Or ITALIC
        UNDEFINED = -1
        ''' <summary>
        ''' DEFAULTSIZE is not a style flag, and its value 12 equals UNDERLINE Or STRIKETHRU.
        ''' </summary>
        DEFAULTSIZE = 12
    End Enum

    ''' <summary>
    ''' Values 0 to 3 are horizontal, 4 to 7 vertical; -1 marks an unset alignment.
    ''' </summary>
    Public Enum Alignment As Integer

        ALIGN_UNDEFINED = -1
        ''' <summary>A possible value of the alignment property.</summary>
        ''' <remarks>
        ''' this is the default
        ''' </remarks>
        ALIGN_LEFT = 0
        ''' <summary>A possible value of the alignment property.</summary>
        ALIGN_CENTER = 1
        ''' <summary>A possible value of the alignment property.</summary>
        ALIGN_RIGHT = 2
        ''' <summary>A possible value of the alignment property.</summary>
        ''' <remarks>
        ''' this only works for objects with a fixed width
        ''' </remarks>
        ALIGN_JUSTIFIED = 3
        ''' <summary>A possible value of the vertical alignment property.</summary>
        ''' <remarks>
        ''' this is the default
        ''' </remarks>
        ALIGN_TOP = 4
        ''' <summary>A possible value of the vertical alignment property.</summary>
        ALIGN_MIDDLE = 5
        ''' <summary>A possible value of the vertical alignment property.</summary>
        ALIGN_BOTTOM = 6
        ''' <summary>A possible value of the vertical alignment property.</summary>
        ALIGN_BASELINE = 7
        ''' <summary>A possible value of the alignment property.</summary>
        '''<remarks>For internal use: all lines of a justified paragraph apart from the last one.</remarks>
        ALIGN_JUSTIFIED_ALL = 8
    End Enum

    ''' <summary>
    ''' Members start at 1, so an unassigned DocumentStyle variable holds 0, which matches no
    ''' member.
    ''' </summary>
    Public Enum DocumentStyle
        eLeer = 1
        e34u = 2
        eFirma = 3
        e34uGutachten = 4
        A4_Portrait_DIN5008_0Falz = 5
        A4_Portrait_DIN5008_3Falz = 6
        A4_Portrait_DIN5008_4Falz = 7
    End Enum

    ''' <summary>
    ''' Horizontal paragraph alignment; the values are those of iTextSharp's Element.ALIGN_*.
    ''' </summary>
    Public Enum TextAlignment As Integer
        LEFT = 0
        CENTER = 1
        RIGHT = 2
    End Enum

End Class
