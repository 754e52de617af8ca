' Stand-in for Syncfusion Windows Forms (localization hook), written from this repository's callers (part 010); not the vendor's code.
Imports System.Globalization

Namespace Syncfusion.Windows.Forms

    ''' <summary>Supplies the texts the controls show, by name.</summary>
    Public Interface ILocalizationProvider
        Function GetLocalizedString(culture As CultureInfo, name As String, obj As Object) As String
    End Interface

End Namespace
