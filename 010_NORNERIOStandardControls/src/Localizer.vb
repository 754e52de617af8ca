' Supplies fixed German texts for the filter and sort entries of Syncfusion grid filter menus and
' filter bars through ILocalizationProvider. The lookup depends only on the resource name. The
' culture and obj arguments are ignored, so the same text is returned for every culture.
Imports System.Globalization
Imports Syncfusion.Windows.Forms

''' <include file='Syncfusion.Tools.Windows.doc.xml' path='//ToolsSuite/Data_Types/Class[@name="Localizer"]/Lang[@name="VB"]/*'/>
Public Class Localizer
    Implements ILocalizationProvider
    '''<include file='Syncfusion.Tools.Windows.doc.xml' path='//ToolsSuite/Methods/MethodName[@name="GetLocalizedString(1)"]/Lang[@name="VB"]/*'/>
    Function GetLocalizedString(ByVal culture As CultureInfo, ByVal name As String, ByVal obj As Object) As String Implements ILocalizationProvider.GetLocalizedString
        ' Any name not listed here, including Nothing, falls to Case Else and yields an empty
        ' string.
        Select Case name
            Case "StartsWith"
                Return "Beginnt mit..."
            Case "EndsWith"
                Return "Endet mit..."
            Case "GreaterThan"
                Return "Größer als..."
            Case "GreaterThanOrEqualTo"
                Return "Größer als oder gleich..."
            Case "LessThan"
                Return "Kleiner als..."
            Case "LessThanOrEqualTo"
                Return "Kleiner als oder gleich..."
            Case "Like"
                Return "Enthält..."
            Case "Equals"
                Return "Ist gleich..."
            Case "NotEquals"
                Return "Ist nicht gleich..."
            Case "SortAtoZ"
                Return "Aufsteigend sortieren"
            Case "SortZtoA"
                Return "Absteigend sortieren"
            Case "All"
                Return "Alle Einträge"
            Case "Custom"
                Return "Benutzerdefinierter Filter"
            Case "Match"
                Return "Übereinstimmung (Groß-/Kleinschreibung)"
            Case "ExpressionMATCH"
                Return "Regulärer Ausdruck"
            Case "Empty"
                Return "Leere Einträge"
            ' The FilterBar variants repeat the All, Custom and Empty texts with surrounding
            ' dashes for the filter bar entries.
            Case "FilterBarAll"
                Return "- Alle Einträge -"
            Case "FilterBarCustom"
                Return "- Benutzerdefinierter Filter -"
            Case "FilterBarEmpty"
                Return "- Leere Einträge -"
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
