' Shows and edits the pictures, distribution maps or protection maps of one species as a stack of
' ctlReferenzEditBild child controls inside PanelBilder. The host sets Application,
' ReferenzEditor, ID_ImageType, for maps also ID_Bundesland, and passes the species to
' SetNewArtNode, then calls RefreshData. RefreshData fetches the rows through the editor, works
' out edit rights and rebuilds the children. Each child reports a save or delete back to SaveData
' or DeleteData, which write through the editor and rebuild the panel. Two header buttons on Root
' publish or discard the pending image changes through CommitData and CancelData, and
' RefreshButtons is raised after every rebuild.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace DevEx
    Public Class ctlReferenzEditArtDataBilder
        Inherits ctlBase

#Region "Konstanten"
        Private Const cRegistryName = "Forms.ctlReferenzEditArtDataInfo"
        ''' <summary>
        ''' Base for web image addresses when a file name is not a local file; BasisURL appends the
        ''' image type and a slash, and RefreshData adds "thumbs/t_" for thumbnails.
        ''' </summary>
        Private Const cBasisURLKarten = "https://images.species-portal.example/images/"
#End Region

#Region "Manifeste Membervariablen"
        Private _App As clsApplication
        Private _RefEditor As clsReferenzEditor = Nothing
        ''' <summary>
        ''' Species whose images are shown; it is only replaced through SetNewArtNode and may be
        ''' Nothing, in which case everything is read-only.
        ''' </summary>
        Private _ArtNode As clsArtNodeData = Nothing
#End Region

#Region "Konstanten"
        ''' <summary>
        ''' These strings are both the button identifiers passed to Kopfschaltflaechen and the keys
        ''' matched in Root_CustomButtonClick and Sinnbild, so changing one changes all three uses.
        ''' </summary>
        Private Const cKnopf_Commit As String = "Veroeffentlichen"
        Private Const cKnopf_Cancel As String = "Verwerfen"
#End Region

#Region "Events"
        ''' <summary>
        ''' Raised from the Finally block of RefreshData, so listeners hear about every rebuild,
        ''' including failed ones and the early return on a missing data set.
        ''' </summary>
        Public Event RefreshButtons()
#End Region

#Region "Gekapselte Membervariablen"
        ''' <summary>
        ''' Chooses which images are loaded, which edit checks apply, how titles and the filter in
        ''' CommitData/CancelData are built, and whether several images are allowed.
        ''' </summary>
        <Browsable(False)>
        Public Property ID_ImageType() As clsEnums.eReferenzArtImageType = clsEnums.eReferenzArtImageType.Verbreitung
        ''' <summary>
        ''' Only used by the two map types; for Bild, RefreshData ignores it and always asks for
        ''' VerwaltungsGebietNichtBeachten.
        ''' </summary>
        <Browsable(False)>
        Public Property ID_Bundesland() As eBundeslaender = eBundeslaender.VerwaltungsGebietNichtBeachten
#End Region

#Region "Konstruktor"
        Public Sub New()
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Only the buttons are created here; their icons are set later in InitControl, because
            ' the resource files are reached through Application, which is not yet known.
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungen veröffentlichen", cKnopf_Commit)
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungen zurücksetzen", cKnopf_Cancel)

        End Sub
#End Region

#Region "Lokale Eigenschaften"
        Private ReadOnly Property BasisURL As String
            Get
                ' For example, with a row file name "a.jpg" RefreshData builds cBasisURLKarten &
                ' type & "/a.jpg" for the large image and cBasisURLKarten & type &
                ' "/thumbs/t_a.jpg" for the thumbnail.
                Return cBasisURLKarten & ID_ImageType & "/"
            End Get
        End Property

        ''' <summary>
        ''' Only the Bild type returns True; the map types hold at most one add slot, and their sync
        ''' filter is additionally narrowed to ID_Bundesland.
        ''' </summary>
        Private ReadOnly Property IsAllowMultiImages As Boolean
            Get
                Select Case ID_ImageType
                    Case clsEnums.eReferenzArtImageType.Bild
                        Return True
                End Select

                Return False
            End Get
        End Property
#End Region

