' Collects any number of contacts as vCard 2.1 entries in one text buffer that is later written to
' a file. For each contact the caller sets the properties, then calls Add, which appends a card
' built from the property getters and clears the per-contact fields. Store writes the whole
' buffer, and Clear empties it for a new batch. The phone, email and birthday getters return
' finished vCard lines, or an empty string when no value is set.
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

Public Class clsVCardGigaset
    Private _Nachname As String = ""
    Private _Vorname As String = ""
    Private _Email As String = ""
    Private _TelefonPrivat As String = ""
    Private _TelefonFirma As String = ""
    Private _TelefonMobile As String = ""
    Private _Geburtstag As Nullable(Of Date)
    ''' <summary>
    ''' Grows with each Add and only Clear empties it, so a second Store writes the earlier cards
    ''' again plus any added since.
    ''' </summary>
    Private _SB As New StringBuilder

    Public Property TelefonMobile As String
        Get
            If _TelefonMobile <> "" Then
                ' A leading "+" and the next two characters become "0", so "+49 30 1234" turns
                ' into "0 30 1234" and is returned as "TEL;CELL:0301234"; the getter stores this,
                ' so a second read sees the "0" form and leaves it.
                If _TelefonMobile.StartsWith("+") Then
                    _TelefonMobile = "0" & _TelefonMobile.Substring(3)
                End If
                Return "TEL;CELL:" & ExecuteRegEx(_TelefonMobile)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            _TelefonMobile = value.Trim
        End Set
    End Property

    Public Property TelefonFirma As String
        Get
            If _TelefonFirma <> "" Then
                If _TelefonFirma.StartsWith("+") Then
                    _TelefonFirma = "0" & _TelefonFirma.Substring(3)
                End If
                Return "TEL;WORK:" & ExecuteRegEx(_TelefonFirma)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            _TelefonFirma = value.Trim
        End Set
    End Property

    Public Property TelefonPrivat As String
        Get
            If _TelefonPrivat <> "" Then
                If _TelefonPrivat.StartsWith("+") Then
                    _TelefonPrivat = "0" & _TelefonPrivat.Substring(3)
                End If
                Return "TEL;HOME:" & ExecuteRegEx(_TelefonPrivat)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            _TelefonPrivat = value.Trim
        End Set
    End Property

    Public Property Email As String
        Get
            If _Email <> "" Then
                Return "EMAIL:" & _Email
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            ' Only values beginning with "vip" in any case are taken, with that prefix removed and
            ' the rest trimmed, so "VIP max@host" stores "max@host"; any other value keeps the
            ' previous address.
            If value.Length >= 3 AndAlso value.ToLower.Substring(0, 3) = "vip" Then
                _Email = value.Substring(3).Trim
            End If
        End Set
    End Property

    Public Property Vorname As String
        Get
            Return _Vorname
        End Get
        Set(value As String)
            _Vorname = value.Trim
        End Set
    End Property

    Public Property Nachname As String
        Get
            Return _Nachname
        End Get
        Set(value As String)
            _Nachname = value.Trim
        End Set
    End Property

    Public Property Geburtstag As String
        Get
            Dim sZero As String = "00"

            If _Geburtstag.HasValue Then
                ' Month and day are padded to two digits and a fixed 09:00 is appended, so 5 March
                ' 1980 gives "BDAY:1980-03-05T09:00".
                Return "BDAY:" & Year(_Geburtstag.Value) & "-" & Month(_Geburtstag.Value).ToString(sZero) & "-" & Day(_Geburtstag.Value).ToString(sZero) & "T09:00"
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            ' CDate parses with the current culture and throws on text it cannot read; an empty
            ' string keeps the earlier value.
            If value <> "" Then _Geburtstag = CDate(value)
        End Set
    End Property

    ''' <summary>
    ''' Keeps every character matching [0-9] in order; input without digits gives an empty string,
    ''' yet the phone getters still emit their key with no number.
    ''' </summary>
    Private Function ExecuteRegEx(inputString As String) As String
        Dim regexString As String = "[0-9]"
        Dim myRegex As Regex = New Regex(regexString)
        Dim matches As MatchCollection = myRegex.Matches(inputString)

        Dim rueckgabe As String = String.Empty

        For i = 0 To matches.Count - 1
            rueckgabe &= matches(i).Value
        Next

        Return rueckgabe
    End Function

    ''' <summary>
    ''' The N line is always written, even with empty names, while each optional line appears only
    ''' when its getter returns text; a blank line separates cards.
    ''' </summary>
    Public Function Add() As Boolean

        Dim NName As String = "N:" & _Nachname & ";" & _Vorname

        Try
            _SB.AppendLine("BEGIN:VCARD")
            _SB.AppendLine("VERSION:2.1")
            _SB.AppendLine(NName)
            If TelefonPrivat <> "" Then _SB.AppendLine(TelefonPrivat)
            If TelefonFirma <> "" Then _SB.AppendLine(TelefonFirma)
            If TelefonMobile <> "" Then _SB.AppendLine(TelefonMobile)
            If Email <> "" Then _SB.AppendLine(Email)
            If Geburtstag <> "" Then _SB.AppendLine(Geburtstag)
            _SB.AppendLine("END:VCARD")
            _SB.AppendLine("")
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Runs whether or not appending succeeded, so each Add leaves the next contact
            ' starting from empty fields.
            ClearData()
        End Try
    End Function

    Public Function Store(ByVal sFile As String, Optional ByRef sError As String = "") As Boolean
        Try
            ' Overwrites the file with UTF-8 text without a byte-order mark and leaves the buffer
            ' as it is.
            File.WriteAllText(sFile, _SB.ToString)
            Return True
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                sError = ex.InnerException.ToString
            Else
                sError = ex.ToString
            End If
            Return False
        End Try
    End Function

    Private Sub ClearData()
        _Nachname = ""
        _Vorname = ""
        _Email = ""
        _TelefonMobile = ""
        _TelefonPrivat = ""
        _TelefonFirma = ""
        _Geburtstag = Nothing
    End Sub

    Public Sub Clear()
        _SB.Clear()
    End Sub
End Class
