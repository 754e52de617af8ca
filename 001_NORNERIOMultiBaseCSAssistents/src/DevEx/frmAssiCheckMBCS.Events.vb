' Event handlers for the check wizard form, covering saving its settings and editing its list of
' user checks. On Finish the chosen options are written as form settings under the application
' title and cRegistryName, and the form closes with OK. Header buttons on grpUserChecks are
' matched by their Tag string to add (via a file dialog), remove (selected list items) or clear
' handlers, which all edit the shared _UserChecks collection and end by calling RefreshList.
' Dropping files on lstUserChecks is a second way to add XML check files. Changing the check group
' refreshes form data, design and list, in that order.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.Utils
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        Dim FileNames As New Text.StringBuilder

        ' DialogResult is set before the settings are written and Close runs, so the caller sees
        ' OK once the form closes.
        Me.DialogResult = vbOK

        ' Boolean options are stored as the strings "1" and "0"; for example,
        ' Datasource_UseAllOrte = True is saved as "1" under "UseAllOrte".
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseAllOrte", CStr(IIf(Datasource_UseAllOrte, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBArten", CStr(IIf(Check_CompareDBArten, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachter", CStr(IIf(Check_CompareDBBeobachter, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachtungen", CStr(IIf(Check_CompareDBBeobachtungen, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExtern", CStr(IIf(Check_CompareDBExtern, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFiles", CStr(IIf(Check_Files, "1", "0")))
        ' Only the external connection string goes through Save34uFormSettingGeschuetzt; every
        ' other value here uses Save34uFormSetting.
        _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExternConnectionString", Check_CompareDBExternConnectionString)

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilesFolder", Check_FilesFolder)
        ' The per-check flags and the user check file list are saved only when the check group
        ' value, with Nothing read as "", is "0". For any other group, the stored values for these
        ' keys are left untouched.
        If CStr(clsGlobalFunctions.NZ(txtCheckGroup.Value, "")) = "0" Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidBiometricData", CStr(IIf(Check_InvalidBiometricData, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidOrSynonymSpecies", CStr(IIf(Check_InvalidOrSynonymSpecies, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidRefListValues", CStr(IIf(Check_InvalidRefListValues, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland", CStr(IIf(Check_LocationInBundesland, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_RequiredFields", CStr(IIf(Check_RequiredFields, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_UpdatedItems", CStr(IIf(Check_UpdatedItems, "1", "0")))

            ' Trimmed file names are joined with "|" placed only between entries, so "a.xml" and
            ' "b.xml" give "a.xml|b.xml", and an empty list saves "".
            For Each Check As clsUserCheck In User_Checks
                If FileNames.Length > 0 Then
                    FileNames.Append("|")
                End If
                FileNames.Append(Check.FileName.Trim)
            Next
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserCheck_Files", FileNames.ToString)

        End If

        ' The two update-data flags are written only for an internal database check.
        If IsCheckInternDataBase Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendung", CStr(IIf(UpdateData_Verwendung, "1", "0")))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendungSensibleArten", CStr(IIf(UpdateData_VerwendungSensibleArten, "1", "0")))
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Linear search of the group box header buttons. Buttons that are not a GroupBoxButton are
    ''' skipped, and the first one whose string Tag equals Kennung is returned. If none matches,
    ''' Nothing is returned, and both helpers below then do nothing.
    ''' </summary>
    Private Function Kopfknopf(Kennung As String) As GroupBoxButton
        For Each Knopf As IBaseButton In Me.grpUserChecks.CustomHeaderButtons
            Dim Teil = TryCast(Knopf, GroupBoxButton)
            If Teil IsNot Nothing Then
                If TryCast(Teil.Tag, String) = Kennung Then
                    Return Teil
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Sub SymbolSetzen(Kennung As String, Symbol As eIcons16)
        Dim Teil = Kopfknopf(Kennung)

        If Teil Is Nothing Then
            Exit Sub
        Else
            Teil.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
        End If
    End Sub
    Private Sub KnopfFreigeben(Kennung As String, Freigegeben As Boolean)
        Dim Teil = Kopfknopf(Kennung)

        If Teil Is Nothing Then
            Exit Sub
        Else
            Teil.Enabled = Freigegeben
        End If
    End Sub

    ''' <summary>
    ''' Dispatch is by the button's Tag string, the same key Kopfknopf searches for; tags matching
    ''' none of the three constants are ignored.
    ''' </summary>
    Private Sub grpUserChecks_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpUserChecks.CustomButtonClick
        Dim Button As GroupBoxButton
        Button = TryCast(e.Button, GroupBoxButton)
        If Button Is Nothing Then
            Exit Sub
        End If

        Select Case TryCast(Button.Tag, String)
            Case cKnopfAddUserCheck
                UserCheckHinzufuegen()
            Case cKnopfRemoveUserCheck
                UserCheckEntfernen()
            Case cKnopfClearUserChecks
                UserChecksLeeren()
        End Select
    End Sub

    Private Sub UserCheckHinzufuegen()
        Dim UserChecks As clsUserChecks
        Dim IstHinzugefügt As Boolean = False

        Dim dlgOpen As New OpenFileDialog
        With dlgOpen
            .InitialDirectory = Application.System.CheckTemplateDataFolder
            .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            .Multiselect = True
            .Title = "Benutzerdefinierte Prüfungen auswählen..."
        End With

        ' Cancelling the dialog leaves the list unchanged and skips RefreshList.
        If dlgOpen.ShowDialog(Me) <> DialogResult.OK Then
            Exit Sub
        End If

        If dlgOpen.FileNames.Length = 0 Then
            Exit Sub
        End If

        ' Each selected file is handled on its own: a missing file or a failed LoadFromXML skips
        ' only that file, and later files are still processed.
        For Each FileName As String In dlgOpen.FileNames
            If Not IO.File.Exists(FileName.Trim) Then
                Continue For
            End If

            UserChecks = New clsUserChecks
            If Not UserChecks.LoadFromXML(FileName.Trim) Then
                Continue For
            End If
            ' A file counts as already added if any loaded check's file name matches any existing
            ' check's file name after trimming and lower-casing. For example, existing "C:\A.xml"
            ' and loaded "c:\a.xml " match, and then none of that file's checks are added.
            IstHinzugefügt = False
            For Each UserCheck1 As clsUserCheck In _UserChecks
                For Each UserCheck2 As clsUserCheck In UserChecks.UserChecks
                    If UserCheck1.FileName.Trim.ToLower = UserCheck2.FileName.Trim.ToLower Then
                        IstHinzugefügt = True
                        Exit For
                    End If
                Next
            Next
            If Not IstHinzugefügt Then
                For Each UserCheck As clsUserCheck In UserChecks.UserChecks
                    _UserChecks.Add(UserCheck)
                Next
            End If
        Next

        ' Refreshed once after all files, so the list shows every check accepted in this pass.
        RefreshList()
    End Sub

    Private Sub UserChecksLeeren()
        _UserChecks.Clear()
        RefreshList()
    End Sub

    ''' <summary>
    ''' For each selected item that carries a clsUserCheck in its Tag, the first entry in
    ''' _UserChecks with the same trimmed, lower-cased file name is removed.
    ''' </summary>
    Private Sub UserCheckEntfernen()
        For Each Selected As ListViewItem In lstUserChecks.SelectedItems
            If TypeOf (Selected.Tag) IsNot clsUserCheck Then
                Continue For
            End If

            For Each Check As clsUserCheck In _UserChecks
                If Check.FileName.Trim.ToLower = DirectCast(Selected.Tag, clsUserCheck).FileName.Trim.ToLower Then
                    _UserChecks.Remove(Check)
                    ' Exiting right after Remove stops the inner loop from continuing over the
                    ' collection it has just changed.
                    Exit For
                End If
            Next
        Next

        RefreshList()
    End Sub


    Private Sub txtCheckGroup_ValueChanged(Sender As Object) Handles txtCheckGroup.ValueChanged
        RefreshFormData()
        RefreshDesign()
        RefreshList()
    End Sub

    ''' <summary>
    ''' A cancelled dialog or a blank connection string keeps the current value.
    ''' </summary>
    Private Sub txtCheckCompareDBExtern_ButtonClick(Sender As Object) Handles txtCheckCompareDBExtern.ButtonClick
        Dim ConnectionString As String = ""
        Dim ConnData As clsUDLData

        Using Dialog As New NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString
            If Dialog.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            ConnectionString = Dialog.ConnectionString
        End Using

        If ConnectionString.Trim = "" Then
            Exit Sub
        End If

        ConnData = New clsUDLData
        ConnData.FromConnectionString(ConnectionString)

        ' The box shows the string rebuilt by clsUDLData with ConnectionString(False, True), while
        ' Tag keeps the string exactly as the dialog returned it.
        txtCheckCompareDBExtern.Value = ConnData.ConnectionString(False, True)
        txtCheckCompareDBExtern.Tag = ConnectionString
    End Sub

    Private Sub lstUserChecks_DragEnter(sender As Object, e As DragEventArgs) Handles lstUserChecks.DragEnter
        Try
            ' The Copy effect is granted as soon as any dropped path has a ".xml" extension,
            ' compared trimmed and lower-case, so "Check.XML" counts. A drop with no such file, or
            ' any exception while inspecting it, gets None.
            If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            ' GetData returns Object; the assignment to String() relies on implicit conversion.
            Dim files As String() = e.Data.GetData(DataFormats.FileDrop)
            If Files.Count = 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            For i As Integer = 0 To Files.Count - 1 Step +1
                Dim Extension As String = IO.Path.GetExtension(files(i)).Trim.ToLower
                Select Case Extension
                    Case ".xml"
                        e.Effect = DragDropEffects.Copy
                        Exit For
                    Case Else
                        e.Effect = DragDropEffects.None
                End Select
            Next

        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    Private Sub lstUserChecks_DragDrop(sender As Object, e As DragEventArgs) Handles lstUserChecks.DragDrop
        Dim files As String() = e.Data.GetData(DataFormats.FileDrop)
        If Files.Count = 0 Then
            Exit Sub
        End If

        Dim UserChecks As clsUserChecks
        Dim Extension As String

        ' Non-xml files are ignored here. Unlike the dialog path, a missing file, a load failure
        ' or a duplicate ends the whole drop at once. Files after it are not processed, and
        ' the list is refreshed before leaving.
        For i As Integer = 0 To Files.Count - 1 Step +1
            ' Only ".xml" files are handled, using the same extension test as DragEnter, so XML
            ' files in a mixed drop are still considered.
            Extension = IO.Path.GetExtension(files(i)).Trim.ToLower
            Select Case Extension
                Case ".xml"
                    ' Unlike the dialog path, the dropped path is used without trimming.
                    If IO.File.Exists(Files(i)) = False Then
                        RefreshList()
                        Exit Sub
                    End If
                    UserChecks = New clsUserChecks
                    If UserChecks.LoadFromXML(Files(i)) = False Then
                        RefreshList()
                        Exit Sub
                    End If

                    ' Prüfen, ob Prüfung bereits hinzugefügt
                    For Each UserCheck1 As clsUserCheck In _UserChecks
                        For Each UserCheck2 As clsUserCheck In UserChecks.UserChecks
                            If UserCheck1.FileName.Trim.ToLower = UserCheck2.FileName.Trim.ToLower Then
                                RefreshList()
                                Exit Sub
                            End If
                        Next
                    Next

                    ' Prüfung hinzufügen

                    For Each UserCheck As clsUserCheck In UserChecks.UserChecks
                        _UserChecks.Add(UserCheck)
                    Next

            End Select
        Next

        ' Reached only when every XML file in the drop was added without hitting an early exit.
        RefreshList()
    End Sub
End Class
End Namespace