#Region "Gekapselte ReadOnly Eigenschaften"
        <Browsable(False)>
        Public ReadOnly Property ArtNode() As clsArtNodeData
            Get
                Return _ArtNode
            End Get
        End Property
#End Region

#Region "Gekapselte Eigenschaften"
        <Browsable(False)>
        Public Property Application() As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                ' A Nothing value is ignored, leaving the previous application and icons in place.
                If value Is Nothing Then Exit Property
                _App = value

                ' Setting Application is what gives the header buttons their icons; calling
                ' InitControl before that does nothing.
                InitControl()
            End Set
        End Property

        <Browsable(False)>
        Public Property ReferenzEditor() As clsReferenzEditor
            Get
                Return _RefEditor
            End Get
            Set(value As clsReferenzEditor)
                ' Must be set before RefreshData, SaveData, DeleteData, CommitData or CancelData
                ' run, since each calls into it directly.
                If value Is Nothing Then Exit Property

                _RefEditor = value
            End Set
        End Property
#End Region

#Region "InitControl"
        Public Sub InitControl()
            ' Without an application there are no resource files to take icons from, so the
            ' buttons stay without images.
            If _App Is Nothing Then Exit Sub

            With _App.NetObjects.RessourcenFiles
                Sinnbild(cKnopf_Commit) = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Ok)
                Sinnbild(cKnopf_Cancel) = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Abbrechen)
            End With
        End Sub
#End Region

#Region "Indizierte WriteOnly Eigenschaft Sinnbild"
        Private WriteOnly Property Sinnbild(Kennung As String) As Image
            Set(value As Image)
                ' An identifier with no matching header button is ignored silently.
                Dim Schaltfl = NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, Kennung)
                If Schaltfl Is Nothing Then Exit Property

                Schaltfl.ImageOptions.Image = value
            End Set
        End Property
#End Region

#Region "SetNewArtNode"
        ''' <summary>
        ''' Only stores the node; the panel still shows the previous species until RefreshData is
        ''' called.
        ''' </summary>
        Public Sub SetNewArtNode(NewArtNode As clsArtNodeData)
            _ArtNode = NewArtNode
        End Sub
#End Region

