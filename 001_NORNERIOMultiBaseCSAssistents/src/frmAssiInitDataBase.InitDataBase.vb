' Empties and re-seeds each checked database in a wizard, then optionally empties picture and
' document folders, logging every numbered phase to the result list. For each checked entry that
' yields a connection, the steps run in a fixed order: clear tables, check table structure,
' optional master-data import, then either user import or admin creation, then optional user SQL
' import. Folder clearing runs once after all databases are done. lblProgress is blanked after
' each phase. Finishing the wizard closes the form with OK.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.IO
Imports Microsoft.Samples

Partial Public Class frmAssiInitDataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Funktionen "
    ''' <summary>
    ''' Nothing is changed unless the user answers Yes. vIndex restarts for each database, and the
    ''' folder phase continues from the last database's count. For example, if the last database ran
    ''' only clear, check and user import (3 phases), the folder phase is numbered 4.
    ''' </summary>
    Private Sub InitDataBase()
        Dim vConn As Object

        Dim vState As AKTaskDialogCommonButtons

        Dim vIndex As Integer = 0

        Dim vPath As String = ""
        Dim vDeleteDirectorys As New List(Of String)

        lstResults.Items.Clear()
        lblProgress.Text = ""

        ' Exactly one checked item gets the singular wording. Any other count, including zero,
        ' gets the plural wording, and with zero items the loop below does nothing.
        If Me.lstDataBases.CheckedItems.Count = 1 Then
            vState = ShowTaskDialog(Me, _App.Version.AppTitle, "Datenbank initialisieren", TaskDialogIcon.Error,
                                          "Möchten Sie die ausgewählte Datenbank wirklich initialisieren?" & vbCrLf & vbCrLf &
                                          "Beim Initialisieren der Datenbank gehen alle enthaltenen Daten verloren.",
                                          TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 250, "", TaskDialogIcon.Information)

        Else
            vState = ShowTaskDialog(Me, _App.Version.AppTitle, "Datenbanken initialisieren",
                                           TaskDialogIcon.Error,
                                           "Möchten Sie die ausgewählten Datenbanken wirklich initialisieren?" & vbCrLf & vbCrLf &
                                           "Beim Initialisieren der Datenbanken gehen alle enthaltenen Daten verloren.",
                                           TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No,
                                           "", 250, "", TaskDialogIcon.Information)
        End If

        If vState <> AKTaskDialogCommonButtons.Yes Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor and the page switch paint before the long-running work
        ' starts.
        Application.DoEvents()

        lstResults.Items.Clear()

        WizardControl.SelectedPage = Page_Result

        For Each vItem As KryptonListItem In lstDataBases.CheckedItems
            ' A database whose connection cannot be opened is skipped without any result line.
            vConn = _App.NetObjects.Access.ConnectDataBase_ConnectionString(vItem.Tag, False)
            If vConn Is Nothing Then Continue For

            lstResults.Items.Add("Datenbank wird initialisiert: " & vItem.ShortText)
            lstResults.Refresh()
            vIndex = 0

            vIndex += 1
            lstResults.Items.Add("Phase " & vIndex & ": Datentabellen werden geleert")
            lstResults.Refresh()
            Application.DoEvents()

            Me.InitDataBase_ClearTables(vConn)

            lblProgress.Text = ""
            lblProgress.Refresh()

            vIndex += 1
            lstResults.Items.Add("Phase " & vIndex & ": Tabellenstruktur prüfen")
            lstResults.Refresh()
            Application.DoEvents()

            ' A failed structure check ends the whole run, so remaining databases and folder
            ' clearing are skipped. This database's tables have already been emptied by then. The
            ' cursor is reset here because the normal end of the method is never reached, and
            ' "Verarbeitung beendet" is not logged.
            If Me.InitDataBase_CheckTableVersion(vItem.Tag) = False Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If

            lblProgress.Text = ""
            lblProgress.Refresh()

            ' The import runs only if the box is ticked and the trimmed path exists. Otherwise no
            ' phase number is used.
            If chkImportStammdatenFromFile.Checked = True AndAlso File.Exists(txtStammdatenFile.Value.Trim) = True Then
                vIndex += 1
                lstResults.Items.Add("Phase " & vIndex & ": Stammdaten werden importiert")
                lstResults.Refresh()
                Application.DoEvents()

                Me.InitDataBase_ImportStammdaten(vConn)
            End If

            lblProgress.Text = ""
            lblProgress.Refresh()

            ' When users are not taken over, an admin is created instead. That branch logs nothing
            ' and uses no phase number.
            If chkUseUserFromDataBase.Checked = True Then
                vIndex += 1
                lstResults.Items.Add("Phase " & vIndex & ": Benutzer werden übernommen")
                lstResults.Refresh()
                Application.DoEvents()

                Me.InitDataBase_ImportUser(vConn)
            Else
                Me.InitDataBase_CreateAdmin(vConn)
            End If

            lblProgress.Text = ""
            lblProgress.Refresh()

            If chkUseUserSQLFromDataBase.Checked = True Then
                vIndex += 1
                lstResults.Items.Add("Phase " & vIndex & ": Benutzer-SQLs werden übernommen")
                lstResults.Refresh()
                Application.DoEvents()

                Me.InitDataBase_ImportUserSQLs(vConn)
            End If

            lblProgress.Text = ""
            lblProgress.Refresh()
        Next

        ' This runs once, after all databases, so folders are cleared only when no structure check
        ' failed.
        If chkClearDokumentsDataBase.Checked = True Then
            For Each vDirectory As String In _DocumentPaths
                vDeleteDirectorys.Add(vDirectory)
            Next
        End If

        If chkClearDokuments.Checked = True Then
            vPath = _App.Parameter.PicturePath.Value

            If Directory.Exists(vPath.Trim) = True Then
                ' The picture path is added only if it is not already in the list, so a folder
                ' shared with the document paths is cleared once.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(vDeleteDirectorys, vPath.Trim, True) = False Then vDeleteDirectorys.Add(vPath.Trim)
            End If
        End If

        If vDeleteDirectorys.Count > 0 Then
            vIndex += 1

            ' The count only chooses between singular and plural wording.
            Select Case vDeleteDirectorys.Count
                Case 1 : lstResults.Items.Add("Phase " & vIndex & ": Verzeichnis für Bilder und Dokumente wird geleert")
                Case Else : lstResults.Items.Add("Phase " & vIndex & ": Verzeichnisse für Bilder und Dokumente werden geleert")
            End Select

            lstResults.Refresh()
            Application.DoEvents()

            Me.InitDataBase_ClearDocuments(vDeleteDirectorys)
        End If

        lblProgress.Text = ""
        lblProgress.Refresh()
        lstResults.Items.Add("Verarbeitung beendet")

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

#End Region

#Region " Ereignisse "

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish

        ' The form returns OK whether or not an initialization was actually run.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub txtDataBase_ValueChanged(ByVal Sender As Object) Handles txtDataBase.ValueChanged

        RefreshProperties()

    End Sub

#End Region

    ''' <summary>
    ''' The description label is narrower when a picture occupies part of the gradient panel.
    ''' LogicalToDeviceUnits scales the margins for DPI, so at 150% scaling the 97 margin becomes
    ''' about 146 pixels.
    ''' </summary>
    Private Sub frmAssiInitDataBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
