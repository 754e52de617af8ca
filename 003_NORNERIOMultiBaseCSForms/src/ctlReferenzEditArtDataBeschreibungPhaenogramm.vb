' A UserControl for viewing and editing the Phaenologie memo text of one clsArtNodeData for the
' selected ID_Bundesland, and for a non-Deutschland ID_Bundesland also its ID_Modus_Phaenologie
' mode. All reads and writes go through the shared clsReferenzEditor. Callers set Application
' (which fills the icons and the combo), then ReferenzEditor, then call SetNewArtNode and
' RefreshData. Store runs on focus loss, on the store button, after the HTML dialog and before a
' node switch. It raises RefreshButtons after a real write, and the host receives DataStored and
' ShowLogs.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.Tables
Imports Enums = NORNERIO.Standard.BaseClasses.Enums

Public Class ctlReferenzEditArtDataBeschreibungPhaenogramm

    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataBeschreibungPhaenogramm"

    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Deutschland is the default, so the control edits tblArtenMemos until a caller picks another
    ''' value.
    ''' </summary>
    Private _ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Deutschland
    <System.ComponentModel.Browsable(False)>
    Public Property ID_Bundesland() As Enums.eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            _ID_Bundesland = value
        End Set
    End Property
    ''' <summary>
    ''' When True, Store returns True at once and writes nothing, which also silences every
    ''' automatic save on focus loss.
    ''' </summary>
    Private _CancelSave As Boolean = False
    <System.ComponentModel.Browsable(False)>
    Public Property CancelSave() As Boolean
        Get
            Return _CancelSave
        End Get
        Set(value As Boolean)
            _CancelSave = value
        End Set
    End Property

    Public Event ShowLogs(ByVal Logs As System.Data.DataTable, ByVal Heading As String, ByVal NoDataText As String)
    Public Event DataStored()
    Public Event RefreshButtons()

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application stays, so InitControl only
            ' runs with a real application.
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
        End Set
    End Property

    ''' <summary>
    ''' Runs each time a non-Nothing Application is assigned; clearing the combo first keeps
    ''' repeated assignments from adding its three mode entries twice.
    ''' </summary>
    Private Sub InitControl()

        '-- Header
        cmdShowLogs.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.FileData)
        cmdStore.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Save)

        '-- Komboboxen füllen
        cboPhaenogramm.Clear()
        cboPhaenogramm.AddItem(CInt(eModusArtenMemoBundesland.NurDeutschland), GetEnumDescription(eModusArtenMemoBundesland.NurDeutschland), "", Nothing)
        cboPhaenogramm.AddItem(CInt(eModusArtenMemoBundesland.BundeslandNachDeutschland), GetEnumDescription(eModusArtenMemoBundesland.BundeslandNachDeutschland), "", Nothing)
        cboPhaenogramm.AddItem(CInt(eModusArtenMemoBundesland.NurBundesland), GetEnumDescription(eModusArtenMemoBundesland.NurBundesland), "", Nothing)


    End Sub

    ''' <summary>
    ''' Store runs before _ArtNode is replaced, so pending edits are written for the old node, not
    ''' the new one; the result is always True and the screen is not reloaded until RefreshData is
    ''' called.
    ''' </summary>
    Public Function SetNewArtNode(ByVal ArtNode As clsArtNodeData) As Boolean

        '-- gegebenenfalls vorhandene Daten speichern
        Store()

        _ArtNode = ArtNode

        Return True

    End Function

    ''' <summary>
    ''' Returns False without touching the controls if the editor or node is missing or
    ''' Arten_SetItem cannot select the node's ID_Art; otherwise it loads the text, sync icon and
    ''' mode and then updates enabling.
    ''' </summary>
    Public Function RefreshData() As Boolean

        Dim Mode As String = ""

        If ReferenzEditor Is Nothing Then
            Return False
        ElseIf ArtNode Is Nothing Then
            Return False
        ElseIf ReferenzEditor.Arten_SetItem(_ArtNode.ID_Art) = False Then
            Return False
        End If

        '-- Daten auslesen
        txtPhaenogramm.Text =
            ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland,
                                          "Phaenologie", ID_Bundesland)

        '-- Kein manueller Textblock, dann Sync-Image einblenden
        Select Case ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland,
                                          "Flag_Sync", ID_Bundesland)
            ' Only these three literal Flag_Sync values show the InfoFrame icon; any other value,
            ' including an empty one, clears the header image.
            Case "0", "nein", "False"

                Header.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.InfoFrame)

            Case Else

                Header.Values.Image = Nothing

        End Select


        ' For Deutschland the mode is fixed to NurDeutschland; otherwise the stored
        ' ID_Modus_Phaenologie is used, and a blank value becomes "0", so CInt yields 0 instead of
        ' failing on an empty string.
        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland
                cboPhaenogramm.Value = CInt(eModusArtenMemoBundesland.NurDeutschland)
            Case Else
                Mode =
                    ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland,
                                                  "ID_Modus_Phaenologie", ID_Bundesland)
                If Mode.Trim = "" Then Mode = "0"

                cboPhaenogramm.Value = CInt(Mode)
        End Select




        RefreshButtonsIntern()

        Return True

    End Function
    ''' <summary>
    ''' Each permission check runs only while the previous ones passed: a node with TaxaUngueltig
    ''' status, no Arten_CanEdit right, no right on this ID_Bundesland, or no right on the matching
    ''' table each leaves the control read-only.
    ''' </summary>
    Private Sub RefreshButtonsIntern()

        Dim BEnable As Boolean = True

        If ArtNode Is Nothing Then
            BEnable = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then BEnable = False
            If BEnable = True Then BEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
            If BEnable = True Then BEnable = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)

            If BEnable = True Then
                Select Case ID_Bundesland
                    Case Enums.eBundeslaender.Deutschland
                        BEnable = ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemos)
                    Case Else
                        BEnable = ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemosBundesland)
                End Select
            End If

        End If

        cmdEditBemerkung.Enabled = BEnable
        txtPhaenogramm.ReadOnly = Not BEnable
        If BEnable = True Then
            cmdStore.Enabled = ButtonEnabled.True
            cmdShowLogs.Enabled = ButtonEnabled.True
        Else
            cmdStore.Enabled = ButtonEnabled.False
            cmdShowLogs.Enabled = ButtonEnabled.False
        End If

        ' The mode combo stays disabled for Deutschland because RefreshData pins it there, and
        ' Store never writes it in that case.
        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland
                cboPhaenogramm.Enabled = False
            Case Else
                cboPhaenogramm.Enabled = BEnable
        End Select

        ' The header is rebuilt on every refresh, so a changed ID_Bundesland appears after the
        ' next RefreshData.
        Header.Text =
            GetEnumDescription(eReferenzArtEditMode.Phaenogramm) + " (" +
            clsGlobalFunctions.GetBundeslandName(ID_Bundesland) + ")"

    End Sub

    ''' <summary>
    ''' Only a missing node or a failed select, change check or store gives False. Being unable to
    ''' edit returns True so automatic calls and cmdStore_Click treat it as nothing to do rather
    ''' than as an error.
    ''' </summary>
    Public Function Store() As Boolean

        If CancelSave Then Return True

        If ArtNode Is Nothing Then Return False
        ' An ID_Art of 0 has no row to write to, so it counts as a successful no-op.
        If ArtNode.ID_Art = 0 Then Return True

        '-- Darf der Datensatz gespeichert werden ?
        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Return True
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return True
        If ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) = False Then Return True

        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland
                If ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemos) = False Then Return True
            Case Else
                If ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemosBundesland) = False Then Return True

        End Select

        ' The values are written into the editor's current item, so the node's ID_Art must be
        ' selected first or they would land on another species.
        If ReferenzEditor.Arten_SetItem(_ArtNode.ID_Art) = False Then Return False

        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland, "Phaenologie",
                                      txtPhaenogramm.Text, ID_Bundesland)
        ' The mode value is only written for a non-Deutschland ID_Bundesland, matching the
        ' disabled combo for Deutschland.
        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland
                '-- Do nothing
            Case Else
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland, "ID_Modus_Phaenologie",
                                          cboPhaenogramm.Value, ID_Bundesland)
        End Select


        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland

                '-- Keine Änderungen, dann nicht speichern
                If ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland) = False Then Return True
                If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return False
                If ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemos) = False Then Return False

                If ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland, ID_Bundesland) =
                    False Then Return False

            ' Unlike the Deutschland branch, this one checks the ID_Bundesland right again before
            ' Arten_Store, besides the edit right and the tblArtenMemosBundesland table right.
            Case Else

                '-- Keine Änderungen, dann nicht speichern
                If ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland) = _
                    False Then Return True
                If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return False
                If ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) = False Then Return False
                If ReferenzEditor.Arten_CanEditTable(clsTables.eTables.tblArtenMemosBundesland) = False Then Return False

                If ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland,
                                              ID_Bundesland) = False Then Return False

        End Select


        ' Raised only after Arten_Store succeeded; the no-change and permission exits above skip
        ' it.
        RaiseEvent RefreshButtons()

        Return True

    End Function


