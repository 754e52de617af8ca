' Holds one recipient address and trims and truncates each field to a fixed maximum length as it
' is set. The stored fields feed two outputs: a read-only property builds a multi-line text block,
' and WriteToCSVFile writes them as one semicolon-separated record. Fields start as empty strings,
' so both outputs work before every property is set.
Imports System.IO

Public Class clsHermesCSV

    Private mNachname As String = ""
    Private mVorname As String = ""
    Private mAdresszusatz As String = ""
    Private mStrasse As String = ""
    Private mHausnummer As String = ""
    Private mPLZ As String = ""
    Private mOrt As String = ""
    Private mTelefon As String = ""
    Private mEMail As String = ""

    Public Property eMail() As String
        Set(value As String)
            ' Every setter trims first and then cuts with Strings.Left, so a 90-character address
            ' keeps its first 80 characters. Passing Nothing throws, because Trim is called on it.
            mEMail = value.Trim
            mEMail = Strings.Left(mEMail, 80)
        End Set
        Get
            Return mEMail
        End Get
    End Property

    Public Property Telefon() As String
        Set(value As String)
            mTelefon = value.Trim
            mTelefon = Strings.Left(mTelefon, 14)
        End Set
        Get
            Return mTelefon
        End Get
    End Property

    Public Property Ort() As String
        Set(value As String)
            mOrt = value.Trim
            mOrt = Strings.Left(mOrt, 25)
        End Set
        Get
            Return mOrt
        End Get
    End Property
    Public Property PLZ() As String
        Set(value As String)
            mPLZ = value.Trim
            mPLZ = Strings.Left(mPLZ, 5)
        End Set
        Get
            Return mPLZ
        End Get
    End Property
    Public Property Hausnummer() As String
        Set(value As String)
            mHausnummer = value.Trim
            mHausnummer = Strings.Left(mHausnummer, 5)
        End Set
        Get
            Return mHausnummer
        End Get
    End Property
    Public Property Strasse() As String
        Set(value As String)
            mStrasse = value.Trim
            mStrasse = Strings.Left(mStrasse, 27)
        End Set
        Get
            Return mStrasse
        End Get
    End Property

    Public Property Adresszusatz() As String
        Set(value As String)
            mAdresszusatz = value.Trim
            mAdresszusatz = Strings.Left(mAdresszusatz, 20)
        End Set
        Get
            Return mAdresszusatz
        End Get
    End Property
    Public Property Nachname() As String
        Set(value As String)
            mNachname = value.Trim
            mNachname = Strings.Left(mNachname, 25)
        End Set
        Get
            Return mNachname
        End Get
    End Property

    Public Property Vorname() As String
        Set(value As String)
            mVorname = value.Trim
            mVorname = Strings.Left(mVorname, 20)
        End Set
        Get
            Return mVorname
        End Get
    End Property

    Public ReadOnly Property HermesAdress As String
        Get
            Dim sb As New System.Text.StringBuilder
            ' The lines are first name, last name, address addition, and street with number, then
            ' a blank line, then postcode with town and another blank line. An empty address
            ' addition still yields an empty line.
            sb.Append(mVorname & vbNewLine)
            sb.Append(mNachname & vbNewLine)

            sb.Append(mAdresszusatz & vbNewLine)
            sb.Append(mStrasse & " " & mHausnummer & vbNewLine & vbNewLine)

            sb.Append(mPLZ & " " & mOrt & vbNewLine & vbNewLine)
            ' The telephone and e-mail lines are added only when non-empty, and the e-mail line
            ' has no trailing line break.
            If (mTelefon.Trim <> "") Then
                sb.Append("Tel:" & mTelefon & vbNewLine)
            End If

            If (mEMail.Trim <> "") Then
                sb.Append("eMail:" & mEMail)
            End If

            Return sb.ToString
        End Get
    End Property

    Public Function WriteToCSVFile(ByVal FileName As String) As Boolean

        Try

            ' An existing file is deleted first. If it survives, deletion is retried through the
            ' VB FileSystem API, and the method returns False rather than overwriting if the file
            ' still exists.
            If (File.Exists(FileName) = True) Then
                File.Delete(FileName)
                If (File.Exists(FileName) = True) Then
                    FileIO.FileSystem.DeleteFile(FileName)
                End If
                If (File.Exists(FileName) = True) Then
                    Return False
                End If
            End If
            Dim sw As StreamWriter
            ' Code page 1252 writes Windows Western European text.
            sw = New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding(1252))

            sw.Write(mVorname & ";")
            sw.Write(mNachname & ";")
            sw.Write(mAdresszusatz & ";")
            sw.Write(mStrasse & ";")
            sw.Write(mHausnummer & ";")
            sw.Write(mPLZ & ";")
            sw.Write(mOrt & ";")
            ' The extra leading semicolon leaves an empty column between Ort and Telefon. The
            ' record has ten columns, a trailing separator and no line end.
            sw.Write(";" & mTelefon & ";")
            sw.Write(mEMail & ";")

            sw.Close()

            If (File.Exists(FileName) = True) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
