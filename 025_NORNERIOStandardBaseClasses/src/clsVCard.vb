' Holds one contact's name, company, work and home addresses, phones, faxes, URLs and up to three
' email addresses, and moves them to and from a vCard 2.1 file in code page 1252. Property setters
' trim their input, while OpenVCardFile writes parsed values straight into the fields untrimmed.
' WriteToVCardFile emits every property line in a fixed order. OpenVCardFile first empties the
' fields through ClearData, then matches each line's key against the writer's keys plus a few
' parameter variants. Both methods use the same component positions, so a written file reads back
' into the same fields.
Imports System.Text
Imports System.IO

Public Class clsVCard
    ''' <summary>
    ''' Every field starts as an empty string and ClearData resets it to one, so the writer always
    ''' concatenates text, never Nothing.
    ''' </summary>
    Private mNachname As String = ""
    Private mVorname As String = ""
    Private mTitle As String = ""
    Private mEmailPref As String = ""
    Private mEmail2 As String = ""
    Private mEmail3 As String = ""
    Private mURLFirma As String = ""
    Private mURLPrivat As String = ""
    Private mTelephonePrivat As String = ""
    Private mFaxPrivat As String = ""
    Private mTelephoneFirma As String = ""
    Private mFaxFirma As String = ""
    Private mMobile As String = ""
    Private mFirma As String = ""
    Private mAbteilung As String = ""
    Private mPosition As String = ""
    Private mStrassePrivat As String = ""
    Private mStrasseFirma As String = ""
    Private mPLZPrivat As String = ""
    Private mPLZFirma As String = ""
    Private mOrtPrivat As String = ""
    Private mOrtFirma As String = ""

    ''' <summary>
    ''' Each setter trims surrounding whitespace; assigning Nothing throws, because Trim is called
    ''' on it.
    ''' </summary>
    Public Property OrtFirma As String
        Get
            Return mOrtFirma
        End Get
        Set(ByVal Value As String)
            mOrtFirma = Value.Trim
        End Set
    End Property

    Public Property OrtPrivat As String
        Get
            Return mOrtPrivat
        End Get
        Set(ByVal Value As String)
            mOrtPrivat = Value.Trim
        End Set
    End Property

    Public Property PLZFirma As String
        Get
            Return mPLZFirma
        End Get
        Set(ByVal Value As String)
            mPLZFirma = Value.Trim
        End Set
    End Property

    Public Property PLZPrivat As String
        Get
            Return mPLZPrivat
        End Get
        Set(ByVal Value As String)
            mPLZPrivat = Value.Trim
        End Set
    End Property

    Public Property StrasseFirma As String
        Get
            Return mStrasseFirma
        End Get
        Set(ByVal Value As String)
            mStrasseFirma = Value.Trim
        End Set
    End Property

    Public Property StrassePrivat As String
        Get
            Return mStrassePrivat
        End Get
        Set(ByVal Value As String)
            mStrassePrivat = Value.Trim
        End Set
    End Property

    Public Property Position As String
        Get
            Return mPosition
        End Get
        Set(ByVal Value As String)
            mPosition = Value.Trim
        End Set
    End Property

    Public Property Firma As String
        Get
            Return mFirma
        End Get
        Set(ByVal Value As String)
            mFirma = Value.Trim
        End Set
    End Property

    Public Property Mobile As String
        Get
            Return mMobile
        End Get
        Set(ByVal Value As String)
            mMobile = Value.Trim
        End Set
    End Property

    Public Property FaxFirma As String
        Get
            Return mFaxFirma
        End Get
        Set(ByVal Value As String)
            mFaxFirma = Value.Trim
        End Set
    End Property

    Public Property TelephoneFirma As String
        Get
            Return mTelephoneFirma
        End Get
        Set(ByVal Value As String)
            mTelephoneFirma = Value.Trim
        End Set
    End Property

    Public Property FaxPrivat As String
        Get
            Return mFaxPrivat
        End Get
        Set(ByVal Value As String)
            mFaxPrivat = Value.Trim
        End Set
    End Property

    Public Property TelephonePrivat As String
        Get
            Return mTelephonePrivat
        End Get
        Set(ByVal Value As String)
            mTelephonePrivat = Value.Trim
        End Set
    End Property

    Public Property URLPrivat As String
        Get
            Return mURLPrivat
        End Get
        Set(ByVal Value As String)
            mURLPrivat = Value.Trim
        End Set
    End Property

    Public Property URLFirma As String
        Get
            Return mURLFirma
        End Get
        Set(ByVal Value As String)
            mURLFirma = Value.Trim
        End Set
    End Property

    Public Property EmailPref As String
        Get
            Return mEmailPref
        End Get
        Set(ByVal Value As String)
            mEmailPref = Value.Trim
        End Set
    End Property

    Public Property Email2 As String
        Get
            Return mEmail2
        End Get
        Set(ByVal Value As String)
            mEmail2 = Value.Trim
        End Set
    End Property

    Public Property Email3 As String
        Get
            Return mEmail3
        End Get
        Set(ByVal Value As String)
            mEmail3 = Value.Trim
        End Set
    End Property

    Public Property Title As String
        Get
            Return mTitle
        End Get
        Set(ByVal Value As String)
            mTitle = Value.Trim
        End Set
    End Property

    Public Property Vorname As String
        Get
            Return mVorname
        End Get
        Set(ByVal Value As String)
            mVorname = Value.Trim
        End Set
    End Property

    Public Property Nachname As String
        Get
            Return mNachname
        End Get
        Set(ByVal Value As String)
            mNachname = Value.Trim
        End Set
    End Property

    Public Property Abteilung As String
        Get
            Return mAbteilung
        End Get
        Set(ByVal Value As String)
            mAbteilung = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Returns False when an existing file cannot be removed or any step throws; otherwise replaces
    ''' the file with a single card and returns whether the file exists afterward.
    ''' </summary>
    Public Function WriteToVCardFile(ByVal FileName As String) As Boolean
        Try
            If File.Exists(FileName) = True Then
                ' If File.Delete leaves the file in place, the Visual Basic FileSystem.DeleteFile
                ' is tried once more before giving up.
                File.Delete(FileName)
                If File.Exists(FileName) = True Then
                    FileIO.FileSystem.DeleteFile(FileName)
                End If

                If File.Exists(FileName) = True Then
                    Return False
                End If
            End If

            ' Append is False and the encoding matches the one OpenVCardFile reads with, so
            ' umlauts survive a round trip as single bytes.
            Dim StreamWriter As New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding(1252))

            StreamWriter.WriteLine("BEGIN:VCARD")
            StreamWriter.WriteLine("VERSION:2.1")
            ' N components are family;given;additional;prefix, so the title lands at index 3 after
            ' an empty additional-name slot, which is where the reader takes it from.
            StreamWriter.WriteLine("N;CHARSET=Windows-1252:" & mNachname & ";" & mVorname & ";;" & mTitle)
            Dim sFN As String = mTitle & " " & mVorname & " " & mNachname
            ' Trim only removes outer spaces: title "", Vorname "Max", Nachname "Muster" gives "
            ' Max Muster" and writes "Max Muster", but an empty Vorname leaves a double space
            ' inside.
            StreamWriter.WriteLine("FN:" & sFN.Trim)
            StreamWriter.WriteLine("ORG:" & mFirma & ";" & mAbteilung)
            ' Every line is written even when its field is empty, giving lines such as "URL;HOME:"
            ' with no value.
            StreamWriter.WriteLine("URL;WORK:" & mURLFirma)
            StreamWriter.WriteLine("URL;HOME:" & mURLPrivat)
            StreamWriter.WriteLine("TITLE:" & mPosition)
            StreamWriter.WriteLine("TEL;WORK;VOICE:" & mTelephoneFirma)
            StreamWriter.WriteLine("TEL;HOME;VOICE:" & mTelephonePrivat)
            StreamWriter.WriteLine("TEL;WORK;FAX:" & mFaxFirma)
            StreamWriter.WriteLine("TEL;HOME;FAX:" & mFaxPrivat)
            StreamWriter.WriteLine("TEL;CELL;VOICE:" & mMobile)
            StreamWriter.WriteLine("EMAIL;PREF;INTERNET:" & mEmailPref)
            ' Both secondary addresses use the same key; the reader tells them apart only by their
            ' order in the file.
            StreamWriter.WriteLine("EMAIL;INTERNET:" & mEmail2)
            StreamWriter.WriteLine("EMAIL;INTERNET:" & mEmail3)
            Dim sADR As String
            ' ADR components are PO box;extended;street;locality;region;postal code;country, so
            ' street "Hauptstr. 1", Ort "Berlin", PLZ "10115" give ";;Hauptstr. 1;Berlin;;10115;",
            ' which splits back into seven parts with those values at indexes 2, 3 and 5.
            sADR = ";;" & mStrasseFirma & ";" & mOrtFirma & ";;" & mPLZFirma & ";"
            StreamWriter.WriteLine("ADR;WORK;ENCODING=QUOTED-PRINTABLE:" & sADR.Trim)
            sADR = ";;" & mStrassePrivat & ";" & mOrtPrivat & ";;" & mPLZPrivat & ";"
            StreamWriter.WriteLine("ADR;HOME;ENCODING=QUOTED-PRINTABLE:" & sADR.Trim)
            StreamWriter.WriteLine("END:VCARD")

            ' Close flushes the buffered text and releases the file before the existence check.
            StreamWriter.Close()

            If File.Exists(FileName) = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns the quoted-printable escapes of the seven German special letters back into characters,
    ''' so "M=FCller" becomes "Müller"; matching is case-sensitive and any other =XX sequence is
    ''' left unchanged.
    ''' </summary>
    Private Function ReplaceSZ(ByVal sText As String) As String
        sText = sText.Replace("=DF", "ß")
        sText = sText.Replace("=C4", "Ä")
        sText = sText.Replace("=E4", "ä")
        sText = sText.Replace("=D6", "Ö")
        sText = sText.Replace("=F6", "ö")
        sText = sText.Replace("=DC", "Ü")
        sText = sText.Replace("=FC", "ü")
        Return sText
    End Function

    ''' <summary>
    ''' Returns False when the file is missing, lacks a .vcf extension (compared
    ''' case-insensitively), does not begin its keyed lines with BEGIN:VCARD, or a read throws;
    ''' fields parsed before such a failure stay set.
    ''' </summary>
    Public Function OpenVCardFile(ByVal FileName As String) As Boolean
        Dim bVCard As Boolean
        Dim StreamReader As StreamReader = Nothing

        ' Runs before any check, so after a failed open the object is empty or holds only values
        ' from this file, never those of the previous card.
        ClearData()

        Try
            If File.Exists(FileName) = False Then
                Return False
            End If

            Dim FileInfo As New FileInfo(FileName)
            If FileInfo.Extension.ToLower <> ".vcf" Then Return False

            StreamReader = New StreamReader(FileName, System.Text.Encoding.GetEncoding(1252))
            Dim sLine As String = StreamReader.ReadLine
            Dim sSubCase As String
            Dim sValue As String
            Dim sSplit(), sValueSplit() As String

            While sLine Is Nothing = False
                ' The decoding applies to the whole line, key included, before it is split.
                sLine = ReplaceSZ(sLine)
                sSplit = sLine.Split(New Char() {":"c}, 2)

                ' Lines without a colon, such as blank or folded continuation lines, are skipped
                ' and also escape the BEGIN check below.
                If sSplit.Length > 1 Then
                    sSubCase = sSplit(0).ToUpper
                    sValue = sSplit(1)

                    ' Values are split on every semicolon; single-valued properties keep only the
                    ' part before the first one.
                    sValueSplit = sValue.Split(New Char() {";"c})

                    ' Cutting the upper-cased key at its first '=' drops a parameter value, so
                    ' "N;CHARSET=Windows-1252" becomes "N;CHARSET" and
                    ' "ADR;WORK;ENCODING=QUOTED-PRINTABLE" becomes "ADR;WORK;ENCODING"; keys
                    ' without '=' must match exactly, parameter order included.
                    sSplit = sSubCase.Split(New Char() {"="c})
                    sSubCase = sSplit(0)

                    ' Keys not listed, such as VERSION, FN and END, are read but ignored.
                    Select Case sSubCase
                        Case "BEGIN"
                            If sValueSplit.Length > 0 Then
                                If sValueSplit(0) = "VCARD" Then
                                    bVCard = True
                                End If
                            End If
                        ' Index 2, the additional-names component, is skipped.
                        Case "N", "N;LANGUAGE", "N;CHARSET"
                            If sValueSplit.Length > 0 Then mNachname = sValueSplit(0)
                            If sValueSplit.Length > 1 Then mVorname = sValueSplit(1)
                            If sValueSplit.Length > 3 Then mTitle = sValueSplit(3)
                        Case "ORG"
                            If sValueSplit.Length > 0 Then mFirma = sValueSplit(0)
                            If sValueSplit.Length > 1 Then mAbteilung = sValueSplit(1)
                        Case "URL;WORK"
                            If sValueSplit.Length > 0 Then mURLFirma = sValueSplit(0)
                        Case "URL;HOME"
                            If sValueSplit.Length > 0 Then mURLPrivat = sValueSplit(0)
                        Case "TITLE"
                            If sValueSplit.Length > 0 Then mPosition = sValueSplit(0)
                        Case "TEL;WORK;VOICE"
                            If sValueSplit.Length > 0 Then mTelephoneFirma = sValueSplit(0)
                        Case "TEL;HOME;VOICE"
                            If sValueSplit.Length > 0 Then mTelephonePrivat = sValueSplit(0)
                        Case "TEL;WORK;FAX"
                            If sValueSplit.Length > 0 Then mFaxFirma = sValueSplit(0)
                        Case "TEL;HOME;FAX"
                            If sValueSplit.Length > 0 Then mFaxPrivat = sValueSplit(0)
                        Case "TEL;CELL;VOICE"
                            If sValueSplit.Length > 0 Then mMobile = sValueSplit(0)
                        Case "EMAIL;PREF;INTERNET"
                            If sValueSplit.Length > 0 Then mEmailPref = sValueSplit(0)
                        Case "EMAIL;INTERNET"
                            ' The first EMAIL;INTERNET line fills Email2 and any later one
                            ' overwrites Email3; because an empty value leaves Email2 empty, a
                            ' file written with Email2 "" and Email3 "c@d" reads back as Email2
                            ' "c@d" and Email3 "".
                            If sValueSplit.Length > 0 Then
                                If mEmail2 = "" Then
                                    mEmail2 = sValueSplit(0)
                                Else
                                    mEmail3 = sValueSplit(0)
                                End If
                            End If
                        ' Street, place and postal code come from the indexes the writer uses;
                        ' region and country are dropped.
                        Case "ADR;WORK;PREF;CHARSET", "ADR;WORK;PREF;ENCODING", "ADR;WORK;ENCODING"
                            If sValueSplit.Length > 2 Then mStrasseFirma = sValueSplit(2)
                            If sValueSplit.Length > 3 Then mOrtFirma = sValueSplit(3)
                            If sValueSplit.Length > 5 Then mPLZFirma = sValueSplit(5)
                        Case "ADR;HOME;PREF;CHARSET", "ADR;HOME;PREF;ENCODING", "ADR;HOME;ENCODING"
                            If sValueSplit.Length > 2 Then mStrassePrivat = sValueSplit(2)
                            If sValueSplit.Length > 3 Then mOrtPrivat = sValueSplit(3)
                            If sValueSplit.Length > 5 Then mPLZPrivat = sValueSplit(5)
                    End Select

                    ' Checked after every keyed line, so the first line with a colon must be
                    ' BEGIN:VCARD; any other first key returns False after its value has already
                    ' been stored.
                    If bVCard = False Then
                        Return False
                    End If
                End If


                sLine = StreamReader.ReadLine
            End While

            ' Also reached for a file with no lines at all, which returns True with every field
            ' empty.
            Return True

        Catch ex As Exception
            Return False
        Finally
            ' Runs on every path, including the early Return False statements inside the Try.
            If StreamReader IsNot Nothing Then StreamReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters.
    ''' </summary>
    Private Sub ClearData()
        mNachname = ""
        mVorname = ""
        mTitle = ""
        mEmailPref = ""
        mEmail2 = ""
        mEmail3 = ""
        mURLFirma = ""
        mURLPrivat = ""
        mTelephonePrivat = ""
        mFaxPrivat = ""
        mTelephoneFirma = ""
        mFaxFirma = ""
        mMobile = ""
        mFirma = ""
        mAbteilung = ""
        mPosition = ""
        mStrassePrivat = ""
        mStrasseFirma = ""
        mPLZPrivat = ""
        mPLZFirma = ""
        mOrtPrivat = ""
        mOrtFirma = ""
    End Sub
End Class