#Region "RefreshData"
        ''' <summary>
        ''' Returns True after a full rebuild and False when the editor supplies no data set; other
        ''' failures are rethrown wrapped in a German message.
        ''' </summary>
        Public Function RefreshData() As Boolean
            Dim tmpDataSet As DataSet = Nothing
            Dim tmpCTL As ctlReferenzEditBild
            Dim Index As Integer = 0
            Dim flgChanged As Boolean = False
            Dim flgCanEdit As Boolean = True

            Try

                ' Every branch starts with edit rights granted and withdraws them when there is no
                ' species, when the taxon is orphaned, when Arten_CanEdit refuses, or for map
                ' types when the federal state may not be edited.
                Select Case ID_ImageType
                    Case clsEnums.eReferenzArtImageType.Bild
                        tmpDataSet = ReferenzEditor.Arten_GetImageData(eBundeslaender.VerwaltungsGebietNichtBeachten, ID_ImageType)

                        If ArtNode Is Nothing Then
                            flgCanEdit = False
                        Else
                            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Taxon_verwaist Then flgCanEdit = False
                            If flgCanEdit = True Then flgCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                        End If

                    Case clsEnums.eReferenzArtImageType.Verbreitung
                        tmpDataSet = ReferenzEditor.Arten_GetImageData(ID_Bundesland, ID_ImageType)

                        If ArtNode Is Nothing Then
                            flgCanEdit = False
                        Else
                            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Taxon_verwaist Then flgCanEdit = False
                            If flgCanEdit = True Then flgCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                            If flgCanEdit = True Then flgCanEdit = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
                        End If

                    Case clsEnums.eReferenzArtImageType.Schutzkarte
                        tmpDataSet = ReferenzEditor.Arten_GetImageData(ID_Bundesland, ID_ImageType)

                        If ArtNode Is Nothing Then
                            flgCanEdit = False
                        Else
                            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Taxon_verwaist Then flgCanEdit = False
                            If flgCanEdit = True Then flgCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
                            If flgCanEdit = True Then flgCanEdit = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
                        End If

                End Select

                PanelBilder.SuspendLayout()
                ' The old children are removed before the Nothing check, so a missing data set
                ' leaves the panel empty and the header buttons and caption unchanged.
                KinderFreigeben(PanelBilder)

                If tmpDataSet Is Nothing Then Return False

                ' An empty entry for adding a new image is shown for Bild always, and for map
                ' types only while no map row exists yet.
                If tmpDataSet.Tables(0).Rows.Count = 0 Or IsAllowMultiImages Then
                    tmpCTL = New ctlReferenzEditBild
                    With tmpCTL
                        .Application = _App
                        .Dock = DockStyle.Top
                        .ImageFile = ""
                        .ImageURL_Big = ""
                        .ImageURL_Thumb = ""
                        ' ID 0 marks this entry as a new image when it comes back through
                        ' SaveData.
                        .ID_ArtenImage = 0
                        .Bemerkung = ""
                        .Copyright = ""
                        .IsReadOnly = Not flgCanEdit
                        .IsChanged = False
                        Select Case ID_ImageType
                            Case clsEnums.eReferenzArtImageType.Bild
                                .Title = "Neues Artenbild hinzufügen"
                            Case clsEnums.eReferenzArtImageType.Verbreitung
                                .Title = "Neue Karte zur Verbreitung hinzufügen (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                            Case clsEnums.eReferenzArtImageType.Schutzkarte
                                .Title = "Neue Karte zur Schutzstrategie hinzufügen (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                        End Select
                    End With

                    ' SaveData and DeleteData rebuild the whole panel, including the control that
                    ' raised the event.
                    AddHandler tmpCTL.SaveData, AddressOf SaveData
                    AddHandler tmpCTL.DeleteData, AddressOf DeleteData

                    PanelBilder.Controls.Add(tmpCTL)
                End If

                If tmpDataSet.Tables(0).Rows.Count > 0 Then
                    ' Titles count down from the row count; a row with an empty file name is
                    ' skipped without decrementing, so with three rows of which the first is empty
                    ' the titles are "Artenbild 3" and "Artenbild 2".
                    Index = tmpDataSet.Tables(0).Rows.Count

                    For Each Datensatz As DataRow In tmpDataSet.Tables(0).Rows
                        If (clsGlobalFunctions.NZ(Datensatz("FileName"), "").ToString.Trim = "") Then
                            Continue For
                        Else
                            tmpCTL = New ctlReferenzEditBild

                            With tmpCTL
                                .Application = _App
                                .Dock = DockStyle.Top
                                .ID_ArtenImage = clsGlobalFunctions.NZ(Datensatz("ID_ArtenImage"), 0)
                                ' A name that exists as a local file is shown from disk; anything
                                ' else is treated as a name below BasisURL.
                                If File.Exists(clsGlobalFunctions.NZ(Datensatz("FileName"), "")) Then
                                    .ImageFile = clsGlobalFunctions.NZ(Datensatz("FileName"), "")
                                Else
                                    .ImageURL_Thumb = BasisURL & "thumbs/t_" & clsGlobalFunctions.NZ(Datensatz("FileName"), "")
                                    .ImageURL_Big = BasisURL & clsGlobalFunctions.NZ(Datensatz("FileName"), "")
                                End If
                                .Bemerkung = clsGlobalFunctions.NZ(Datensatz("Bemerkungen"), "")
                                .Copyright = clsGlobalFunctions.NZ(Datensatz("Copyright"), "")
                                .IsReadOnly = Not flgCanEdit
                                ' A row whose Flag_Sync is 0 or null counts as an unpublished
                                ' change, and one such row is enough to set the notepad icon on
                                ' the caption.
                                .IsChanged = Not CBool(clsGlobalFunctions.NZ(Datensatz("Flag_Sync"), 0))
                                .RefreshImage()

                                If .IsChanged Then flgChanged = True

                                Select Case ID_ImageType
                                    Case clsEnums.eReferenzArtImageType.Bild
                                        .Title = "Artenbild " & Index
                                    Case clsEnums.eReferenzArtImageType.Verbreitung
                                        .Title = "Karte zur Verbreitung" & " (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                                    Case clsEnums.eReferenzArtImageType.Schutzkarte
                                        .Title = "Karte zur Schutzstrategie" & " (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                                End Select
                            End With

                            AddHandler tmpCTL.SaveData, AddressOf SaveData
                            AddHandler tmpCTL.DeleteData, AddressOf DeleteData

                            PanelBilder.Controls.Add(tmpCTL)

                            Index -= 1
                        End If

                    Next

                End If

                Select Case ID_ImageType
                    Case clsEnums.eReferenzArtImageType.Bild
                        Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Artenbilder)
                    Case clsEnums.eReferenzArtImageType.Schutzkarte
                        Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.SchutzkarteBundesland) & " (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                    Case clsEnums.eReferenzArtImageType.Verbreitung
                        Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.VerbreitungsKarteBundesland) & " (" & clsGlobalFunctions.GetBundeslandName(ID_Bundesland) & ")"
                End Select

                If flgChanged Then
                    Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Notizblock_aufgeklappt)
                Else
                    Root.CaptionImageOptions.Image = Nothing
                End If


                ' Both header buttons follow the same edit rights as the image entries.
                Kopfschaltflaechen.Freigeben(Root, cKnopf_Commit, flgCanEdit)
                Kopfschaltflaechen.Freigeben(Root, cKnopf_Cancel, flgCanEdit)

                Return True

            Catch ex As Exception
                Throw New Exception("Die Artenbilder konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)

            Finally
                ' ResumeLayout(True) balances the SuspendLayout above, including on the early
                ' return and on errors thrown after it.
                PanelBilder.ResumeLayout(True)

                RaiseEvent RefreshButtons()

            End Try
        End Function
#End Region

#Region "SaveData"
        Public Sub SaveData(ID_ArtenImage As Integer, ImageFile As String, Copyright As String, Bemerkung As String)
            ' The guards stop on no species, on ID_Art 0, on missing edit rights, or when
            ' Arten_SetItem fails to select the species for the store.
            If ArtNode Is Nothing Then Exit Sub
            If ArtNode.ID_Art = 0 Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub

            ' ID_ArtenImage is 0 for the empty add entry built in RefreshData and the row key
            ' otherwise; type and federal state come from this control's properties.
            ReferenzEditor.Arten_Image_Store(ID_ArtenImage, ID_ImageType, ID_Bundesland, ImageFile, Copyright, Bemerkung)

            RefreshData()
        End Sub
#End Region

#Region "DeleteData"
        Public Sub DeleteData(ID_ArtenImage As Integer)
            ' Unlike SaveData, there is no check for a missing species before asking
            ' Arten_CanEdit.
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

            If clsTaskDialog.ZeigeMeldung(Nothing, "Bild entfernen?", "Möchten Sie dieses Bild wirklich entfernen?", _App.Version.AppTitle,
                                          Windows.Forms.MessageBoxButtons.YesNo,
                                          Windows.Forms.MessageBoxIcon.Question,
                                          Windows.Forms.MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

            ' Deletes only after the user answered Yes, then rebuilds so the removed entry
            ' disappears.
            ReferenzEditor.Arten_Image_Delete(ID_ArtenImage)
            RefreshData()
        End Sub
#End Region

#Region "Events CustomButtonClick"
        Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
            ' KennungVon returns the identifier given at creation in the constructor, so only the
            ' two constants are handled and other buttons are ignored.
            Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_Commit
                    CommitData()

                Case cKnopf_Cancel
                    CancelData()

            End Select
        End Sub
#End Region

#Region "CommitData"
        Private Sub CommitData()
            Dim AL_SyncID As List(Of Integer)
            Dim SyncID As New List(Of Integer)

            Try
                ' A negative ID_Art is treated as a species that is not yet published, so its
                ' images cannot be published either.
                If ArtNode.ID_Art < 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.",
                                               _App.Version.AppTitle,
                                               Windows.Forms.MessageBoxButtons.OK,
                                               Windows.Forms.MessageBoxIcon.Exclamation,
                                               Windows.Forms.MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If clsGlobalFunctions.ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", clsGlobalFunctions.AKTaskDialogMainIcon.Frage, "Möchten Sie Ihre Änderungen jetzt veröffentlichen?",
                                                      Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                                      "", 150UI, "", Microsoft.Samples.TaskDialogIcon.Information) <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                ' Do_SetList must run first so that List_Table refers to the image table whose
                ' name and key field are used below.
                ReferenzEditor.Do_SetList(clsTables.eTables.MTB_Arten_Images, 0, 0)
                ' The filter holds ID_Art and ID_ImageType, and for the map types also
                ' ID_Bundesland, so only pending changes of the federal state shown are sent.
                AL_SyncID = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ImageType=" & ID_ImageType & If(IsAllowMultiImages, "", " AND ID_Bundesland=" & CInt(ID_Bundesland)))
                For iX = 0 To AL_SyncID.Count - 1
                    ' The returned IDs are copied one by one into a new list, which Do_SendData
                    ' receives instead of the original list.
                    SyncID.Add(AL_SyncID(iX))
                Next
                ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, SyncID, False)

                ' The rebuild after sending updates the Flag_Sync state and with it the caption
                ' icon.
                RefreshData()

            Catch ex As Exception
                UseWaitCursor = False
                Cursor = Cursors.Default
                ' The cursor is reset here before rethrowing, and again in Finally, which also
                ' ends the busy state begun under the same key.
                Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)

            Finally
                UseWaitCursor = False
                Cursor = Cursors.Default
                _App.BusyEnd("ReferenzCommitData")
            End Try
        End Sub
