' Anchoring choices: DrawStringAtBaseline shifts the start by none, half or all of the width.
Namespace Engine

    Public Enum PdfTextAlignment
        Left
        Center
        Right
    End Enum

End Namespace
