' A user control that lists the stored images of one taxon for a chosen image type, and for map
' types for one federal state. It builds one ctlReferenzEditBild child per image plus, where
' allowed, an empty child for adding a new image. Callers set Application (which loads the button
' icons) and ReferenzEditor, choose ID_ImageType and ID_Bundesland, pass the node through
' SetNewArtNode, and then call RefreshData. The children's SaveData and DeleteData events come
' back here, and each store or delete is followed by a full rebuild. The Commit and Cancel buttons
' collect the IDs of the matching image rows and either send them or overwrite them through the
' reference editor, then rebuild again.
Imports System.IO
Imports ComponentFactory.Krypton.Toolkit
Imports Microsoft.Samples
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor

Public Class ctlReferenzEditArtDataBilder

#Region "Private const Member"

    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataInfo"
    ''' <summary>
    ''' Base address used for images whose file name is not found on the local disk; BasisURL
    ''' appends the image type to it.
    ''' </summary>
    Private Const cBasisURLKarten As String = "https://images.species-portal.example/speciesimages/"

#End Region

#Region "Private Member"

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing

#End Region

    Public Event RefreshButtons()

#Region "Public Properties"

    ''' <summary>
    ''' Yields the base address, then the integer value of ID_ImageType, then a slash. For a row
    ''' with FileName "a.jpg", the thumbnail becomes BasisURL &amp; "thumbs/t_a.jpg" and the large
    ''' image becomes BasisURL &amp; "a.jpg".
    ''' </summary>
    Private ReadOnly Property BasisURL
        Get
            Return cBasisURLKarten & CInt(ID_ImageType) & "/"
        End Get
    End Property

    ''' <summary>
    ''' Only species images may hold several entries. For both map types an add slot appears only
    ''' while no row exists, and the commit and cancel filters include ID_Bundesland.
    ''' </summary>
    Private ReadOnly Property IsAllowMultiImages As Boolean
        Get
            Select Case ID_ImageType
                Case eReferenzArtImageType.Artenbilder

                    Return True

                Case Else

                    Return False

            End Select
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ID_ImageType As eReferenzArtImageType = eReferenzArtImageType.Verbreitung

    <System.ComponentModel.Browsable(False)>
    Public Property ID_Bundesland As eBundeslaender = eBundeslaender.NONE

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so the property cannot be cleared; every non-null assignment
            ' reloads the button icons.
            If value Is Nothing Then Exit Property

            _App = value
            InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            ' RefreshData, SaveData, DeleteData, CommitData and CancelData all call into this
            ' editor without checking it, so it must be assigned before any of them runs.
            If value Is Nothing Then Exit Property

            _RefEditor = value

        End Set
    End Property

#End Region

#Region "Init Control"

    Public Sub InitControl()

        ' Allows the designer or early callers to run this before Application is set; the
        ' Application setter runs it again once a value arrives.
        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.RessourcenFiles
            cmdCommit.Image = .GetImage(eIcons16.Add_green)
            cmdCancel.Image = .GetImage(eIcons16.StornierenRot)
        End With

    End Sub

#End Region

#Region "Refresh Control"

    ''' <summary>
    ''' Only stores the node; nothing is reloaded until RefreshData is called.
    ''' </summary>
    Public Sub SetNewArtNode(ByVal NewArtNode As clsArtNodeData)
        _ArtNode = NewArtNode
    End Sub

    ''' <summary>
    ''' Rebuilds the whole child list from the editor's data set. Returns False when the editor
    ''' gives no data set, leaving the panel empty, and True after a full rebuild. Errors are
    ''' wrapped in a new exception, and the Finally block still resumes layout and raises
    ''' RefreshButtons.
    ''' </summary>
    Public Function RefreshData() As Boolean

        Dim tmpdata As DataSet = Nothing
        Dim tmpControl As ctlReferenzEditBild
        Dim tmpCount As Integer = 0
        Dim tmpFlagChanged As Boolean = False
        Dim tmpIsEditAllowed As Boolean = True

        Try

            '-- Daten laden
            Select Case ID_ImageType
                Case eReferenzArtImageType.Artenbilder

                    ' Species images are loaded without a state. Editing needs a node whose taxa
                    ' status is not TaxaUngueltig and which passes Arten_CanEdit.
                    tmpdata = ReferenzEditor.Arten_GetImageData(eBundeslaender.NONE, ID_ImageType)

                    '-- CanEdit
                    If ArtNode Is Nothing Then
                        tmpIsEditAllowed = False
                    Else
                        '-- können Daten für Art bearbeitet werden?
                        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then tmpIsEditAllowed = False
                        ' Each later check runs only while the earlier ones still allow editing,
                        ' so Arten_CanEdit is not asked for an invalid taxon.
                        If tmpIsEditAllowed = True Then tmpIsEditAllowed = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                    End If


                Case eReferenzArtImageType.Verbreitung

                    ' Map types load per state and add the Arten_CanEditBundesland check as a
                    ' third condition.
                    tmpdata = ReferenzEditor.Arten_GetImageData(ID_Bundesland, ID_ImageType)

                    '-- CanEdit
                    If ArtNode Is Nothing Then
                        tmpIsEditAllowed = False
                    Else
                        '-- können Daten für Art bearbeitet werden?
                        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then tmpIsEditAllowed = False
                        If tmpIsEditAllowed = True Then tmpIsEditAllowed = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                        If tmpIsEditAllowed = True Then tmpIsEditAllowed = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
                    End If

                Case eReferenzArtImageType.Schutzstrategie

                    tmpdata = ReferenzEditor.Arten_GetImageData(ID_Bundesland, ID_ImageType)

                    '-- CanEdit
                    If ArtNode Is Nothing Then
                        tmpIsEditAllowed = False
                    Else
                        '-- können Daten für Art bearbeitet werden?
                        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then tmpIsEditAllowed = False
                        If tmpIsEditAllowed = True Then tmpIsEditAllowed = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                        If tmpIsEditAllowed = True Then tmpIsEditAllowed = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
                    End If

            End Select

            '-- Controls entladen
            PanelBilder.SuspendLayout()
            ' Copies the old children before Clear so they can still be disposed afterwards; with
            ' no children this makes an empty array.
            Dim tmpOldControls(PanelBilder.Controls.Count - 1) As Control
            PanelBilder.Controls.CopyTo(tmpOldControls, 0)
            PanelBilder.Controls.Clear()
            ' Disposal is deferred, because RefreshData also runs from a child's own SaveData or
            ' DeleteData event.
            Dim tmpDisposeOld As New Action(Sub()
                                                For Each tmpOldControl As Control In tmpOldControls
                                                    tmpOldControl.Dispose()
                                                Next
                                            End Sub)
            ' Without a window handle there is no message loop to post to, so the old children are
            ' disposed at once.
            If Me.IsHandleCreated Then Me.BeginInvoke(tmpDisposeOld) Else tmpDisposeOld.Invoke()
            ' Returning here still runs the Finally block, so layout resumes and RefreshButtons is
            ' raised.
            If tmpdata Is Nothing Then Return False

            '-- neues Element für neue Bilder erstellen
            If tmpdata.Tables(0).Rows.Count = 0 Or IsAllowMultiImages = True Then
                ' Add slot rule, for example: a map type with one stored row gets no add slot,
                ' while species images with three rows get the add slot plus three image children.
                tmpControl = New ctlReferenzEditBild
                With tmpControl
                    .Application = _App
                    .Dock = DockStyle.Top
                    .ImageFile = ""
                    .ImageURL_Big = ""
                    .ImageURL_Thumb = ""
                    ' ID 0 is the value this empty entry passes back through SaveData when the
                    ' user stores a new image.
                    .ID_ArtenImage = 0
                    .Bemerkung = ""
                    .Copyright = ""
                    ' The add slot follows the same permission as the stored images, so a
                    ' read-only taxon or state shows no usable add entry.
                    .IsReadOnly = Not tmpIsEditAllowed
                    .IsChanged = False

                    Select Case ID_ImageType
                        Case eReferenzArtImageType.Artenbilder

                            .Title = "Neues Artenbild hinzufügen"

                        Case eReferenzArtImageType.Verbreitung

                            .Title = "Neue Karte zur Verbreitung hinzufügen (" & GetBundeslandName(ID_Bundesland) & ")"

                        Case eReferenzArtImageType.Schutzstrategie

                            .Title = "Neue Karte zur Schutzstrategie hinzufügen (" & GetBundeslandName(ID_Bundesland) & ")"

                    End Select

                End With

                ' Children report straight to this control's SaveData and DeleteData, so those
                ' signatures must match the child's events.
                AddHandler tmpControl.SaveData, AddressOf SaveData
                AddHandler tmpControl.DeleteData, AddressOf DeleteData

                PanelBilder.Controls.Add(tmpControl)
            End If

            '-- Bilder erstellen
            If tmpdata.Tables(0).Rows.Count > 0 Then
                ' Counts down from the row total, so three rows are titled Artenbild 3, 2 and 1 in
                ' row order. Rows skipped for an empty file name do not use up a number, so with
                ' one blank row the titles stop at 2.
                tmpCount = tmpdata.Tables(0).Rows.Count

                For Each tmprow As DataRow In tmpdata.Tables(0).Rows

                    ' Rows without a file name produce no child at all.
                    If NZ(tmprow("FileName"), "").ToString.Trim = "" Then Continue For

                    tmpControl = New ctlReferenzEditBild
                    With tmpControl
                        .Application = _App
                        .Dock = DockStyle.Top
                        .ID_ArtenImage = NZ(tmprow("ID_ArtenImage"), 0)

                        ' A file found on the local disk is shown from disk; otherwise both the
                        ' thumbnail and the large image are built from the stored file name and
                        ' BasisURL.
                        If File.Exists(NZ(tmprow("FileName"), "")) = True Then
                            .ImageFile = NZ(tmprow("FileName"), "")
                        Else
                            .ImageURL_Thumb = BasisURL & "thumbs/t_" & NZ(tmprow("FileName"), "")
                            .ImageURL_Big = BasisURL & NZ(tmprow("FileName"), "")
                        End If

                        .Bemerkung = NZ(tmprow("Bemerkungen"), "")
                        .Copyright = NZ(tmprow("Copyright"), "")
                        .IsReadOnly = Not tmpIsEditAllowed
                        ' A Flag_Sync of 0, or a null value, marks the row as changed and not yet
                        ' published; any nonzero value marks it as synced.
                        .IsChanged = Not CBool(NZ(tmprow("Flag_Sync"), 0))
                        ' Called after the file or URLs and the other fields are set, so the image
                        ' is loaded from the final values.
                        .RefreshImage()

                        ' One unsynced row is enough to show the pending-changes icon in the
                        ' header.
                        If .IsChanged = True Then tmpFlagChanged = True

                        Select Case ID_ImageType
                            Case eReferenzArtImageType.Artenbilder

                                .Title = "Artenbild " & tmpCount

                            Case eReferenzArtImageType.Verbreitung

                                .Title = "Karte zur Verbreitung (" & GetBundeslandName(ID_Bundesland) & ")"

                            Case eReferenzArtImageType.Schutzstrategie

                                .Title = "Karte zur Schutzstrategie (" & GetBundeslandName(ID_Bundesland) & ")"

                        End Select

                    End With

                    AddHandler tmpControl.SaveData, AddressOf SaveData
                    AddHandler tmpControl.DeleteData, AddressOf DeleteData

                    PanelBilder.Controls.Add(tmpControl)

                    tmpCount -= 1

                Next

            End If

            '-- PanelMain
            Select Case ID_ImageType
                Case eReferenzArtImageType.Artenbilder

                    Header.Text = "Artenbilder"

                Case eReferenzArtImageType.Schutzstrategie

                    Header.Text = clsEnums.GetEnumDescription(eReferenzArtEditMode.Bundesland_Schutzstrategie) & " (" & GetBundeslandName(ID_Bundesland) & ")"

                Case eReferenzArtImageType.Verbreitung

                    Header.Text = clsEnums.GetEnumDescription(eReferenzArtEditMode.Bundesland_Verbreitung) & " (" & GetBundeslandName(ID_Bundesland) & ")"

            End Select

            If tmpFlagChanged = True Then
                ' The header icon flags that at least one shown row still carries local changes.
                Header.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Startersetzung)
            Else
                Header.Values.Image = Nothing
            End If


            ' Commit and Cancel follow the edit permission, not whether anything changed.
            If tmpIsEditAllowed = True Then
                cmdCancel.Enabled = ButtonEnabled.True
                cmdCommit.Enabled = ButtonEnabled.True

            Else
                cmdCancel.Enabled = ButtonEnabled.False
                cmdCommit.Enabled = ButtonEnabled.False
            End If


            Return True

        Catch ex As Exception

            ' Keeps the original error as the inner exception.
            Throw New Exception("Die Artenbilder konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)

        Finally

            PanelBilder.ResumeLayout()
            ' Raised on every exit, including a False return and a failure, so listeners can
            ' update their buttons each time.
            RaiseEvent RefreshButtons()

        End Try

    End Function

#End Region

#Region "Save and Delete Data"

    ''' <summary>
    ''' Runs when a child saves. The node must exist and have a nonzero ID_Art, pass Arten_CanEdit,
    ''' and be selected through Arten_SetItem; otherwise the save is dropped without a message. The
    ''' store uses the control's current type and state, then everything is rebuilt.
    ''' </summary>
    Public Sub SaveData(ByVal ID_ArtenImage As Integer, ByVal ImageFile As String, ByVal Copyright As String, ByVal Bemerkung As String)

        If ArtNode Is Nothing Then Exit Sub
        If ArtNode.ID_Art = 0 Then Exit Sub ' keine Daten vorhanden
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
        If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Exit Sub

        ReferenzEditor.Arten_Image_Store(ID_ArtenImage, ID_ImageType, ID_Bundesland, ImageFile, Copyright, Bemerkung)
        RefreshData()

    End Sub

    ''' <summary>
    ''' Runs when a child deletes. Only Arten_CanEdit and a Yes answer to the confirmation are
    ''' needed before the row is removed and the list rebuilt.
    ''' </summary>
    Public Sub DeleteData(ByVal ID_ArtenImage As Integer)

        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub

        If Not MessageBox.Show("Möchten Sie dieses Bild wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub

        ReferenzEditor.Arten_Image_Delete(ID_ArtenImage)
        RefreshData()

    End Sub

#End Region

#Region "Data Store"

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        CancelData()
    End Sub

    Private Sub cmdCommit_Click(sender As Object, e As EventArgs) Handles cmdCommit.Click
        CommitData()
    End Sub

    ''' <summary>
    ''' Publishes the local changes for the shown type, and for map types the shown state, then
    ''' rebuilds so the synced flags and header icon update.
    ''' </summary>
    Private Sub CommitData()

        Dim tmpCommitResult As AKTaskDialogCommonButtons
        Dim tmp_SyncID_Values As List(Of Integer)
        Dim tmpList_SyncTypeID As New List(Of Integer)

        Try

            ' A negative ID_Art marks a taxon that is not yet published, so its images cannot be
            ' sent.
            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            tmpCommitResult = ShowTaskDialog2(_App.System.MainWindow,
            "MultiBaseCS", "Änderungen veröffentlichen?",
            AKTaskDialogMainIcon.Information,
            "Möchten Sie Ihre Änderungen jetzt veröffentlichen?",
            TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 150, "", TaskDialogIcon.Information)

            ' Any answer other than Yes, including closing the dialog, leaves the data untouched.
            If Not tmpCommitResult = AKTaskDialogCommonButtons.Yes Then Exit Sub

            '-- Start
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' The busy key must match the BusyEnd call in Finally.
            _App.BusyStart("ReferenzCommitData")

            '-- Werte zusammenstellen
            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenImages, 0, 0)

            '-- Liste erstellen
            tmp_SyncID_Values = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ImageType=" & CInt(ID_ImageType) & If(IsAllowMultiImages, "", " AND ID_Bundesland=" & CInt(ID_Bundesland)))
            ' Map types are filtered by the shown state, so other states' entries are not sent.
            For i As Integer = 0 To tmp_SyncID_Values.Count - 1
                ' The IDs come from a filter on ID_Art and ID_ImageType. Species images get no
                ' ID_Bundesland clause, so their rows for every state are included. The IDs are
                ' copied into the list that Do_SendData receives.
                tmpList_SyncTypeID.Add(tmp_SyncID_Values(i))
            Next

            '-- jetzt als Update/Insert schicken
            ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, tmpList_SyncTypeID, False)

            '-- Datensätze aktualisieren
            RefreshData()

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            ' The cursor is reset both here and in Finally, so it is restored before the wrapped
            ' exception leaves.
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)

        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ' Ends the busy state on every path, matching the key used at start.
            _App.BusyEnd("ReferenzCommitData")

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the shown type's local image rows through Do_UpdateData, using the same ID
    ''' selection that CommitData uses.
    ''' </summary>
    Private Sub CancelData()

        Dim tmp_SyncID_Values As List(Of Integer)
        Dim tmpList_SyncTypeID As New List(Of Integer)
        Dim tmpCommitResult As System.Windows.Forms.DialogResult

        Try

            '-- Zur IDEE:
            '      Dies Sub (CancelData) dient der Wiederherstellungdes Stand der Daten vor der 
            '      Aktualisierung via SyncTool. Deshalb wird hier Do_UpdateData aufgerufen, da nur hier das prozedurachse
            '      UPDATE hintereibander geschaltet wurde. 

            If ArtNode.ID_Art < 0 Then
                ' Same rule as for commit: a negative ID_Art blocks the reset.
                MessageBox.Show("Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            tmpCommitResult = MessageBox.Show("Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Only an explicit Yes continues.
            If Not tmpCommitResult = DialogResult.Yes Then Exit Sub

            '-- Start
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")

            '-- Werte zusammenstellen
            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenImages, 0, 0)

            '-- Liste erstellen
            tmp_SyncID_Values = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ImageType=" & CInt(ID_ImageType) & If(IsAllowMultiImages, "", " AND ID_Bundesland=" & CInt(ID_Bundesland)))
            ' The filter matches CommitData exactly, so a reset covers the same rows a commit
            ' would have sent.
            For i As Integer = 0 To tmp_SyncID_Values.Count - 1
                tmpList_SyncTypeID.Add(tmp_SyncID_Values(i))
            Next

            '-- Daten überschreiben
            ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, tmpList_SyncTypeID, False)

            ' Rebuilds so the overwritten rows and their sync flags show up.
            RefreshData()

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)

        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ' Ends the busy state under the same key used by BusyStart in this method.
            _App.BusyEnd("ReferenzCancelData")

        End Try

    End Sub

#End Region

End Class