#End Region

#Region "CancelData"
        Private Sub CancelData()
            Dim AL_SyncID As List(Of Integer)
            Dim SyncID As New List(Of Integer)

            Try
                ' Uses the same guard, confirmation and ID filter as CommitData, but hands the IDs
                ' to Do_UpdateData instead of Do_SendData.
                If ArtNode.ID_Art < 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.",
                                               _App.Version.AppTitle,
                                               Windows.Forms.MessageBoxButtons.OK,
                                               Windows.Forms.MessageBoxIcon.Exclamation,
                                               Windows.Forms.MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen zurücksetzen?", "Möchten Sie Ihre Änderungen wirklich zurücksetzen?",
                                              _App.Version.AppTitle,
                                              Windows.Forms.MessageBoxButtons.YesNo,
                                              Windows.Forms.MessageBoxIcon.Question,
                                              Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub

                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCancelData")

                ReferenzEditor.Do_SetList(clsTables.eTables.MTB_Arten_Images, 0, 0)
                ' For a map type with state code 5 and image type Verbreitung the filter ends with
                ' " AND ID_Bundesland=5"; for Bild that part is left out.
                AL_SyncID = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ImageType=" & ID_ImageType & If(IsAllowMultiImages, "", " AND ID_Bundesland=" & CInt(ID_Bundesland)))
                For iX = 0 To AL_SyncID.Count - 1
                    SyncID.Add(AL_SyncID(iX))
                Next
                ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, SyncID, False)

                RefreshData()

            Catch ex As Exception
                UseWaitCursor = False
                Cursor = Cursors.Default
                Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)

            Finally
                UseWaitCursor = False
                Cursor = Cursors.Default
                _App.BusyEnd("ReferenzCancelData")
            End Try
        End Sub
#End Region

#Region "KinderFreigeben"
        Private Sub KinderFreigeben(Behaelter As Control, Optional EnkelBehalten As Boolean = False)
            ' The children are copied to an array first, because Clear empties the collection that
            ' would otherwise be needed to reach them for disposal; an empty container gives an
            ' empty array.
            Dim Kinder(Behaelter.Controls.Count - 1) As Control
            Behaelter.Controls.CopyTo(Kinder, 0)

            Behaelter.Controls.Clear()

            ' When EnkelBehalten is True, each child's own controls are removed first so disposing
            ' the child does not dispose them.
            If EnkelBehalten Then
                For Each Kind In Kinder
                    Kind.Controls.Clear()
                Next
            End If

            Dim tmpCODE As New Action(
                Sub()
                    For Each KIND In Kinder
                        KIND.Dispose()
                    Next
                End Sub)
            ' With a live handle, disposal is queued through BeginInvoke, so a child whose
            ' SaveData or DeleteData event started this rebuild finishes its handler before being
            ' disposed; otherwise the children are disposed at once.
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.BeginInvoke(tmpCODE)
            Else
                tmpCODE.Invoke()
            End If
        End Sub
#End Region

    End Class

End Namespace