#Region "Eigene Ereignisse"

    ''' <summary>
    ''' Leaving the whole control saves the current edits, which adds to the saves done by the text
    ''' and combo focus handlers.
    ''' </summary>
    Private Sub ctlReferenzEditArtDataBeschreibung_LostFocus(sender As Object, e As EventArgs) _
        Handles MyBase.LostFocus

        Store()

    End Sub

    Private Sub cmdShowLogs_Click(sender As Object, e As EventArgs) Handles cmdShowLogs.Click

        Dim tblData As DataTable

        If _ArtNode Is Nothing Then Exit Sub

        ' Deutschland logs come from tblArtenMemos with 0 as the fifth argument, while other
        ' values read tblArtenMemosBundesland with the enum's integer value as that argument.
        Select Case ID_Bundesland
            Case Enums.eBundeslaender.Deutschland
                tblData = ReferenzEditor.Server_GetLogData("tblArtenMemos", "ID_Art", 0, 0, 0, _
                                                           _ArtNode.ID_Art)
            Case Else
                tblData =
                    ReferenzEditor.Server_GetLogData("tblArtenMemosBundesland", "ID_Art", 0, 0,
                                                     CInt(ID_Bundesland), _ArtNode.ID_Art)
        End Select


        ' The host shows the table; the third text is what it displays when tblData has no rows.
        RaiseEvent ShowLogs(tblData, "Änderungsprotokoll: " & _ArtNode.Art_Wissenschaftlich_Autor,
                            "Für diese Art sind noch keine Änderungen von Beschreibungsdaten vorhanden.")

    End Sub
    Private Sub cmdStore_Click(sender As Object, e As EventArgs) Handles cmdStore.Click

        ' A False from Store shows a message and skips the reload, so the edited values stay in
        ' the controls for another attempt.
        If Store() = False Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Reloading after a save brings back the stored text, the Flag_Sync icon and the mode
        ' before DataStored tells the host.
        RefreshData()
        RaiseEvent DataStored()

    End Sub

    Private Sub cmdEditBemerkung_Click(sender As Object, e As EventArgs) Handles cmdEditBemerkung.Click
        Dim dlg As New Components.Forms.frmEditHTML
        With dlg
            .HTMLText = txtPhaenogramm.Text
            ' Only OK copies the trimmed HTML back; Cancel keeps the old text.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtPhaenogramm.Text = .HTMLText.Trim
            End If
        End With
        ' Store runs even after Cancel, but then the text is unchanged and Arten_HasChanges stops
        ' it before anything is written.
        Call Store()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Both editors save as soon as they lose focus, so a mode change reaches the editor without
    ''' pressing the store button.
    ''' </summary>
    Private Sub Textfelder_LostFocus(sender As Object, e As EventArgs) _
        Handles txtPhaenogramm.LostFocus, cboPhaenogramm.LostFocus
        Call Store()
    End Sub

#End Region

End Class
