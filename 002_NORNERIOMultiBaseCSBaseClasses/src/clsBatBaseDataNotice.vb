' Keeps a set of remembered entry values for a record form in the application's settings store, so
' the form can start from the last values used. Every property reads or writes its value straight
' through the registry helper of the held clsApplication on each access, with no cached copy.
' Values are filed under the application title, the fixed cSection, and a key equal to the
' property name. The application object must be supplied through the constructor or Application
' before any property is touched. Dates are stored as dd.MM.yyyy text, and
' Beringung_Ringnummer_Next derives a follow-on number from the stored Beringung_Ringnummer.
Imports NORNERIO.Standard.BaseClasses

Public Class clsBatBaseDataNotice
    Private _App As clsApplication
    ''' <summary>
    ''' Setting this switches which application's title and registry every later property access
    ''' uses. Values already saved stay under the old title.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property
    ''' <summary>
    ''' This is the section name under which every key in this class is stored. Renaming it leaves
    ''' previously saved values unreachable under the old section.
    ''' </summary>
    Private Const cSection As String = "BatBaseDataNotice"

#Region "Properties"




    Public Property Beringung_Ringnummer() As String
        Get
            ' The stored text is returned as is, with "" passed as the default. The Next property
            ' builds on this value.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_Ringnummer", "")
        End Get
        Set(value As String)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_Ringnummer", value)
        End Set
    End Property
    Public Property Beringung_ID_Art() As Integer
        Get
            ' Integer properties pass 0 as the default, so 0 is the value to expect when nothing
            ' usable was saved.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Art", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Art", value)
        End Set
    End Property
    Public Property Beringung_ID_AktuellerZustand() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_AktuellerZustand", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_AktuellerZustand", value)
        End Set
    End Property
    Public Property Beringung_ID_Biotop() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Biotop", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Biotop", value)
        End Set
    End Property
    Public Property Beringung_ID_Habitat() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Habitat", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Habitat", value)
        End Set
    End Property
    Public Property Beringung_ID_Reproduktion() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Reproduktion", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Reproduktion", value)
        End Set
    End Property
    Public Property Beringung_ID_Geschlecht() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Geschlecht", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Geschlecht", value)
        End Set
    End Property
    Public Property Wiederfund_ID_Geschlecht() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_ID_Geschlecht", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_ID_Geschlecht", value)
        End Set
    End Property
    Public Property Beringung_ID_Quartiertyp() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Quartiertyp", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Quartiertyp", value)
        End Set
    End Property
    Public Property Wiederfund_ID_Quartiertyp() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_ID_Quartiertyp", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_ID_Quartiertyp", value)
        End Set
    End Property
    Public Property Beringung_ID_Alter() As Integer
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Alter", 0)
        End Get
        Set(value As Integer)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_ID_Alter", value)
        End Set
    End Property
    ''' <summary>
    ''' Observer and location identifiers are kept as plain strings. No GUID format is checked on
    ''' read or write.
    ''' </summary>
    Public Property Beringung_GUID_Beobachter() As String
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_GUID_Beobachter", "")
        End Get
        Set(value As String)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_GUID_Beobachter", value)
        End Set
    End Property
    Public Property Wiederfund_GUID_Beobachter() As String
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_GUID_Beobachter", "")
        End Get
        Set(value As String)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_GUID_Beobachter", value)
        End Set
    End Property
    ''' <summary>
    ''' Blank or unparsable stored text yields Nothing rather than an error. The fixed day.month.year
    ''' form is read first; other text goes through IsDate/CDate and so follows the current culture.
    ''' </summary>
    Public Property Beringung_Datum() As Date?
        Get
            Dim tmp As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_Datum", "")
            If tmp.Trim() = "" Then
                Return Nothing
            Else
                Dim d As Date
                ' Only the trimmed text is tried against the exact dd.MM.yyyy pattern, which is
                ' the form the setter writes. IsDate and CDate below receive the untrimmed text.
                If Date.TryParseExact(tmp.Trim(), "dd.MM.yyyy", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then Return d
                If Not IsDate(tmp) Then
                    Return Nothing
                Else
                    Return CDate(tmp)
                End If
            End If
        End Get
        Set(value As Date?)
            ' Saving Nothing writes an empty string, which the getter turns back into Nothing.
            If Not value.HasValue Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_Datum", "")
            Else
                ' In a custom format string the dots are literal characters, so the stored text
                ' always uses dots whatever the culture. That keeps it matching the TryParseExact
                ' pattern.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_Datum", value.Value.ToString("dd.MM.yyyy"))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Works exactly like Beringung_Datum, with the same read order and storage format, but under
    ''' the Wiederfund_Datum key.
    ''' </summary>
    Public Property Wiederfund_Datum() As Date?
        Get
            Dim tmp As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_Datum", "")
            If tmp.Trim() = "" Then
                Return Nothing
            Else
                Dim d As Date
                If Date.TryParseExact(tmp.Trim(), "dd.MM.yyyy", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then Return d
                If Not IsDate(tmp) Then
                    Return Nothing
                Else
                    Return CDate(tmp)
                End If
            End If
        End Get
        Set(value As Date?)
            If Not value.HasValue Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_Datum", "")
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_Datum", value.Value.ToString("dd.MM.yyyy"))
            End If
        End Set
    End Property
    Public Property Beringung_GUID_Ort() As String
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_GUID_Ort", "")
        End Get
        Set(value As String)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Beringung_GUID_Ort", value)
        End Set
    End Property
    Public Property Wiederfund_GUID_Ort() As String
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_GUID_Ort", "")
        End Get
        Set(value As String)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle(), cSection, "Wiederfund_GUID_Ort", value)
        End Set
    End Property
    ''' <summary>
    ''' Splits the stored number into text before the first digit, every digit, and all remaining
    ''' non-digits, then increments the digits and pads them to five places. For example, "AB123X"
    ''' gives prefix "AB", digits "123" and suffix "X", and returns "AB00124X". Nothing is saved;
    ''' callers must assign Beringung_Ringnummer themselves to advance it.
    ''' </summary>
    Public ReadOnly Property Beringung_Ringnummer_Next() As String
        Get
            Dim s As String = Beringung_Ringnummer

            Dim tmp_Text_vorher As String = ""
            Dim tmp_Text_nachher As String = ""
            Dim tmp_Zahl As String = ""
            Dim tmp_AnzahlZeichen_Zahl As Integer = 0


            Dim tmp_ZahlGesehen As Boolean = False
            Dim tmp_nExZahl As Integer = 0
            Dim tmp_neueZahl As String = ""

            Dim erg As String = ""

            Try
                For i As Integer = 0 To s.Length - 1
                    ' Digits are collected even after the suffix has started. For example, "A1B2"
                    ' yields digits "12" and suffix "B", so the result is "A00013B".
                    If clsGlobalFunctions.IsNumber(s.Substring(i, 1)) Then
                        tmp_Zahl &= s.Substring(i, 1)
                        tmp_ZahlGesehen = True
                    Else
                        ' Non-digits go to the prefix until the first digit is seen, and to the
                        ' suffix afterwards.
                        If tmp_ZahlGesehen Then
                            tmp_Text_nachher &= s.Substring(i, 1)
                        Else
                            tmp_Text_vorher &= s.Substring(i, 1)
                        End If
                    End If
                Next

                ' If the collected digits fail IsNumber, the stored text is returned unchanged
                ' instead of being incremented.
                If clsGlobalFunctions.IsNumber(tmp_Zahl) Then
                    tmp_AnzahlZeichen_Zahl = 5

                    ' CInt drops leading zeros, and the padding below restores them. For example,
                    ' "00099" becomes 100 and then "00100".
                    tmp_nExZahl = CInt(tmp_Zahl)
                    tmp_nExZahl = tmp_nExZahl + 1
                    tmp_Zahl = tmp_nExZahl.ToString

                    ' Padding only lengthens the number, never shortens it. A six-digit result
                    ' such as "123456" is kept at full length.
                    If tmp_Zahl.Length < tmp_AnzahlZeichen_Zahl Then
                        Do Until tmp_Zahl.Length = tmp_AnzahlZeichen_Zahl
                            tmp_Zahl = "0" & tmp_Zahl
                        Loop
                    End If

                    ' The prefix and suffix are joined back in their original order around the new
                    ' number.
                    erg = tmp_Text_vorher & tmp_Zahl & tmp_Text_nachher
                Else
                    erg = s
                End If

                ' A result that is empty or only whitespace is reported as an empty string.
                If erg.Trim() <> "" Then Return erg
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Stores the application reference that every property uses to reach the registry and the
    ''' application title.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub
End Class
