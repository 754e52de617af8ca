''' <summary>
''' Holds an automatic and an expert rating for one evaluation and turns them into A/B/C letter
''' text. A positive expert rating overrides the automatic one in Bewertung_Total, which
''' Bewertung_Total_Text turns into a letter, while Bewertung_Text shows both ratings side by side.
''' </summary>
Public Class clsFFHStandardBewertung
    Public Property GUID_Bewertung As String = ""
    Public Property GUID_User As String = 0
    Public Property Bewertung_Auto As Integer = 0
    Public Property Bewertung_Gutachterlich As Integer = 0
    Public Property Wert As String = ""

    Public ReadOnly Property Bewertung_Total As Integer
        Get
            ' Any positive expert value wins, even one outside 1 to 3, e.g. Auto=2 and
            ' Gutachterlich=5 gives 5, which the text property renders as "-".
            If Me.Bewertung_Gutachterlich > 0 Then
                Return Me.Bewertung_Gutachterlich
            Else
                Return Me.Bewertung_Auto
            End If
        End Get
        
    End Property

    Public ReadOnly Property Bewertung_Total_Text As String
        Get
            ' Only codes 1 to 3 map to letters; zero, negative and larger values give "-".
            Select Case Me.Bewertung_Total
                Case 1 : Return "A"
                Case 2 : Return "B"
                Case 3 : Return "C"
                Case Else
                    Return "-"
            End Select
        End Get

    End Property
    Public ReadOnly Property Bewertung_Text As String
        Get
            Dim strhelp As New System.Text.StringBuilder
            Select Case Me.Bewertung_Auto
                Case 1 : strhelp.Append("A")
                Case 2 : strhelp.Append("B")
                Case 3 : strhelp.Append("C")
                Case Else
                    strhelp.Append("-")
            End Select
            ' The first Select always appends one character, so a space always precedes the
            ' bracketed expert letter, e.g. Auto=1 and Gutachterlich=3 gives "A (C)". Expert
            ' values outside 1 to 3 add nothing, so Auto=0 and Gutachterlich=0 gives "-".
            Select Case Me.Bewertung_Gutachterlich
                Case 1
                    If strhelp.Length > 0 Then strhelp.Append(" ")
                    strhelp.Append("(A)")
                Case 2
                    If strhelp.Length > 0 Then strhelp.Append(" ")
                    strhelp.Append("(B)")
                Case 3
                    If strhelp.Length > 0 Then strhelp.Append(" ")
                    strhelp.Append("(C)")
            End Select
            Return strhelp.ToString
        End Get

    End Property

End Class
