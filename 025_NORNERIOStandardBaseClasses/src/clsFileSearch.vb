Imports System.IO

''' <summary>
''' Collects files below a folder. Each Search call adds its hits to Files, so several patterns can
''' be searched one after another before Files is read.
''' </summary>
Public Class clsFileSearch

    Private ReadOnly _StartPath As String
    Private ReadOnly _FilePattern As String
    Private ReadOnly _DirectoryPattern As String
    Private ReadOnly _Files As New ArrayList

    ''' <summary>Search subfolders too (those matching the folder pattern).</summary>
    Public Property IsSearchInSubDirectorys As Boolean = False

    ''' <param name="StartPath">Folder searched when Search gets no folder.</param>
    ''' <param name="FilePattern">File pattern used when Search gets none, e.g. "*.*".</param>
    ''' <param name="DirectoryPattern">Pattern of the subfolders searched, e.g. "*".</param>
    Public Sub New(ByVal StartPath As String, ByVal FilePattern As String, ByVal DirectoryPattern As String)
        _StartPath = StartPath
        _FilePattern = FilePattern
        _DirectoryPattern = DirectoryPattern
    End Sub

    ''' <summary>The FileInfo objects found so far.</summary>
    Public ReadOnly Property Files As ArrayList
        Get
            Return _Files
        End Get
    End Property

    ''' <summary>
    ''' Adds the files in Folder matching FilePattern to Files; missing arguments take the values
    ''' given to the constructor. A missing folder adds nothing.
    ''' </summary>
    Public Sub Search(ByVal Folder As DirectoryInfo, Optional ByVal FilePattern As String = Nothing, Optional ByVal DirectoryPattern As String = Nothing)
        If Folder Is Nothing Then Folder = New DirectoryInfo(_StartPath)
        If String.IsNullOrEmpty(FilePattern) Then FilePattern = If(String.IsNullOrEmpty(_FilePattern), "*", _FilePattern)
        If String.IsNullOrEmpty(DirectoryPattern) Then DirectoryPattern = If(String.IsNullOrEmpty(_DirectoryPattern), "*", _DirectoryPattern)
        If Not Folder.Exists Then Return

        _Files.AddRange(Folder.GetFiles(FilePattern))
        If Not IsSearchInSubDirectorys Then Return
        For Each SubFolder As DirectoryInfo In Folder.GetDirectories(DirectoryPattern)
            Search(SubFolder, FilePattern, DirectoryPattern)
        Next
    End Sub

End Class
