''' <summary>
''' Gibt Konstanten für Standard-Lizenzschlüssel wieder.
''' </summary>
Public Class Konstanten
    ''' <summary>
    ''' Gibt den Standard-Lizenzschlüssel für eine Produktlizenz mit Modul ImageTBH wieder.
    ''' </summary>
    Public Const cLicTBHImage As String = "<LICENSE_KEY_IMAGE>"

    ''' <summary>
    ''' Gibt den Standard-Lizenzschlüssel für eine Produktlizenz mit Modul VectorTBH wieder.
    ''' </summary>
    Public Const cLicTBHVector As String = "<LICENSE_KEY_VECTOR>"

End Class
