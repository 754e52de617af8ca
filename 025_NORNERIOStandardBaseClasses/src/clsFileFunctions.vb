' Provides file helpers for a WinForms-style library: XOR masking of byte arrays with a key
' derived from a string, conversions between files, byte arrays, streams and Base64, MD5
' checksums, size and dialog-filter formatting, temporary file names and read-only toggling.
' EncodeArray and DecodeArray both go through GetKeyArray and Vernam, so one key string masks and
' unmasks the same data. Base64ToFile and FileToBase64 sit on top of ArrayToFile and FileToArray,
' and ArrayToFile and ArrayToBinFile fall back to GetTempFileName when no path or name is given.
' No state is kept between calls; every method works only on its arguments.
Option Strict On

Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Klasse mit diversen Funktionen zur Handhabung von Dateien
''' </summary>
''' <remarks></remarks>
Public Class clsFileFunctions

    ''' <summary>Verschlüsselt zwei Bytearrays mit jeweils derselben Länge</summary>
    ''' <param name="inBytes">Bytearray1</param>
    ''' <param name="keyBytes">Bytearray2</param>
    ''' <param name="outBytes">Ausgabearray</param>
    ''' <remarks></remarks>
    Private Sub Vernam(ByVal inBytes() As Byte, ByVal keyBytes() As Byte, ByRef outBytes() As Byte)
        ' All three arrays must have the same length; EncodeArray and DecodeArray meet this by
        ' sizing both the key and the output from the input length.
        If inBytes.Length <> keyBytes.Length OrElse keyBytes.Length <> outBytes.Length Then
            Throw New ArgumentException("Ungleiche Länge")
        End If
        For i As Integer = 0 To inBytes.Length - 1
            ' XOR with the same key byte is its own inverse, so running this twice with one key
            ' gives back the input.
            outBytes(i) = CByte((inBytes(i) Xor keyBytes(i)))
        Next
    End Sub

    ''' <summary>
    ''' Erstellt einen Schlüsselarray für eine Verschlüsselung
    ''' </summary>
    ''' <param name="lLength">Länge des Input-Arrays</param>
    ''' <param name="sKey">Schlüsseltext</param>
    ''' <returns>Gibt einen Byte()-Array zurück</returns>
    ''' <remarks></remarks>
    Private Function GetKeyArray(ByVal lLength As Integer, ByVal sKey As String) As Byte()
        Dim InBuffer(1) As Byte
        Dim i As Integer = 0
        Dim count As Integer

        ' UTF-32 uses four bytes per character, so a two-character key yields eight key bytes.
        InBuffer = Encoding.UTF32.GetBytes(sKey)
        count = InBuffer.Length

        'Puffer auf die angegebene Länge vergrößern    
        ReDim Preserve InBuffer(lLength - 1)

        ' If the key bytes are fewer than lLength, the tail is filled with a counter 1, 2, 3 and
        ' so on; with an 8-byte key and lLength 10 the loop runs for indexes 8 and 9, writing 1
        ' and 2. A longer key is cut to lLength by the ReDim. When lLength is exactly count + 1,
        ' the loop is skipped and the added byte keeps the default 0.
        If (lLength - 1) > count Then
            For u As Integer = count To InBuffer.Length - 1
                i = i + 1
                ' The counter wraps from 255 back to 0, so it always fits in a Byte.
                If i > 255 Then i = 0
                InBuffer(u) = CByte(i)
            Next
        End If
        Return InBuffer
    End Function

    ''' <summary>Setzt das ReadOnly-Attribut einer Datei</summary>
    ''' <param name="FilePath">Dateipfad</param>
    ''' <param name="bReadOnly">Read Only - JA/NEIN</param>
    ''' <returns>WAHR/FALSCH</returns>
    ''' <remarks></remarks>
    Function SetReadOnlyAttribute(ByVal FilePath As String, ByVal bReadOnly As Boolean) As Boolean
        Try
            ' A missing file returns False before any attribute is read.
            If Not File.Exists(FilePath) Then Return False
            Dim U As New FileInfo(FilePath)
            ' The ReadOnly bit is flipped with XOR only when its current state differs from
            ' bReadOnly, so other attribute bits stay untouched.
            If (File.GetAttributes(FilePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly And bReadOnly = False Then
                U.Attributes = U.Attributes Xor FileAttributes.ReadOnly
            ElseIf ((File.GetAttributes(FilePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) = False And bReadOnly = True Then
                U.Attributes = U.Attributes Xor FileAttributes.ReadOnly
            End If
            ' True means the file ends up in the requested state, including the case where no
            ' change was needed.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>Ermittelt die Größe einer Datei in einen sprechenden Text</summary>
    ''' <param name="FileSize">Größe in Byte</param>
    ''' <returns>Text</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileSize(ByVal FileSize As Single) As String
        Try
            ' The Case ranges pick the unit. For example, 1536 falls into the KB range and 1536 /
            ' 1024 = 1.5 is formatted as "1.50 KB", using the current culture's decimal separator.
            Select Case FileSize
                Case 0 To 1023
                    Return CStr(FileSize) & " Bytes"
                Case 1024 To 1048575 '1023.999 kb, gleich 1MB
                    Return Format(FileSize / 1024, "###0.00") & " KB"
                Case 1048576 To 1073741823
                    Return Format(FileSize / 1048576.0, "###0.00") & " MB"
                Case Is > 1073741823
                    Return Format(FileSize / 1073741824.0, "###0.00") & " GB"
            End Select
        Catch ex As Exception
            Return "0 Bytes"
        End Try
        ' A negative size, or a fraction between two ranges such as 1023.5, matches no Case and
        ' ends here.
        Return "0 Bytes"
    End Function

    ''' <summary>Ermittelt die Größe einer Datei und gibt diese in einem sprechenden Text zurück</summary>
    '''<param name="File">Pfad + Dateiname</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileSize(ByVal File As String) As String
        Try
            ' The text returned for a missing file differs from the "0 Bytes" returned on an
            ' exception.
            If Not IO.File.Exists(File) Then Return "Datei nicht vorhanden"

            Dim oFileInfo As New FileInfo(File)
            Dim Fsize As Single
            If oFileInfo.Exists Then
                Fsize = oFileInfo.Length
            Else
                Fsize = 0
            End If
            ' Because Fsize is a Single, this calls the Shared Single overload, not the Integer
            ' one.
            Return GetFileSize(Fsize)
        Catch ex As Exception
            Return "0 Bytes"
        End Try
    End Function

    ''' <summary>Ermittelt die Größe einer Datei in einen sprechenden Text</summary>
    ''' <param name="FileSize">Größe in Byte</param>
    ''' <returns>Text</returns>
    ''' <remarks></remarks>
    Public Function GetFileSize(ByVal FileSize As Integer) As String
        ' The Integer variant puts exactly 1073741824 into the MB range, shown as "1024.00 MB";
        ' only larger values are shown in GB.
        Select Case FileSize
            Case 0 To 1023
                Return CType(FileSize, String) & " Bytes"
            Case 1024 To 1048575 '1023.999 kb, gleich 1MB
                Return Format((FileSize / 1024), "###0.00") & " KB"
            Case 1048576 To 1073741824
                Return Format((FileSize / 1048576), "###0.00") & " MB"
            Case Is > 1073741824
                Return Format((FileSize / 1073741824), "###0.00") & " GB"
            ' Only negative values reach Case Else, and they are returned as a bare number without
            ' a unit.
            Case Else
                Return FileSize.ToString
        End Select

    End Function

    ''' <summary>Liefert einen Filterstring für OpenFileDialog, SaveFileDialog oder FolderBrowserDialog</summary>
    ''' <param name="Extension">Dateiendung</param>
    ''' <returns>Filterstring</returns>
    ''' <remarks><example>
    ''' OpenFileDialog1.Filter = clsFileFunctions.GetFilterString("pdf")</example></remarks>
    Public Function GetFilterString(ByVal Extension As String) As String
        Dim sString As String = "Alle Dateien (*.*)|*.*"
        ' "*.pdf", ".pdf" and "pdf" all reduce to "PDF". A "*.*" input becomes "*" and selects the
        ' all-files filter.
        Extension = Extension.Replace("*.", "").Trim.ToUpper
        ' This removes every dot, so "tar.gz" becomes "TARGZ".
        Extension = Extension.Replace(".", "").Trim.ToUpper
        Select Case Extension
            Case "pdf".ToUpper
                sString = "Adobe PDF Dateien (*.pdf)|*.pdf"
            Case "txt".ToUpper
                sString = "Textdateien (*.txt)|*.txt"
            Case "docx".ToUpper
                sString = "Word-Dokumente (*.docx)|*.docx"
            Case "doc".ToUpper
                sString = "Word-Dokumente (*.doc)|*.doc"
            Case "png".ToUpper
                sString = "Portable Network Graphics-Dateien (*.png)|*.png"
            Case "jpg".ToUpper
                sString = "JPEG File Interchange Format (*.jpg)|*.jpg"
            Case "bmp".ToUpper
                sString = "Windows Bitmap Dateien (*.bmp)|*.bmp"
            Case "gif".ToUpper
                sString = "Graphics Interchange Format (*.gif)|*.gif"
            Case "udl".ToUpper
                sString = "Universal Data Link Dateien (*.udl)|*.udl"
            Case "mdb".ToUpper
                sString = "Microsoft Access Datenbanken (*.mdb)|*.mdb"
            Case "tif".ToUpper
                sString = "Tagged Image File Format (*.tif)|*.tif"
            Case "*".ToUpper
                sString = "Alle Dateien (*.*)|*.*"
            Case Else
                ' An unknown extension builds a generic filter, for example "xyz" gives "xyz
                ' Dateien (*.xyz)|*.xyz".
                sString = Extension.ToLower & " Dateien (" & "*." & Extension.ToLower & ")|*." & Extension.ToLower

        End Select

        Return sString
    End Function

    ''' <summary>Verschlüsselt ein Byte-Array mit dem Vernam-Verfahren</summary>
    ''' <param name="oArray">Byte-Array - Variable</param>
    ''' <param name="sKey">Schlüssel</param>
    ''' <returns>True/False</returns>
    Public Function EncodeArray(ByRef oArray() As Byte, ByVal sKey As String) As Boolean
        Try
            If oArray Is Nothing Then Return False

            Dim iLength As Integer = oArray.Length
            ' The key is stretched or cut to the data length, so the same key string always gives
            ' the same key bytes for data of a given size.
            Dim KeyArr() As Byte = GetKeyArray(iLength, sKey)
            Dim outBuffer(iLength - 1) As Byte
            Vernam(oArray, KeyArr, outBuffer)

            ' The caller's variable is replaced by the new masked array. On failure the original
            ' array reference is left as it was.
            oArray = outBuffer
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>Entschlüsselt ein Byte-Array mit dem Vernam-Verfahren</summary>
    ''' <param name="oArray">Byte-Array - Variable</param>
    ''' <param name="sKey">Schlüssel</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Function DecodeArray(ByRef oArray() As Byte, ByVal sKey As String) As Boolean
        Try
            If oArray Is Nothing Then Return False

            Dim iLength As Integer = oArray.Length
            Dim KeyArr() As Byte = GetKeyArray(iLength, sKey)
            Dim outBuffer(iLength - 1) As Byte
            ' Decoding repeats exactly the encoding steps, because XOR with the same key undoes
            ' itself.
            Vernam(oArray, KeyArr, outBuffer)

            oArray = outBuffer
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>Macht aus einer Datei einen lesbaren Base64-String</summary>
    ''' <param name="FilePath">Dateipfad</param>
    ''' <returns>Base64-String</returns>
    Public Function FileToBase64(ByVal FilePath As String) As String
        Try
            Dim bFileData As Byte() = Nothing
            ' An empty file gives an empty byte array and therefore also "", the same value
            ' returned on failure.
            If Not FileToArray(FilePath, bFileData) Then Return ""
            Dim sBase64 As String = System.Convert.ToBase64String(bFileData)
            Return sBase64
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>Macht aus einem Datei sicheren Base64-String eine Datei</summary>
    ''' <param name="Base64">Base64-String</param>
    ''' <param name="FilePath">Dateipfad</param>
    ''' <returns></returns>
    Public Function Base64ToFile(ByVal Base64 As String, ByVal FilePath As String) As String
        Try
            Dim bFileData As Byte() = Nothing
            ' An existing target is deleted first. If it still exists afterwards, the text "False"
            ' is returned.
            If File.Exists(FilePath) Then File.Delete(FilePath)
            If File.Exists(FilePath) Then Return CStr(False)
            ' Input that is not valid Base64 throws, and the Catch then returns an empty string
            ' rather than "False".
            bFileData = Convert.FromBase64String(Base64)
            ' The directory, the file name with its extension, and the extension are passed
            ' separately. ArrayToFile appends sExt only when the name does not already end with
            ' it.
            ArrayToFile(bFileData, System.IO.Path.GetDirectoryName(FilePath), System.IO.Path.GetFileName(FilePath), System.IO.Path.GetExtension(FilePath))
            ' The result is the text form of a Boolean, "True" or "False", based on whether a file
            ' now exists at exactly FilePath.
            If File.Exists(FilePath) Then Return CStr(True)
            Return CStr(False)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>Macht aus einem Byte-Array einen Stream</summary>
    ''' <param name="oArray">Byte-Array</param>
    ''' <returns>Stream</returns>
    ''' <remarks></remarks>
    Function ArrayToStream(ByRef oArray() As Byte) As System.IO.Stream
        Try
            Dim oStream As New System.IO.MemoryStream
            oStream.Write(oArray, 0, oArray.Length)
            oStream.Flush()
            ' The stream is rewound so the caller reads from the first byte. The caller owns the
            ' MemoryStream and must dispose of it.
            oStream.Position = 0
            Return oStream
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Macht aus einem Stream ein Byte-Array</summary>
    ''' <param name="oStream">Stream</param>
    ''' <returns>Byte-Array</returns>
    ''' <remarks></remarks>
    Function StreamToArray(ByRef oStream As System.IO.Stream) As Byte()
        Try
            ' Setting Position requires a seekable stream; a stream that cannot seek throws here,
            ' and the method returns Nothing.
            oStream.Position = 0
            If oStream.CanRead Then
                ' The upper bound is Length - 1, so a zero-length stream gives an empty array.
                Dim oByteArray(CInt(oStream.Length - 1)) As Byte
                Dim iBytesRead As Integer = oStream.Read(oByteArray, 0, CInt(oStream.Length))
                Return oByteArray

            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Liefert einen temporären Dateinamen</summary>
    ''' <param name="sExt">Gewünschte Dateiendung inkl. ".", z.B. ".doc"</param>
    ''' <param name="sPath">Rückgabe Pfad</param>
    ''' <returns>Temporärer Dateiname OHNE PFAD!</returns>
    ''' <remarks></remarks>
    Public Function GetTempFileName(Optional ByVal sExt As String = ".tmp", Optional ByRef sPath As String = "", Optional ByVal bCreateFile As Boolean = False) As String
        ' Path.GetTempFileName creates an empty, uniquely named .tmp file in the temp folder; only
        ' its folder and base name are reused.
        Dim sTemp As String = System.IO.Path.GetTempFileName
        sPath = System.IO.Path.GetDirectoryName(sTemp)
        Dim sFileName As String = IO.Path.GetFileNameWithoutExtension(sTemp)
        Dim sFile As String = sFileName & sExt
        Try
            ' The placeholder .tmp file is removed, and errors are ignored. The returned name with
            ' sExt is only created on disk when bCreateFile is True.
            File.Delete(sTemp)
        Catch
        End Try
        ' The created file is closed at once, so only an empty file with the new extension
        ' remains.
        If bCreateFile Then IO.File.Create(IO.Path.Combine(sPath, sFileName & sExt)).Close()

        Return sFile
    End Function

    ''' <summary>Erzeugt einen gültigen Dateinamen</summary>
    ''' <param name="sFileName">Ungültiger Dateiname</param>
    ''' <returns>Gültiger Dateiname</returns>
    ''' <remarks></remarks>
    Public Function CheckFileName(ByVal sFileName As String) As String
        Try
            ' Every character that the platform rejects in file names is removed. On Windows,
            ' "a:b?.txt" becomes "ab.txt".
            Dim charr() As Char = System.IO.Path.GetInvalidFileNameChars
            Dim sCheck As String = sFileName
            For Each oChar As Char In charr
                sCheck = sCheck.Replace(CStr(oChar), "")
            Next
            Return sCheck
        Catch ex As Exception
            ' On an exception, for example a Nothing input, the argument is returned unchanged.
            Return sFileName
        End Try
    End Function

    ''' <summary>Erzeugt einen gültigen Pfad</summary>
    ''' <param name="sFileName">Ungültiger Pfad</param>
    ''' <returns>Gültiger Pfad</returns>
    ''' <remarks></remarks>
    Public Function CheckPathName(ByVal sFileName As String) As String
        Try
            ' Separators and drive colons are valid path characters and so are kept, for example
            ' in "C:\x".
            Dim charr() As Char = System.IO.Path.GetInvalidPathChars
            Dim sCheck As String = sFileName
            For Each oChar As Char In charr
                sCheck = sCheck.Replace(CStr(oChar), "")
            Next
            Return sCheck
        Catch ex As Exception
            Return sFileName
        End Try
    End Function

    ''' <summary>Ermittelt den MD5-Prüfwert aus einem Byte-Array</summary>
    ''' <param name="oArray">Bytearray</param>
    ''' <returns>Prüfwert</returns>
    Public Function GetChecksum(ByRef oArray() As Byte) As String
        Dim sResult As String = ""
        Try
            Dim oCrypto As New MD5CryptoServiceProvider
            Dim oHash() As Byte = oCrypto.ComputeHash(oArray)
            ' BitConverter gives dash-separated hex pairs. Removing the dashes and lowering the
            ' case yields 32 lowercase hex characters.
            sResult = BitConverter.ToString(oHash).Replace("-", "").ToLower
        Catch ex As Exception
            Return ""
        End Try
        Return sResult
    End Function

    ''' <summary>Ermittelt den MD5-Prüfwert aus einer Datei</summary>
    ''' <param name="sFilePath">Dateipfad</param>
    ''' <returns>Prüfwert</returns>
    Public Function GetChecksum(ByVal sFilePath As String) As String
        Dim sResult As String = ""
        ' A missing file returns "", the same as a read error.
        If FileIO.FileSystem.FileExists(sFilePath) Then
            Try
                Dim fi As New FileInfo(sFilePath)
                Dim oHash() As Byte
                Using oFileStream As FileStream = fi.OpenRead()
                    Dim oCrypto As New MD5CryptoServiceProvider
                    ' The hash is computed from the open stream, so the file is not first loaded
                    ' into one array.
                    oHash = oCrypto.ComputeHash(oFileStream)
                End Using
                sResult = BitConverter.ToString(oHash).Replace("-", "").ToLower
            Catch ex As Exception
                Return ""
            End Try
        End If
        Return sResult
    End Function

    ''' <summary>Macht aus einem Byte-Array eine Datei</summary>
    ''' <param name="oArray">BytaArray</param>
    ''' <param name="sFilePath">Pfad der Datei</param>
    ''' <param name="sFileName">Dateiname</param>
    ''' <param name="sExt">Dateiendung mit PUNKT am Anfang, z.B. ".jpg"</param>
    ''' <returns>WAHR oder FALSCH</returns>
    ''' <remarks></remarks>
    Public Function ArrayToBinFile(ByRef oArray() As Byte, Optional ByRef sFilePath As String = "", Optional ByRef sFileName As String = "", Optional ByRef sExt As String = ".tmp") As Boolean
        Dim sTempPath As String = ""
        ' Surrounding blanks and one trailing backslash are removed, because the path is later
        ' joined with "\" by hand; "C:\out\ " becomes "C:\out".
        sFilePath = sFilePath.Trim
        If sFilePath <> "" Then
            If sFilePath.Substring(sFilePath.Length - 1, 1) = "\" Then
                sFilePath = sFilePath.Substring(0, sFilePath.Length - 1)
            End If

        End If
        sFileName = sFileName.Trim

        ' If either the path or the name is empty, the file goes into the temp folder. An empty
        ' name is replaced by a generated temporary name that already ends with sExt.
        If sFilePath = "" Or sFileName = "" Then
            Dim sTempFile As String = Me.GetTempFileName(sExt, sTempPath)
            If sFileName = "" Then
                sFileName = sTempFile
            ElseIf System.IO.Path.GetExtension(sFileName) <> sExt Then
                sFileName = sFileName & sExt
            End If
            ' The folder of GetTempFileName replaces sFilePath even when a path was given but the
            ' name was empty.
            sFilePath = sTempPath
        Else
            ' sExt is appended only when the current extension differs; "report" with ".pdf"
            ' becomes "report.pdf", while "report.pdf" stays as it is.
            If System.IO.Path.GetExtension(sFilePath & "\" & sFileName) <> sExt Then
                sFileName = sFileName & sExt
            End If
        End If

        Try
            ' FileMode.Create overwrites an existing file. Because the parameters are ByRef, the
            ' caller sees the final folder and file name.
            Dim oStream As New System.IO.FileStream(sFilePath & "\" & sFileName, System.IO.FileMode.Create)
            Dim oWriter As New System.IO.BinaryWriter(oStream)
            ' BinaryWriter.Write(Byte()) writes the raw bytes with no length prefix, so the file
            ' holds exactly oArray.
            oWriter.Write(oArray)
            oWriter.Flush()
            oWriter.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Macht aus einer Bin-Datei ein Byte-Array</summary>
    ''' <param name="sFilePath">Pfad und Dateiname</param>
    ''' <param name="oArray">Byte-Array</param>
    ''' <returns>WAHR oder FALSCH</returns>
    ''' <remarks></remarks>
    Public Function BinFileToArray(ByVal sFilePath As String, ByRef oArray() As Byte) As Boolean
        If FileIO.FileSystem.FileExists(sFilePath) Then
            Dim byt() As Byte
            Try
                Dim fi As New FileInfo(sFilePath)
                Using fs As FileStream = fi.OpenRead
                    ' The buffer size comes from the file length, converted with CInt; a file too
                    ' large for an Integer throws, and the method returns False.
                    byt = New Byte(CInt(fs.Length - 1)) {}
                    Dim read = fs.Read(byt, 0, CInt((fs.Length)))
                    ' oArray is assigned only after a successful read, so on failure the caller
                    ' keeps its previous array.
                    oArray = byt
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>Liest den Inhalt einer Datei in einen Bytearray</summary>
    ''' <param name="sFilePath">Dateiname</param>
    ''' <param name="oArray">Byte-Array</param>
    ''' <returns>WAHR oder FALSCH</returns>
    ''' <remarks></remarks>
    Public Function FileToArray(ByVal sFilePath As String, ByRef oArray() As Byte) As Boolean
        Dim byt() As Byte

        Try
            ' The existence check is inside the Try block, so both a missing file and a read error
            ' return False.
            If Not File.Exists(sFilePath) Then Return False
            Dim fi As New FileInfo(sFilePath)
            Using fs As FileStream = fi.OpenRead
                ' A zero-byte file gives an empty array, not Nothing.
                byt = New Byte(CInt(fs.Length - 1)) {}
                Dim read = fs.Read(byt, 0, CInt((fs.Length)))
            End Using
            oArray = byt
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Macht aus einer Datei ein Byte-Array</summary>
    ''' <param name="oArray">Byte-Array</param>
    ''' <param name="sFilePath">Pfad</param>
    ''' <param name="sFileName">Dateiname</param>
    ''' <param name="sExt">Dateiendung mit PUNKT am Anfang, z.B. ".jpg"</param>
    ''' <returns>WAHR oder FALSCH</returns>
    ''' <remarks></remarks>
    Public Function ArrayToFile(ByRef oArray() As Byte, Optional ByRef sFilePath As String = "", Optional ByRef sFileName As String = "", Optional ByRef sExt As String = ".tmp") As Boolean
        Dim sTempPath As String = ""
        Dim sTempFile As String
        Dim iNumber As Integer = 0

        ' The path and name are first passed through clsGlobalFunctions before any existence check
        ' uses them.
        sFilePath = clsGlobalFunctions.GetCleanPath(sFilePath)
        sFileName = clsGlobalFunctions.GetCleanFileName(sFileName)

        Try
            ' An existing target is removed with File.Delete and, if it is still present, once
            ' more with FileSystem.DeleteFile. Errors are ignored here.
            If IO.File.Exists(sFilePath & "\" & sFileName & sExt) Then
                IO.File.Delete(sFilePath & "\" & sFileName & sExt)
                If IO.File.Exists(sFilePath & "\" & sFileName & sExt) Then _
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(sFilePath & "\" & sFileName & sExt)
            End If
        Catch
        End Try

        If IO.File.Exists(sFilePath & "\" & sFileName & sExt) Then
            ' If the target could not be removed, numbered names are tried in order: each existing
            ' name_N is deleted if possible, and the loop stops at the first N that is free. For
            ' example, if "bild.jpg" and "bild_1.jpg" are locked and "bild_2.jpg" does not exist,
            ' the name becomes "bild_2".
            Do
                iNumber += 1
                Try
                    If IO.File.Exists(sFilePath & "\" & sFileName & "_" & iNumber & sExt) Then
                        IO.File.Delete(sFilePath & "\" & sFileName & "_" & iNumber & sExt)
                        If IO.File.Exists(sFilePath & "\" & sFileName & "_" & iNumber & sExt) Then _
                            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(sFilePath & "\" & sFileName & "_" & iNumber & sExt)
                    End If
                Catch
                End Try

            Loop While IO.File.Exists(sFilePath & "\" & sFileName & "_" & iNumber & sExt)
            ' Only the numbered base name is stored here; the extension is added by the check
            ' further down.
            sFileName = sFileName & "_" & iNumber
        End If

        sFilePath = sFilePath.Trim
        If sFilePath <> "" Then
            If sFilePath.Substring(sFilePath.Length - 1, 1) = "\" Then
                sFilePath = sFilePath.Substring(0, sFilePath.Length - 1)
            End If

        End If
        sFileName = sFileName.Trim

        ' As in ArrayToBinFile, an empty path or name sends the file to the temp folder, with a
        ' generated name when none is given.
        If sFilePath = "" Or sFileName = "" Then
            sTempFile = Me.GetTempFileName(sExt, sTempPath)
            If sFileName = "" Then
                sFileName = sTempFile
            ElseIf System.IO.Path.GetExtension(sFileName) <> sExt Then
                sFileName = sFileName & sExt
            End If
            sFilePath = sTempPath
        Else
            If System.IO.Path.GetExtension(sFilePath & "\" & sFileName) <> sExt Then
                sFileName = sFileName & sExt
            End If
        End If

        Try
            ' The whole array is written to a new or truncated file, and the ByRef parameters hold
            ' the final folder and name for the caller.
            Dim oStream As New System.IO.FileStream(sFilePath & "\" & sFileName, System.IO.FileMode.Create)
            oStream.Write(oArray, 0, oArray.Count)
            oStream.Flush()
            oStream.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
