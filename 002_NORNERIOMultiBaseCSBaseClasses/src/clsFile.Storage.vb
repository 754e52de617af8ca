Imports NORNERIO.Standard.Components

Partial Public Class clsFile
    Private _FileMapping As clsFileMapping = Nothing
    Private _Row As DataRow = Nothing

    ''' <summary>A file not yet stored; SetNewFile stores one.</summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>The parents (observations, places ...) the file is linked to.</summary>
    Public ReadOnly Property FileMapping As clsFileMapping
        Get
            If _FileMapping Is Nothing Then _FileMapping = New clsFileMapping(_App, _GUID_File)
            Return _FileMapping
        End Get
    End Property

    ''' <summary>
    ''' Stores the file at FilePath in the picture path and tblFiles through the file storage clsFilesWeb,
    ''' under this file's GUID or, for a file not yet stored, a new one, and loads the row again.
    ''' False when the file could not be stored.
    ''' </summary>
    Public Function SetNewFile(ByVal FilePath As String, Optional ByVal StoreThumb As Boolean = True, Optional ByVal Upload As Boolean = False) As Boolean
        If Not System.IO.File.Exists(FilePath) Then Return False
        Dim sGUID As String = clsGlobalFunctions.FormatGUID_Std(If(_GUID_File = "", System.Guid.NewGuid.ToString, _GUID_File))
        Dim sPath As String = _App.Parameter.PicturePath.Value
        If Not sPath.EndsWith("\") Then sPath &= "\"
        Dim sExt As String = System.IO.Path.GetExtension(FilePath).ToLower.Trim
        If sExt = ".jpeg" Then sExt = ".jpg"
        If sExt = ".tiff" Then sExt = ".tif"
        If Not _App.NetObjects.FilesWeb.SetNewFile(sGUID, FilePath, sPath, sGUID & sExt) Then Return False
        Dim oNew As New clsFile(_App, sGUID)
        _GUID_File = oNew.GUID_File
        _FileName = oNew.FileName
        _FileExtension = oNew.FileExtension
        _FileSize = oNew.FileSize
        _Bemerkung = oNew.Bemerkung
        _Copyright = oNew.Copyright
        _Autor = oNew.Autor
        _FileMapping = Nothing
        _Row = Nothing
        If _GUID_File = "" Then Return False
        If Upload Then UploadToServer()
        Return True
    End Function

    ''' <summary>A further column of the file's tblFiles row; Nothing when the file has no row or the value is empty.</summary>
    Private Function RowValue(ByVal Column As String) As Object
        If _Row Is Nothing AndAlso _GUID_File <> "" Then
            Dim ds As DataSet = _App.Database.GetDataset("SELECT * FROM tblFiles WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection, ",", True))
            If ds.Tables(0).Rows.Count > 0 Then _Row = ds.Tables(0).Rows(0)
        End If
        If _Row Is Nothing OrElse Not _Row.Table.Columns.Contains(Column) Then Return Nothing
        Return If(IsDBNull(_Row(Column)), Nothing, _Row(Column))
    End Function

    Public ReadOnly Property Date_FileChanged As Date
        Get
            Dim o As Object = RowValue("Date_FileChanged")
            If o Is Nothing AndAlso FileExistsIntern Then Return System.IO.File.GetLastWriteTime(FilePathIntern)
            Return If(o Is Nothing, Date.MinValue, CDate(o))
        End Get
    End Property

    Private _FileURL As String = Nothing

    Public Property FileURL As String
        Get
            If _FileURL Is Nothing Then _FileURL = If(RowValue("FileURL"), "").ToString
            Return _FileURL
        End Get
        Set(value As String)
            _FileURL = value
        End Set
    End Property

    Private _Edits As New Dictionary(Of String, Object)

    ''' <summary>An edited value of a tblFiles column, else the stored one.</summary>
    Private Function EditValue(ByVal Column As String) As Object
        If _Edits.ContainsKey(Column) Then Return _Edits(Column)
        Return RowValue(Column)
    End Function

    Public Property Titel As String
        Get
            Return If(EditValue("Titel"), "").ToString
        End Get
        Set(value As String)
            _Edits("Titel") = value
        End Set
    End Property

    Public Property Motiv As String
        Get
            Return If(EditValue("Motiv"), "").ToString
        End Get
        Set(value As String)
            _Edits("Motiv") = value
        End Set
    End Property

    Public Property Auftragnehmer As String
        Get
            Return If(EditValue("Auftragnehmer"), "").ToString
        End Get
        Set(value As String)
            _Edits("Auftragnehmer") = value
        End Set
    End Property

    Public Property AutorOeffentlich As String
        Get
            Return If(EditValue("AutorOeffentlich"), "").ToString
        End Get
        Set(value As String)
            _Edits("AutorOeffentlich") = value
        End Set
    End Property

    Public Property Date_Recording As Date?
        Get
            Dim o As Object = EditValue("Date_Recording")
            Return If(o Is Nothing, CType(Nothing, Date?), CDate(o))
        End Get
        Set(value As Date?)
            _Edits("Date_Recording") = If(value.HasValue, CObj(value.Value), Nothing)
        End Set
    End Property

    Public Property Flag_Service As Boolean
        Get
            Return CInt(If(EditValue("Flag_Service"), 0)) <> 0
        End Get
        Set(value As Boolean)
            _Edits("Flag_Service") = CShort(If(value, 1, 0))
        End Set
    End Property

    Public Property ID_Motiv As Integer
        Get
            Return CInt(If(EditValue("ID_Motiv"), 0))
        End Get
        Set(value As Integer)
            _Edits("ID_Motiv") = value
        End Set
    End Property

    Public Property ID_Freigabe As Integer
        Get
            Return CInt(If(EditValue("ID_Freigabe"), 0))
        End Get
        Set(value As Integer)
            _Edits("ID_Freigabe") = value
        End Set
    End Property

    ''' <summary>The service flag is locked once it is set and the file was uploaded (an upload date after 2000).</summary>
    Public ReadOnly Property CanEditFlagService As Boolean
        Get
            Dim o As Object = RowValue("Date_Service_Upload")
            Return Not (Flag_Service AndAlso o IsNot Nothing AndAlso CDate(o).Year > 2000)
        End Get
    End Property

    ''' <summary>Writes the file's row to tblFiles: a new row under a new GUID for a file not yet stored, else an update.</summary>
    Public Function Store() As Boolean
        Try
            Dim bNew As Boolean = _GUID_File = ""
            If bNew Then _GUID_File = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
            Dim gFile As New Guid(_GUID_File)
            If bNew Then
                clsBeobachtungenEdit.ExecuteParam(_App, "INSERT INTO tblFiles (GUID_File,GUID_Parent,FileName,FileExtension,FileSize,Bemerkung,Copyright,Autor,FileURL,Date_Create,Date_Insert,Date_Changed,Date_FileInserted) VALUES ({0},{9},{1},{2},{3},{4},{5},{6},{7},{8},{8},{8},{8})", gFile, _FileName, _FileExtension, _FileSize, _Bemerkung, _Copyright, _Autor, FileURL, Now, New Guid("{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}"))
            Else
                clsBeobachtungenEdit.ExecuteParam(_App, "UPDATE tblFiles SET FileName={1},FileExtension={2},FileSize={3},Bemerkung={4},Copyright={5},Autor={6},FileURL={7},Date_Changed={8} WHERE GUID_File={0}", gFile, _FileName, _FileExtension, _FileSize, _Bemerkung, _Copyright, _Autor, FileURL, Now)
            End If
            For Each kv As KeyValuePair(Of String, Object) In _Edits
                clsBeobachtungenEdit.ExecuteParam(_App, "UPDATE tblFiles SET " & kv.Key & "={1} WHERE GUID_File={0}", gFile, kv.Value)
            Next
            _Edits.Clear()
            _Row = Nothing
            _FileMapping = Nothing
            Return True
        Catch ex As Exception
            _App.AddTextLog("clsFile", "Store: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Removes the file's links, its tblFiles row and the stored file.</summary>
    Public Function Delete() As Boolean
        If _GUID_File = "" Then Return False
        FileMapping.Delete()
        clsBeobachtungenEdit.ExecuteParam(_App, "DELETE FROM tblFiles WHERE GUID_File={0}", New Guid(_GUID_File))
        If FileExistsIntern Then System.IO.File.Delete(FilePathIntern)
        Return True
    End Function

    Public ReadOnly Property ToolTipText As String
        Get
            Return If(_Bemerkung.Trim = "", _FileName, _FileName & vbNewLine & _Bemerkung)
        End Get
    End Property

    Public ReadOnly Property FileExistsIntern As Boolean
        Get
            Return _GUID_File <> "" AndAlso System.IO.File.Exists(FilePathIntern)
        End Get
    End Property

    ''' <summary>The stored thumbnail (Base64 JPEG in tblFiles.Thumb), else one made from the file, else an empty picture.</summary>
    Public Function Thumb() As System.Drawing.Image
        Dim s As String = If(RowValue("Thumb"), "").ToString
        If s <> "" Then
            Try
                Return System.Drawing.Image.FromStream(New System.IO.MemoryStream(clsGlobalFunctions.StringToByteArray(s)))
            Catch
            End Try
        End If
        If IsImage AndAlso FileExistsIntern Then
            Try
                Using oImg As System.Drawing.Image = System.Drawing.Image.FromFile(FilePathIntern)
                    Dim f As Double = 100 / Math.Max(oImg.Width, oImg.Height)
                    Return New System.Drawing.Bitmap(oImg, Math.Max(1, CInt(oImg.Width * f)), Math.Max(1, CInt(oImg.Height * f)))
                End Using
            Catch
            End Try
        End If
        Return New System.Drawing.Bitmap(100, 100)
    End Function

    ''' <summary>Opens the stored file with the program the system assigns to its type.</summary>
    Public Sub Open()
        If Not FileExistsIntern Then Exit Sub
        OpenPath(FilePathIntern)
    End Sub

    ''' <summary>Opens a file, a folder or a URL with the program the system assigns to it.</summary>
    Public Shared Sub OpenPath(ByVal Path As String)
        ' Mono's shell start of a document, folder or URL fails ("Access denied", "Cannot find the specified file", also
        ' with xdg-open installed): under Mono it is handed to xdg-open (Debian's xdg-utils) by its path with / (as
        ' MONO_IOMAP stores it), which opens it with the program assigned to it or says why not.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & Path.Replace("\"c, "/"c) & """") With {.UseShellExecute = False})
        Else
            System.Diagnostics.Process.Start(Path)
        End If
    End Sub

    Public Function SaveAs(ByVal TargetPath As String, Optional ByVal Overwrite As Boolean = True) As Boolean
        If Not FileExistsIntern OrElse TargetPath.Trim = "" Then Return False
        System.IO.File.Copy(FilePathIntern, TargetPath, Overwrite)
        Return True
    End Function

    ''' <summary>The file has an address on the server (tblFiles.FileURL) it can be loaded from.</summary>
    Public ReadOnly Property Server_FileExists As Boolean
        Get
            Return Server_FileURL <> ""
        End Get
    End Property

    Public ReadOnly Property Server_FileURL As String
        Get
            Return FileURL.Trim
        End Get
    End Property

    ''' <summary>Queues the file for upload by the file storage clsFilesWeb.</summary>
    Public Function UploadToServer() As Boolean
        If _GUID_File = "" Then Return False
        Return _App.NetObjects.FilesWeb.Upload_AddFile(_GUID_File)
    End Function

    ''' <summary>Loads the file from its server address into the picture path.</summary>
    Public Function DownloadFromServer() As Boolean
        If Not Server_FileExists OrElse _GUID_File = "" Then Return False
        Try
            Using oClient As New System.Net.WebClient
                oClient.DownloadFile(Server_FileURL, FilePathIntern)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
