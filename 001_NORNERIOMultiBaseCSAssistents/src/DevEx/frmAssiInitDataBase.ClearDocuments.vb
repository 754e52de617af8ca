' Collects every file below the given folders into one list first, so the progress bar's maximum
' equals the file count, then deletes the files one by one, stepping the bar after each.
Imports System.IO

Namespace DevEx
Partial Public Class frmAssiInitDataBase

    ''' <summary>
    ''' Deletes every file under the given folders (subfolders included); files that cannot be deleted are passed over.
    ''' </summary>
    Private Sub InitDataBase_ClearDocuments(ByVal Pfade As List(Of String))
        Dim Dateien As New List(Of String)
        For Each Pfad As String In Pfade
            ' Folders that do not exist add no files.
            If Directory.Exists(Pfad) Then Dateien.AddRange(Directory.GetFiles(Pfad, "*.*", SearchOption.AllDirectories))
        Next
        ' With no files, the progress bar and label keep their previous state.
        If Dateien.Count = 0 Then Exit Sub

        With Progress
            .Properties.Minimum = 0
            .Properties.Maximum = Dateien.Count
            .Properties.Step = 1
            .Position = 0
        End With
        lblProgress.Text = "Leere Dokumentenverzeichnisse (" & clsGlobalFunctions.FormatTausendertrennzeichen(Dateien.Count) & If(Dateien.Count = 1, " Datei)", " Dateien)")
        lblProgress.Refresh()

        For Each Datei As String In Dateien
            Try
                File.Delete(Datei)
            Catch
            End Try
            Progress.PerformStep()
        Next
        ' Lets the form repaint the finished bar before returning.
        Application.DoEvents()
    End Sub

End Class
End Namespace
