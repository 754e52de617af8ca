Imports NORNERIO.Standard.Components

''' <summary>
''' One row of tblFiles, loaded by its GUID. The file itself lies under the picture path as
''' GUID_File plus FileExtension (FileNameIntern); FileName is the name it was added under.
''' </summary>
Partial Public Class clsFile
    Private _App As clsApplication

    Public ReadOnly Property GUID_File As String = ""
    Public Property FileName As String = ""
    Public Property FileExtension As String = ""
    Public ReadOnly Property FileSize As Integer = 0
    Public Property Bemerkung As String = ""
    Public Property Copyright As String = ""
    Public Property Autor As String = ""

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>True for the picture formats of clsBildformate.</summary>
    Public ReadOnly Property IsImage As Boolean
        Get
            Return clsBildformate.IstBild(_FileExtension)
        End Get
    End Property

    ''' <summary>Full path of the stored file: the picture path of the database plus FileNameIntern.</summary>
    Public ReadOnly Property FilePathIntern As String
        Get
            Dim sPath As String = _App.Parameter.PicturePath.Value
            If Not sPath.EndsWith("\") Then sPath &= "\"
            Return sPath & FileNameIntern
        End Get
    End Property

    Public ReadOnly Property FileNameIntern As String
        Get
            Return _GUID_File & _FileExtension
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_File As String)
        _App = Application
        If clsGlobalFunctions.GUID_Empty(GUID_File) Then Return
        Dim ds As DataSet = _App.Database.GetDataset("SELECT GUID_File, FileName, FileExtension, FileSize, Bemerkung, Copyright, Autor FROM tblFiles WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(GUID_File, _App.Database.OLEDBConnection, ",", True))
        If ds.Tables(0).Rows.Count = 0 Then Return
        With ds.Tables(0).Rows(0)
            _GUID_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_File"), "").ToString)
            _FileName = clsGlobalFunctions.NZ(.Item("FileName"), "").ToString
            _FileExtension = clsGlobalFunctions.NZ(.Item("FileExtension"), "").ToString
            _FileSize = CInt(clsGlobalFunctions.NZ(.Item("FileSize"), 0))
            _Bemerkung = clsGlobalFunctions.NZ(.Item("Bemerkung"), "").ToString
            _Copyright = clsGlobalFunctions.NZ(.Item("Copyright"), "").ToString
            _Autor = clsGlobalFunctions.NZ(.Item("Autor"), "").ToString
        End With
    End Sub
End Class
