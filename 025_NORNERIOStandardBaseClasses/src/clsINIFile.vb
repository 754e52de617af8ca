' Reads and writes key/value settings in a Windows INI file at the path held in Pfad, through the
' kernel32 profile-string functions declared with ANSI marshalling. The constructor sets Pfad and
' INIFilePath can change it. Every operation rereads Pfad, so changing it redirects later calls.
' Reads fall back to the caller's default when the file is missing, while single-key writes only
' need the file's directory to exist.
Partial Public Class clsINIFile

    Private Pfad As String

#Region "Import Externer DLL's"
    ' API-Funktionen einbinden
    Private Declare Ansi Function GetPrivateProfileStringApi Lib "kernel32" _
        Alias "GetPrivateProfileStringA" (
        ByVal lpApplicationName As String,
        ByVal lpSchlüsselName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString As System.Text.StringBuilder,
        ByVal nSize As Integer,
        ByVal lpFileName As String
    ) As Integer


    Private Declare Ansi Function WritePrivateProfileStringApi Lib "kernel32" _
        Alias "WritePrivateProfileStringA" (
        ByVal lpApplicationName As String,
        ByVal lpKeyName As String,
        ByVal lpString As String,
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Declares WritePrivateProfileStringA a second time with integer key and value parameters, so
    ''' 0 can be passed as null pointers, which tells the API to remove the whole section.
    ''' </summary>
    Private Declare Ansi Function DeletePrivateProfileSectionApi Lib "kernel32" _
        Alias "WritePrivateProfileStringA" (
        ByVal Section As String,
        ByVal NoKey As Integer,
        ByVal NoSetting As Integer,
        ByVal FileName As String
    ) As Integer
#End Region

    Property INIFilePath() As String
        Set(ByVal value As String)
            Pfad = value
        End Set
        Get
            Return Pfad
        End Get
    End Property

    Public Sub New(ByVal INIFilePath As String)
        Pfad = INIFilePath
    End Sub

    Public Function GetSetting(ByVal Section As String,
                      ByVal Key As String,
                      Optional ByVal DefaultValue As String = "",
                      Optional ByVal BufferSize As Integer = 4096) As String

        ' The non-short-circuit Or also runs File.Exists on an empty path, where it simply returns
        ' False.
        If Pfad = "" Or System.IO.File.Exists(Pfad) = False Then
            ' Wenn die Ini-Datei noch gar nicht erstellt
            ' wurde, ist die Datei zwangsläufig auch
            ' noch leer. Man könnte auch false zurückgeben,
            ' dann jedoch muss diese Funktion nach jedem
            ' Lesezugriff überprüft werden, also von außen
            ' checken, bevor man das ausgelesene Ergebnis
            ' nimmt.
            Return DefaultValue
        End If

        ' The builder holds at least 4096 characters even when a smaller BufferSize is given,
        ' while the read call is still told BufferSize.
        Dim strBuf As New System.Text.StringBuilder(Math.Max(BufferSize, 4096))
        Dim ret As Integer = GetPrivateProfileString(Section,
                                                     Key,
                                                     DefaultValue,
                                                     strBuf,
                                                     BufferSize,
                                                     Pfad)
        ' Entweder den gelesenen String zurückgeben,
        ' oder einen leeren String
        If ret >= 1 Then
            ' A count below 1, such as an empty value, yields an empty string instead of the
            ' buffer contents.
            Return strBuf.ToString
        Else
            Return String.Empty
        End If
    End Function

    Public Function SaveSetting(ByVal Section As String,
                              ByVal Key As String,
                              ByVal Value As String) As Boolean
        ' Returns True whenever the write call does not throw. Its integer result is ignored, so
        ' True does not confirm that the value was stored.
        If Pfad = "" Then Return False

        Dim sDIrectory As String = IO.Path.GetDirectoryName(Pfad)
        If IO.Directory.Exists(sDIrectory) = False Then
            Return False
        Else
            Try
                Call WritePrivateProfileString(Section, Key, Value, Pfad)
            Catch
                Return False
            End Try
            Return True

        End If

    End Function

    ' Einzelnes Schlüsselpaar löschen
    Public Function DeleteKey(ByVal Section As String, ByVal Key As String) As Boolean
        If Pfad = "" Then Return False
        Dim sDIrectory As String = IO.Path.GetDirectoryName(Pfad)
        If IO.Directory.Exists(sDIrectory) = False Then
            Return False
        Else
            ' Passing Nothing as the value is the profile-API convention for deleting the key.
            Call WritePrivateProfileString(Section, Key, Nothing, Pfad)
            Return True
        End If
    End Function

    ' Ganze Sektion löschen
    Public Function DeleteSection(ByVal Section As String) As Boolean
        ' Unlike DeleteKey, this needs the file itself to exist, not just its directory.
        If Pfad = "" Or System.IO.File.Exists(Pfad) = False Then
            Return False
        End If
        Call DeletePrivateProfileSection(Section, 0, 0, Pfad)
        Return True
    End Function


    Public Function SaveBackup(ByVal TargetPath As String) As Boolean
        If Pfad = "" Then Return False
        Dim sDIrectory As String = IO.Path.GetDirectoryName(Pfad)
        If IO.Directory.Exists(sDIrectory) = False Then
            Return False
        Else
            ' File.Copy is called without overwrite, so an existing TargetPath or a missing INI
            ' file raises an exception that propagates to the caller.
            IO.File.Copy(Pfad, TargetPath)
            If IO.File.Exists(TargetPath) = True Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ' Existierende INI-Datei löschen
    Private Function DeleteFile() As Boolean

        If Pfad = "" Or System.IO.File.Exists(Pfad) = False Then Return False

        ' The VB FileSystem delete is tried only if the file survives File.Delete, and the result
        ' reports whether the file is gone.
        System.IO.File.Delete(Pfad)
        If IO.File.Exists(Pfad) = True Then
            FileIO.FileSystem.DeleteFile(Pfad)
        End If

        If IO.File.Exists(Pfad) = True Then
            Return False
        Else
            Return True
        End If

    End Function


End Class
