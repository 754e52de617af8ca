' Holds the parts of a postal address and assembles them into a multi-line address block for a
' PDF. Land is returned upper-case, and Ort is upper-cased whenever a country is set. The Land
' setter ignores entries naming Germany, so domestic addresses print no country line.
' AnschriftText rebuilds the block from the current values on every read.
Namespace SyncfusionPDF

Public Class PDFAdress

    Private _Ort As String = ""
    Private _Land As String = ""

    Public Property Anrede As String = ""
    Public Property Vorname As String = ""
    Public Property Nachname As String = ""


    Public Property Institution As String = ""
    Public Property InstitutionZusatz As String = ""

    Public Property Strasse As String = ""
    Public Property PLZ As String = ""


    Public Property Ort As String
        Get
            ' Ort is upper-cased only when Land holds a value, which the setter guarantees is
            ' never a Germany entry.
            If Land <> "" Then
                Return _Ort.ToUpper
            Else
                Return _Ort
            End If
        End Get
        Set(value As String)
            _Ort = value
        End Set
    End Property

    Public Property Land As String
        Get
            Return _Land.ToUpper
        End Get

        Set(value As String)
            ' The value is compared trimmed and upper-cased, so " germany " is ignored as well. An
            ' ignored value leaves any earlier country in _Land unchanged rather than clearing it.
            If value.Trim.ToUpper = "GERMANY" Then
                Exit Property
            End If
            If value.Trim.ToUpper = "DEUTSCHLAND" Then
                Exit Property
            End If
            _Land = value
        End Set
    End Property


    Public ReadOnly Property AnschriftText As String
        Get
            Return GetAdressText()
        End Get
    End Property

    Private Function GetAdressText() As String
        Dim addresszeilen As New List(Of String)
        Dim stmp As New Text.StringBuilder
        ' Counts how many lines the block will have, at most six. The name line counts even if
        ' only Anrede is set.
        Dim MaxZeilen As Integer = 0
        If Institution.Trim <> "" Then MaxZeilen += 1
        If InstitutionZusatz.Trim <> "" Then MaxZeilen += 1
        If Anrede.Trim <> "" Or Vorname.Trim <> "" Or Nachname.Trim <> "" Then MaxZeilen += 1
        If Strasse.Trim <> "" Then MaxZeilen += 1
        If PLZ.Trim <> "" Or Ort.Trim <> "" Then MaxZeilen += 1
        If Land.Trim <> "" Then MaxZeilen += 1

        If Institution.Trim <> "" Then
            addresszeilen.Add(Institution.Trim)
        End If

        If InstitutionZusatz.Trim <> "" Then
            addresszeilen.Add(InstitutionZusatz.Trim)
        End If

        stmp.Clear()

        If Anrede.Trim <> "" Then
            ' With five or more lines, the salutation shares the name line to keep the block
            ' short. For example, Institution, name, street and PLZ/Ort give 4 lines, so Anrede
            ' gets its own line. Adding Land gives 5, which yields "Anrede Vorname Nachname" on
            ' one line.
            If MaxZeilen < 5 Then
                addresszeilen.Add(Anrede.Trim)
            Else
                stmp.Append(Anrede.Trim & " ")
            End If
        End If
        If Vorname.Trim <> "" Then stmp.Append(Vorname.Trim & " ")
        If Nachname.Trim <> "" Then stmp.Append(Nachname.Trim)
        If stmp.Length > 0 Then addresszeilen.Add(stmp.ToString)

        If Strasse.Trim <> "" Then
            addresszeilen.Add(Strasse.Trim)
        End If

        stmp.Clear()

        If PLZ.Trim <> "" Then stmp.Append(PLZ.Trim & " ")
        If Ort.Trim <> "" Then stmp.Append(Ort.Trim)
        If stmp.Length > 0 Then addresszeilen.Add(stmp.ToString)

        If Land.Trim <> "" Then
            addresszeilen.Add(Land.Trim)
        End If

        stmp.Clear()
        ' vbNewLine goes only between entries, so there is no trailing break and an empty address
        ' gives an empty string.
        For Each s In addresszeilen
            If stmp.Length > 0 Then stmp.Append(vbNewLine)
            stmp.Append(s)
        Next

        Return stmp.ToString

    End Function

End Class

End Namespace
