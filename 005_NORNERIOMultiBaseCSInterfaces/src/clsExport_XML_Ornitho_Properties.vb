''' <summary>
''' Holds three independent boolean options for an Ornitho XML export, each off by default.
''' </summary>
Public Class clsExport_XML_Ornitho_Properties

    Public Property IsExportBehoerdenintern As Boolean = False
    Public Property IsUseVerwendung As Boolean = False
    Public Property IsUseHerausgabe As Boolean = False

End Class
