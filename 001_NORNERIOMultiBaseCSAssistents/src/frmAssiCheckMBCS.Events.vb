' Handles the events of a wizard form that configures data checks. RefreshDesign relinks the
' wizard pages depending on whether the internal database or an external source (a file or
' storage) is checked. The user-defined check definitions loaded from XML files live in
' _UserChecks, and RefreshList mirrors them into lstUserChecks after every change. When the wizard
' finishes, the chosen options are written through the application's Registry object before the
' form closes. When the check group changes, form data, page layout and list are refreshed in that
' order.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Tools
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmAssiCheckMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Konstante Definitionen"
#End Region

#Region "Private Member"
#End Region

#Region "Controls"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Rebuilds the PreviousPage/NextPage chain of the wizard from the current options, so it must
    ''' run again whenever IsCheckInternDataBase, optFile or the check group changes. Both modes
    ''' share the sequence CheckGroup, CheckItems, Properties, UserChecks, UpdateData. They differ
    ''' only in the page that leads into CheckGroup and in whether UserChecks offers Next or Finish.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim cSelectData As Boolean = True

        ' MBCS-Datenbankpfade
        If Me.IsCheckInternDataBase Then
            ' In internal mode the data source page links straight to the check group page, with
            ' no storage or file page in between.
            Me.Page_DataSourceMode_Intern.NextPage = Me.Page_CheckGroup
            Me.Page_CheckGroup.PreviousPage = Me.Page_DataSourceMode_Intern
            Me.Page_CheckGroup.NextPage = Me.Page_CheckItems
            Me.Page_CheckItems.PreviousPage = Me.Page_CheckGroup

            Me.Page_CheckItems.NextPage = Me.Page_Properties
            Me.Page_Properties.PreviousPage = Me.Page_CheckItems
            Me.Page_Properties.NextPage = Me.Page_UserChecks
            Me.Page_UserChecks.PreviousPage = Me.Page_Properties
            Me.Page_UserChecks.NextPage = Me.Page_UpdateData
            Me.Page_UpdateData.PreviousPage = Me.Page_UserChecks

            ' The option for checking updated items is hidden for the internal database and shown
            ' again for external sources further below.
            Me.chkCheckUpdatedItems.Visible = False

            ' Internally the user checks page offers only Next, so the wizard goes on to the
            ' update data page before finishing.
            Me.Page_UserChecks.FinishEnabled = False
            Me.Page_UserChecks.NextEnabled = True

        Else
            Me.Page_ImportDataBaseProperties.NextPage = Me.Page_CheckGroup
            Me.Page_CheckGroup.PreviousPage = Me.Page_ImportDataBaseProperties

            Me.Page_CheckGroup.NextPage = Me.Page_CheckItems
            Me.Page_CheckItems.PreviousPage = Me.Page_CheckGroup
            Me.Page_CheckItems.NextPage = Me.Page_Properties
            Me.Page_Properties.PreviousPage = Me.Page_CheckItems
            Me.Page_Properties.NextPage = Me.Page_UserChecks
            Me.Page_UserChecks.PreviousPage = Me.Page_Properties
            Me.Page_UserChecks.NextPage = Me.Page_UpdateData
            Me.Page_UpdateData.PreviousPage = Me.Page_UserChecks
            ' For external sources the user checks page is the last step: Finish is enabled and
            ' Next is disabled, even though UpdateData stays linked behind it.
            Me.Page_UserChecks.FinishEnabled = True
            Me.Page_UserChecks.NextEnabled = False


            ' optFile selects which page sits between the external data source page and the import
            ' properties page. The storage page is used when optFile is unchecked and the file
            ' name page when it is checked. The page that is not used is hidden, so only one of
            ' the two appears in the chain.
            Select Case Me.optFile.Checked
                Case False
                    Me.Page_DataSourceMode_Extern.NextPage = Me.Page_MBCS_Storage
                    Me.Page_MBCS_Storage.PreviousPage = Me.Page_DataSourceMode_Extern
                    Me.Page_MBCS_Storage.NextPage = Me.Page_ImportDataBaseProperties
                    Me.Page_ImportDataBaseProperties.PreviousPage = Me.Page_MBCS_Storage

                    Me.Page_MBCS_Storage.Visible = True
                    Me.Page_Filename.Visible = False


                Case True
                    Me.Page_DataSourceMode_Extern.NextPage = Me.Page_Filename
                    Me.Page_Filename.PreviousPage = Me.Page_DataSourceMode_Extern
                    Me.Page_Filename.NextPage = Me.Page_ImportDataBaseProperties
                    Me.Page_ImportDataBaseProperties.PreviousPage = Me.Page_Filename

                    Me.Page_MBCS_Storage.Visible = False
                    Me.Page_Filename.Visible = True

            End Select

            Me.chkCheckUpdatedItems.Visible = True

        End If

        ' Both branches set the same values, so every check option, the txtPuffer field and the
        ' three user-check buttons end up enabled whatever the group value is.
        If Me.txtCheckGroup.Value = "0" Then
            Me.chkCheckInalidOrSynonymSpecies.Enabled = True
            Me.chkCheckInvalidBiometricData.Enabled = True
            Me.chkCheckInvalidRefListValues.Enabled = True
            Me.chkCheckLocationInBundesland.Enabled = True
            Me.chkCheckRequiredFields.Enabled = True
            Me.chkCheckUpdatedItems.Enabled = True
            Me.txtPuffer.IsReadOnly = False
            Me.cmdAddUserCheck.Enabled = ButtonEnabled.True
            Me.cmdClearUserChecks.Enabled = ButtonEnabled.True
            Me.cmdRemoveUserCheck.Enabled = ButtonEnabled.True

        Else
            Me.chkCheckInalidOrSynonymSpecies.Enabled = True
            Me.chkCheckInvalidBiometricData.Enabled = True
            Me.chkCheckInvalidRefListValues.Enabled = True
            Me.chkCheckLocationInBundesland.Enabled = True
            Me.chkCheckRequiredFields.Enabled = True
            Me.chkCheckUpdatedItems.Enabled = True
            Me.txtPuffer.IsReadOnly = False
            Me.cmdAddUserCheck.Enabled = ButtonEnabled.True
            Me.cmdClearUserChecks.Enabled = ButtonEnabled.True
            Me.cmdRemoveUserCheck.Enabled = ButtonEnabled.True

        End If

    End Sub

    ''' <summary>
    ''' Clears and refills lstUserChecks from _UserChecks, so the list always shows exactly the
    ''' current collection. Each item shows the trimmed caption and carries its clsUserCheck in Tag,
    ''' which the remove handler reads back.
    ''' </summary>
    Public Sub RefreshList()
        Dim cItem As ListViewItem

        Me.lstUserChecks.Items.Clear()
        For Each cCheck As clsUserCheck In Me._UserChecks
            cItem = New ListViewItem(cCheck.Caption.Trim)
            cItem.Tag = cCheck
            Me.lstUserChecks.Items.Add(cItem)
        Next
        With Me.lstUserChecks
            .DisplayMember = "Text"
            .ValueMember = "Tag"
        End With

    End Sub
