' Imports files into the archive, or picks one already stored, and links each file to every
' location GUID passed in. FilesAdd filters the chosen paths, creates a clsFile per file, adds the
' parents and stores the mapping, then reports how many were imported. FilesSelect does the same
' linking for one file picked in the SearchFile dialog. Both share _App for dialogs and message
' titles.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Gebiete_List
  Inherits UserControl

  Private Sub FilesAdd(ByVal GUIDs_Ort As List(Of String))

    Dim Files As List(Of String)
    Dim File As String
    Dim AnzahlFiles As Integer = 0

    Try

      Files = _App.ShowOpenFileDialog("Dateien hinzufügen", cRegistryName, "LastOpenFile",
                                      "Alle Dateien|*.*;*.*", 1, True)
      ' An empty selection ends the method before the wait cursor is set, so no message appears.
      If Files.Count = 0 Then
        Exit Sub
      End If

      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor

      For Each File In Files

        If File.Trim = "" Then
          Continue For
        End If

        If Not IO.File.Exists(File) Then
          Continue For
        End If

        ' Blank, missing and MIME-less paths are skipped without counting.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GetMimeType(File).Trim = "" Then
          Continue For
        End If

        With New BaseClasses.clsFile(_App)

          ' Only files for which SetNewFile returns True are counted and mapped, so AnzahlFiles
          ' can be lower than Files.Count.
          If .SetNewFile(File, True, False) Then

            AnzahlFiles += 1

            For Each GUID_Ort As String In GUIDs_Ort
              .FileMapping.ParentsAdd(GUID_Ort)
            Next

            ' Store follows all ParentsAdd calls; with an empty GUIDs_Ort it still runs and the
            ' file still counts.
            .FileMapping.Store()

          End If

        End With

      Next

      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default

      ' Example: three paths, one missing, give AnzahlFiles 2 and the plural message.
      Select Case AnzahlFiles

        Case 0
          MessageBox.Show("Es konnte keine Datei importiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK,
                          MessageBoxIcon.Exclamation)

        Case 1
          MessageBox.Show("Es wurde eine Datei importiert und zugewiesen.", _App.Version.AppTitle, MessageBoxButtons.OK,
                          MessageBoxIcon.Information)

        Case Else
          MessageBox.Show("Es wurden " & AnzahlFiles & " Dateien importiert und zugewiesen.", _App.Version.AppTitle,
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Information)

      End Select

    Catch ex As Exception
      MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      ' Runs on every exit, so the wait cursor is cleared even when an exception is caught.
      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub FilesSelect(ByVal GUIDs_Ort As List(Of String))

    Dim GUID_File As String = ""

    Try

      ' Any result other than OK leaves every mapping unchanged.
      If Not SearchFile.ShowDialog = Windows.Forms.DialogResult.OK Then
        Exit Sub
      End If

      GUID_File = SearchFile.GUID_File

      With New BaseClasses.clsFile(_App, GUID_File)

        For Each GUID_Ort As String In GUIDs_Ort
          .FileMapping.ParentsAdd(GUID_Ort)
        Next

        .FileMapping.Store()

      End With

    Catch ex As Exception
      MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

End Class
