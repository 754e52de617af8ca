' A user control that shows and edits the code and name fields of one species record in the
' ArtData table, going through a reference editor object. The caller sets Application, which loads
' the store icon, and ReferenzEditor, then calls SetNewArtNode and RefreshData. RefreshData reads
' the values and decides whether the fields can be edited, and Store writes the text box values
' back, persisting them only when the editor reports changes. Store also runs when the control or
' any field loses focus, when the button is clicked and before the species is switched, so edits
' are committed without an explicit save. The EU nomen field's button fills in a GUID looked up by
' scientific name through a REST client that is created on first use.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Grouping

Public Class ctlReferenzEditArtData

    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtData"

#Region "Declarations"

    ''' <summary>
    ''' Set only through the Application property; InitControl, the header icon in RefreshData, the
    ''' REST client and the failure message box all read it.
    ''' </summary>
    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Created on the first EU nomen lookup, not when the control is built.
    ''' </summary>
    Private _REST_EUNomen As clsREST_EUNomen = Nothing

    ''' <summary>
    ''' Raised only after a successful save started by the store button.
    ''' </summary>
    Public Event DataStored()
    ''' <summary>
    ''' Raised after every Store call that actually persisted changes, and again by the store button
    ''' handler.
    ''' </summary>
    Public Event RefreshButtons()

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' While True, Store returns success without writing anything, so switching species or losing
    ''' focus neither saves nor prompts.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property CancelSave As Boolean = False

    <System.ComponentModel.Browsable(False)>
    Private ReadOnly Property REST_EUNomen As clsREST_EUNomen
        Get
            If _REST_EUNomen Is Nothing Then
                ' Built with the current _App, so Application must be set before the first EU
                ' nomen lookup.
                _REST_EUNomen = New clsREST_EUNomen(_App)
            End If
            Return _REST_EUNomen
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' Runs before the null check, so even assigning Nothing turns this global Syncfusion
            ' warning off.
            Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False
            ' Nothing is ignored: the previous application stays and InitControl is not run again.
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
        Get
            Return _App
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Set(ByVal value As clsReferenzEditor)
            ' Nothing is ignored, so the editor cannot be cleared through this property.
            If value Is Nothing Then Exit Property
            _RefEditor = value
        End Set
        Get
            Return _RefEditor
        End Get
    End Property

#End Region

#Region "Methoden"

    Private Sub InitControl()
        cmdStore.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AddSave)
    End Sub


    Public Function SetNewArtNode(NewArtNode As clsArtNodeData) As Boolean
        ' Saves the pending edits of the old species before the node is replaced. Store's result
        ' is ignored and the display is not reloaded, so the caller must call RefreshData.
        Store()
        _ArtNode = NewArtNode
        Return True
    End Function

    Public Function RefreshData() As Boolean
        Dim img As Image = Nothing

        ' The read-only state is refreshed first, even when the checks below then clear the fields
        ' and return False.
        RefreshButtonsIntern()

        If ReferenzEditor Is Nothing Then
            ClearData()
            Return False
        End If

        If ArtNode Is Nothing Then
            ClearData()
            Return False
        End If

        ' A species ID of 0 is handled like a missing node; the fields are emptied so that no
        ' values from the previous species remain visible.
        If ArtNode.ID_Art = 0 Then
            ClearData()
            Return False
        End If

        ' Arten_SetItem selects the record that the following Arten_GetValue calls read from.
        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then
            ClearData()
            Return False
        End If

        ' Store writes back to the same column names, so this list and the one in Store must stay
        ' in step.
        txtBFN_Code.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "BFN_Code", Enums.eBundeslaender.Uninitialized)
        txtCodeEU.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Code_EU", Enums.eBundeslaender.Uninitialized)
        txtEuring.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Euring", Enums.eBundeslaender.Uninitialized)
        txtRefID.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "RefID", Enums.eBundeslaender.Uninitialized)
        txtEUNomen.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "EUNomen", Enums.eBundeslaender.Uninitialized)
        txtSysCode.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "SysCode", Enums.eBundeslaender.Uninitialized)
        txtSysCodeWeltweit.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "wwSysCode", Enums.eBundeslaender.Uninitialized)
        txtArtEnglish.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_English", Enums.eBundeslaender.Uninitialized)
        txtArtGerman.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_German", Enums.eBundeslaender.Uninitialized)
        txtArtSpanish.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Spanish", Enums.eBundeslaender.Uninitialized)
        txtArtFrench.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_French", Enums.eBundeslaender.Uninitialized)
        txtArtBirdBase.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_BirdBase", Enums.eBundeslaender.Uninitialized)
        txtArtBirdBaseKuerzel.Value = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Kuerzel_BirdBase", Enums.eBundeslaender.Uninitialized)

        If ArtNode IsNot Nothing Then
            If ArtNode.ID_Art <> 0 Then
                ' Flag_Sync is compared as text; "0", "nein" or "False" show the globe icon, and
                ' any other value, including an empty one, leaves img as Nothing, which clears the
                ' header image.
                Select Case ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Flag_Sync", Enums.eBundeslaender.Uninitialized)
                    Case "0", "nein", "False"   ' Flag_Sync = false!
                        img = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Globe_User_New)
                    Case Else

                End Select
            End If
        End If
        Header.Values.Image = img

        Return True
    End Function

    Private Sub RefreshButtonsIntern()
        ' Defaults to False, so with no node every field stays read-only.
        Dim blnAllowWrite As Boolean = False

        ' Without an editor the fields and button keep whatever state they had before.
        If ReferenzEditor Is Nothing Then Exit Sub

        If Not ReferenzEditor.User_AllowEditArten Then
            blnAllowWrite = False
        Else
            ' Write permission depends both on the user's general right to edit species and on the
            ' specific node.
            If ArtNode IsNot Nothing Then blnAllowWrite = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        txtCodeEU.IsReadOnly = Not blnAllowWrite
        txtEuring.IsReadOnly = Not blnAllowWrite
        txtBFN_Code.IsReadOnly = Not blnAllowWrite
        txtRefID.IsReadOnly = Not blnAllowWrite
        txtEUNomen.IsReadOnly = Not blnAllowWrite
        txtSysCode.IsReadOnly = Not blnAllowWrite
        txtSysCodeWeltweit.IsReadOnly = Not blnAllowWrite
        txtArtEnglish.IsReadOnly = Not blnAllowWrite
        txtArtFrench.IsReadOnly = Not blnAllowWrite
        txtArtGerman.IsReadOnly = Not blnAllowWrite
        txtArtSpanish.IsReadOnly = Not blnAllowWrite
        txtArtBirdBase.IsReadOnly = Not blnAllowWrite
        txtArtBirdBaseKuerzel.IsReadOnly = Not blnAllowWrite

        If blnAllowWrite Then
            cmdStore.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdStore.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        ' The header text is the same whether or not the fields are writable.
        Header.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Data)
    End Sub

    ''' <summary>
    ''' Only the values are reset; the read-only flags and the header image are left as they are.
    ''' </summary>
    Private Sub ClearData()
        txtBFN_Code.Value = ""
        txtCodeEU.Value = ""
        txtEuring.Value = ""
        txtRefID.Value = ""
        txtEUNomen.Value = ""
        txtSysCode.Value = ""
        txtSysCodeWeltweit.Value = ""
        txtArtEnglish.Value = ""
        txtArtFrench.Value = ""
        txtArtGerman.Value = ""
        txtArtSpanish.Value = ""
        txtArtBirdBase.Value = ""
        txtArtBirdBaseKuerzel.Value = ""
    End Sub

    ''' <summary>
    ''' Returns True when there was nothing to do or the save succeeded, and False when there is no
    ''' node, the record cannot be selected or the store fails. The read-only and ID 0 cases count
    ''' as success, so the button shows no warning for them.
    ''' </summary>
    Public Function Store() As Boolean
        If CancelSave Then Return True ' so wenn "gerade eben" white gelöscht wurde, dann keine Rückfrage bei Artenwechsel!

        If ArtNode Is Nothing Then Return False
        If ArtNode.ID_Art = 0 Then Return True

        ' Checked before any value is set, so read-only species are not changed in the editor's
        ' buffer.
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return True

        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return False

        ' Every field is written unconditionally, and the editor's change tracking decides below
        ' whether anything differs.
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "BFN_Code", txtBFN_Code.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Code_EU", txtCodeEU.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Euring", txtEuring.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "RefID", txtRefID.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "EUNomen", txtEUNomen.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "SysCode", txtSysCode.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "wwSysCode", txtSysCodeWeltweit.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_English", txtArtEnglish.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_German", txtArtGerman.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Spanish", txtArtSpanish.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_French", txtArtFrench.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_BirdBase", txtArtBirdBase.Value, Enums.eBundeslaender.Uninitialized)
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtData, "Art_Kuerzel_BirdBase", txtArtBirdBaseKuerzel.Value, Enums.eBundeslaender.Uninitialized)

        ' Without changes nothing is stored, so the frequent focus-loss calls do not cause writes.
        If Not ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtData) Then Return True

        ' Second permission check after the values are set; unlike the first one, a refusal here
        ' is reported as a failure.
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return False

        If Not ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtData, Enums.eBundeslaender.Uninitialized) Then Return False

        ' Reloads the display from the stored record and lets the host update its buttons.
        RefreshData()
        RaiseEvent RefreshButtons()

        Return True
    End Function

#End Region

#Region "Behandlungsroutinen"

    Private Sub ctlReferenzEditArtData_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
        ' Saves when the whole control loses focus.
        Store()
    End Sub

    Private Sub cmdStore_Click(sender As Object, e As EventArgs) Handles cmdStore.Click
        ' On failure a warning titled with the application name is shown and the events below are
        ' skipped.
        If Not Store() Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Reloads again after Store, so a successful save refreshes the display twice and raises
        ' RefreshButtons twice.
        RefreshData()

        RaiseEvent DataStored()
        RaiseEvent RefreshButtons()
    End Sub

    Private Sub txtEUNomen_ButtonClick(Sender As Object) Handles txtEUNomen.ButtonClick
        Dim GUID As String = ""

        If ArtNode Is Nothing Then Exit Sub
        ' Without a scientific name no lookup is made.
        If ArtNode.Art_Wissenschaftlich.Trim() = "" Then Exit Sub

        ' The GUID only goes into the text box; it is saved on the next Store, for example when
        ' the field loses focus.
        GUID = REST_EUNomen.GetGUID(ArtNode.Art_Wissenschaftlich)
        txtEUNomen.Value = GUID.Trim
    End Sub

    ''' <summary>
    ''' One handler covers all thirteen fields, so leaving any field commits it at once through
    ''' Store.
    ''' </summary>
    Private Sub txtArtBirdBase_LostFocus(sender As Object, e As EventArgs) Handles txtArtBirdBaseKuerzel.LostFocus, txtArtBirdBase.LostFocus, txtArtSpanish.LostFocus, txtArtFrench.LostFocus, txtArtEnglish.LostFocus, txtArtGerman.LostFocus, txtRefID.LostFocus, txtCodeEU.LostFocus, txtEuring.LostFocus, txtSysCodeWeltweit.LostFocus, txtBFN_Code.LostFocus, txtEUNomen.LostFocus, txtSysCode.LostFocus
        Store()
    End Sub

#End Region


End Class