#End Region

#Region "Event Methods"
    ''' <summary>
    ''' optStorage and optFile share this handler, so switching either option relinks the external
    ''' source pages.
    ''' </summary>
    Private Sub optFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStorage.CheckedChanged, optFile.CheckedChanged
        Me.RefreshDesign()
    End Sub

    Private Sub txtFile_ButtonClick(ByVal Sender As System.Object) Handles txtFile.ButtonClick
        ' Only the first returned path is used. An empty list means the dialog was cancelled, and
        ' then nothing changes.
        Dim cFiles As List(Of String) = Me._App.ShowOpenFileDialog("MultiBaseCS-Datenbank auswählen...", cRegistryName, "LastOpenFile", "MultiBaseCS-Datenbanken|*.mbce;*.xml;*.udl;*.mbcs;*.mbcex", 1, False)

        If cFiles.Count > 0 Then
            ' The chosen path is stored under LastOpenFile, the same key passed to the dialog, so
            ' the next dialog can start from it.
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastOpenFile", cFiles(0))
            Me.txtFile.Value = cFiles(0)
        End If
    End Sub

    ''' <summary>
    ''' Sets DialogResult to OK, then stores every option as a setting, with booleans written as "1"
    ''' or "0", and closes the form. Group-specific settings are written only when txtCheckGroup is
    ''' "0", and update settings only for the internal database.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Dim cUserChecks As New StringBuilder

        Me.DialogResult = DialogResult.OK
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "UseAllOrte", IIf(Me.Datasource_UseAllOrte, "1", "0"))

        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckCompareDBArten", IIf(Me.Check_CompareDBArten, "1", "0"))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachter", IIf(Me.Check_CompareDBBeobachter, "1", "0"))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachtungen", IIf(Me.Check_CompareDBBeobachtungen, "1", "0"))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckCompareDBExtern", IIf(Me.Check_CompareDBExtern, "1", "0"))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckFiles", IIf(Me.Check_Files, "1", "0"))

        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "CheckCompareDBExternConnectionString", Me.Check_CompareDBExternConnectionString)
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "FilesFolder", Me.Check_FilesFolder)

        ' Prüfgruppen und Prüfungen speichern und für weitere Verwendung im Programm bereitstellen
        If Me.txtCheckGroup.Value = "0" Then
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_InvalidBiometricData", IIf(Me.Check_InvalidBiometricData, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_InvalidOrSynonymSpecies", IIf(Me.Check_InvalidOrSynonymSpecies, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_InvalidRefListValues", IIf(Me.Check_InvalidRefListValues, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland", IIf(Me.Check_LocationInBundesland, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_RequiredFields", IIf(Me.Check_RequiredFields, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Check_UpdatedItems", IIf(Me.Check_UpdatedItems, "1", "0"))

            ' Joins the user check file names with "|": the names a.xml and b.xml give
            ' "a.xml|b.xml". The length test keeps a separator from being placed before the first
            ' name, and an empty list stores an empty string.
            For Each cUserCheck As clsUserCheck In Me.User_Checks
                If cUserChecks.Length > 0 Then cUserChecks.Append("|")
                cUserChecks.Append(cUserCheck.FileName.Trim)
            Next
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "UserCheck_Files", cUserChecks.ToString)

        End If

        ' Prüfungen zum Update
        If Me.IsCheckInternDataBase = True Then
            ' These update settings belong to the update data page, which is reached only in
            ' internal mode.
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "UpdateDataVerwendung", IIf(Me.UpdateData_Verwendung, "1", "0"))
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "UpdateDataVerwendungSensibleArten", IIf(Me.UpdateData_VerwendungSensibleArten, "1", "0"))

        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Lets the user pick several XML files and loads each one into its own clsUserChecks. A file
    ''' is skipped when it does not exist or LoadFromXML returns False.
    ''' </summary>
    Private Sub cmdAddUserCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUserCheck.Click
        Dim cChecks As clsUserChecks
        Dim cFound As Boolean = False


        Dim cFileDlg As OpenFileDialog = New OpenFileDialog
        With cFileDlg
            .InitialDirectory = Me.Application.System.CheckTemplateDataFolder
            .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            .Multiselect = True
            .Title = "Benutzerdefinierte Prüfungen auswählen..."

        End With
        If cFileDlg.ShowDialog <> DialogResult.OK Then
            Exit Sub
        Else
            If cFileDlg.FileNames.Length = 0 Then Exit Sub
            For Each cFilename As String In cFileDlg.FileNames
                If Not IO.File.Exists(cFilename.Trim) Then Continue For
                cChecks = New clsUserChecks()
                If Not cChecks.LoadFromXML(cFilename.Trim) Then Continue For

                ' Reset for each file, so a duplicate found in one file does not block the next
                ' file.
                cFound = False
                ' The comparison trims and ignores case, so " A.xml " matches "a.xml". When any
                ' check in the loaded file matches an existing check, none of that file's checks
                ' are added. Exit For leaves only the inner loop, but cFound stays True.
                For Each cExistingCheck As clsUserCheck In Me._UserChecks
                    For Each cNewCheck As clsUserCheck In cChecks.UserChecks
                        If cExistingCheck.FileName.Trim.ToLower = cNewCheck.FileName.Trim.ToLower Then
                            cFound = True
                            Exit For

                        End If
                    Next
                Next

                If Not cFound Then
                    For Each cNewCheck As clsUserCheck In cChecks.UserChecks
                        Me._UserChecks.Add(cNewCheck)

                    Next

                End If

            Next
        End If

        ' The list is rebuilt even when nothing was added, for example when every chosen file was
        ' skipped.
        Me.RefreshList()

    End Sub

    Private Sub cmdClearUserChecks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearUserChecks.Click
        Me._UserChecks.Clear()
        Me.RefreshList()

    End Sub

    ''' <summary>
    ''' For each selected item, removes the first entry in _UserChecks whose trimmed,
    ''' case-insensitive FileName matches that of the item's Tag. Items whose Tag is not a
    ''' clsUserCheck are ignored.
    ''' </summary>
    Private Sub cmdRemoveUserCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveUserCheck.Click
        Dim cItem As ListViewItem

        For Each cItem In Me.lstUserChecks.SelectedItems
            If Not TypeOf cItem.Tag Is clsUserCheck Then Continue For

            For Each cCheck As clsUserCheck In Me._UserChecks
                If cCheck.FileName.Trim.ToLower = CType(cItem.Tag, clsUserCheck).FileName.Trim.ToLower Then
                    ' Exit For follows Remove at once, so the enumeration does not continue over
                    ' the collection it just changed. As a result, only one entry is removed per
                    ' selected item, even if several share that file name.
                    Me._UserChecks.Remove(cCheck)
                    Exit For

                End If
            Next
        Next

        Me.RefreshList()

    End Sub

    ''' <summary>
    ''' RefreshFormData runs first, so the page layout and list rebuilt next reflect the newly
    ''' selected group.
    ''' </summary>
    Private Sub txtCheckGroup_ValueChanged(ByVal Sender As System.Object) Handles txtCheckGroup.ValueChanged
        Me.RefreshFormData()
        Me.RefreshDesign()
        Me.RefreshList()

    End Sub

    ''' <summary>
    ''' Opens the connection dialog and disposes it on both the cancel path and the OK path. A blank
    ''' result leaves the field unchanged.
    ''' </summary>
    Private Sub txtCheckCompareDBExtern_ButtonClick(ByVal Sender As System.Object) Handles txtCheckCompareDBExtern.ButtonClick
        Dim cConnectionstring As String = ""
        Dim cFrmConnection As New Forms.frmConnectionString
        Dim cUDL As New clsUDLData

        If cFrmConnection.ShowDialog <> Windows.Forms.DialogResult.OK Then
            cFrmConnection.Dispose()
            Exit Sub
        End If
        cConnectionstring = cFrmConnection.ConnectionString
        cFrmConnection.Dispose()
        If cConnectionstring.Trim = "" Then Exit Sub

        cUDL = New clsUDLData
        cUDL.FromConnectionString(cConnectionstring)
        ' The field shows the string rebuilt by clsUDLData, while Tag keeps the string exactly as
        ' the dialog returned it.
        Me.txtCheckCompareDBExtern.Value = cUDL.ConnectionString(False, True)
        Me.txtCheckCompareDBExtern.Tag = cConnectionstring

    End Sub

    ''' <summary>
    ''' Allows a copy drop when any dropped file has the extension ".xml", compared trimmed and in
    ''' lower case. The loop stops at the first XML file, so ["a.txt", "b.xml"] first sets None and
    ''' then Copy. Any exception while reading the drop data sets None.
    ''' </summary>
    Private Sub lstUserChecks_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstUserChecks.DragEnter
        Dim FileList As String()
        Dim i As Int32

        Try
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.None
            Else
                FileList = e.Data.GetData(DataFormats.FileDrop)
                If FileList.Count = 0 Then
                    e.Effect = DragDropEffects.None
                Else
                    For i = 0 To FileList.Count - 1
                        Select Case IO.Path.GetExtension(FileList(i)).Trim().ToLower
                            Case ".xml"
                                e.Effect = DragDropEffects.Copy
                                Exit For

                            Case Else
                                e.Effect = DragDropEffects.None
                        End Select
                    Next
                End If
            End If

        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try

    End Sub

    ''' <summary>
    ''' Processes the dropped files in order and skips those that are not XML. Unlike the add
    ''' button, it stops the whole drop at the first XML file that is missing, fails to load or
    ''' holds a duplicate. For [a.xml, b.xml, c.xml] where b.xml holds a duplicate, a.xml's checks
    ''' stay added and c.xml is never read.
    ''' </summary>
    Private Sub lstUserChecks_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstUserChecks.DragDrop
        Dim FileList As String()

        Dim cChecks As clsUserChecks

        Dim i As Int32

        FileList = e.Data.GetData(DataFormats.FileDrop)
        If FileList.Count = 0 Then Exit Sub

        For i = 0 To FileList.Count - 1
            Select Case IO.Path.GetExtension(FileList(i)).Trim().ToLower
                Case ".xml"
                    If Not IO.File.Exists(FileList(i)) Then
                        Me.RefreshList()
                        Exit Sub
                    End If

                    cChecks = New clsUserChecks()
                    If Not cChecks.LoadFromXML(FileList(i)) Then
                        Me.RefreshList()
                        Exit Sub
                    End If

                    ' Uses the same trimmed, case-insensitive FileName comparison as the add
                    ' button. One match refreshes the list and returns before any check from this
                    ' file is added.
                    For Each cExistingCheck As clsUserCheck In Me._UserChecks
                        For Each cNewCheck As clsUserCheck In cChecks.UserChecks
                            If cExistingCheck.FileName.Trim.ToLower = cNewCheck.FileName.Trim.ToLower Then
                                Me.RefreshList()
                                Exit Sub

                            End If
                        Next
                    Next

                    For Each cNewCheck As clsUserCheck In cChecks.UserChecks
                        Me._UserChecks.Add(cNewCheck)
                    Next

                Case Else
                    Continue For

            End Select
        Next

        ' Reached only when no XML file stopped the loop early; each early exit above refreshes
        ' the list itself.
        Me.RefreshList()

    End Sub
#End Region

End Class
