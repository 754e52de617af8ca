' A DevExpress control that shows and edits the reference fields of one species record through a
' clsReferenzEditor. The caller sets Application, which puts the icon on the save button, then
' ReferenzEditor, then the node via SetNewArtNode, and then calls RefreshData. RefreshData selects
' the record by ID_Art and copies each column listed in Felder, plus EUNomen, into the text boxes,
' locking them when editing is not allowed. Store runs the reverse path and persists only when the
' editor reports changes. It fires from the header save button and whenever the control or any
' text box loses focus.
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class ctlReferenzEditArtData
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtData"

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Creates the header button under the key cKnopf_Store; InitControl, RefreshButtonsIntern
        ' and the click handler all find it again by that key.
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Daten speichern", cKnopf_Store)
    End Sub

    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    Private _REST_EUNomen As clsREST_EUNomen = Nothing

    Private Const cKnopf_Store As String = "Speichern"


    ''' <summary>
    ''' When True, Store returns True at once without writing, which also silences every focus-loss
    ''' save.
    ''' </summary>
    <Browsable(False)> Public Property CancelSave As Boolean = False

    <Browsable(False)> Private ReadOnly Property REST_EUNomen As clsREST_EUNomen
        Get
            ' Created on first use with whatever _App holds at that moment, and kept afterwards.
            If _REST_EUNomen Is Nothing Then
                _REST_EUNomen = New clsREST_EUNomen(_App)
            End If

            Return _REST_EUNomen
        End Get
    End Property


    <Browsable(False)> Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property

    <Browsable(False)> Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so the previous application stays; each non-null assignment
            ' reruns InitControl.
            If value Is Nothing Then
                Exit Property
            End If

            _App = value
            Me.InitControl()
        End Set
    End Property

    <Browsable(False)> Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            If value Is Nothing Then
                Exit Property
            End If

            _RefEditor = value
        End Set
    End Property

    Private Sub InitControl()
        Dim ButtonStore As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfschaltflaechen.Knopf(Root, cKnopf_Store)

        ' If no header button exists under that key, the icon is simply not set.
        If ButtonStore Is Nothing Then Exit Sub

        ButtonStore.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.document_save)
    End Sub


    Public Function SetNewArtNode(NewArtNode As clsArtNodeData) As Boolean
        ' Only keeps the reference; the text boxes show the old values until RefreshData runs.
        _ArtNode = NewArtNode
        Return True
    End Function

    ''' <summary>
    ''' Pairs each text box with its column name in the species table. Loading, clearing, locking
    ''' and saving all iterate this list, so a field added here gets all four. EUNomen is handled
    ''' separately in each of them.
    ''' </summary>
    Private Function Felder() As List(Of KeyValuePair(Of EingabeText, String))
        Dim Result As New List(Of KeyValuePair(Of EingabeText, String))

        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtBFN_Code, "BFN_Code"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtCodeEU, "Code_EU"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtEuring, "Euring"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtRefID, "RefID"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtSysCode, "SysCode"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtSysCodeWeltweit, "wwSysCode"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtEnglish, "Art_English"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtGerman, "Art_German"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtSpanish, "Art_Spanish"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtFrench, "Art_French"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtBirdBase, "Art_BirdBase"))
        Result.Add(New KeyValuePair(Of EingabeText, String)(Me.txtArtBirdBaseKuerzel, "Art_Kuerzel_BirdBase"))

        Return Result
    End Function

    Public Function RefreshData() As Boolean
        Dim Icon As Image = Nothing

        ' Runs before the early exits, so the boxes are locked or unlocked even when there is no
        ' record to show.
        RefreshButtonsIntern()

        If Me.ReferenzEditor Is Nothing Then
            ClearData()
            Return False
        End If
        If Me.ArtNode Is Nothing Then
            ClearData()
            Return False
        End If

        ' An ID_Art of 0 counts as no record.
        If Me.ArtNode.ID_Art = 0 Then
            ClearData()
            Return False
        End If

        ' Makes the record current for the Feldwert reads below; if selection fails, the boxes are
        ' emptied instead.
        If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then
            ClearData()
            Return False
        End If

        For Each FldItm As KeyValuePair(Of EingabeText, String) In Me.Felder
            FldItm.Key.Value = Feldwert(FldItm.Value)
        Next
        txtEUNomen.Value = Feldwert("EUNomen")

        If Not Me.ArtNode Is Nothing Then
            If Me.ArtNode.ID_Art <> 0 Then
                ' Flag_Sync "0", "nein" or "False" gives the caption the apply icon. Any other
                ' value leaves Icon as Nothing, which clears an icon left from an earlier record.
                Select Case Feldwert("Flag_Sync")
                    Case "0", "nein", "False"
                        Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.dialog_apply)
                    Case Else
                End Select
            End If
        End If
        Root.CaptionImageOptions.Image = Icon

        Return True
    End Function

    Private Function Feldwert(Feldname As String) As String
        ' Reads from whichever record Arten_SetItem last selected.
        Return ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtenTabelle, Feldname)
    End Function

    Private Sub RefreshButtonsIntern()
        Dim CanEdit As Boolean = False

        ' Without an editor, nothing is locked or unlocked, so the boxes keep their previous
        ' read-only state.
        If Me.ReferenzEditor Is Nothing Then
            Exit Sub
        End If

        ' Editing needs both the user right and Arten_CanEdit on the node; with no node, CanEdit
        ' stays False.
        If Not Me.ReferenzEditor.User_AllowEditArten Then
            CanEdit = False
        Else
            If Not Me.ArtNode Is Nothing Then
                CanEdit = Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)
            End If
        End If

        For Each FldItm As KeyValuePair(Of EingabeText, String) In Me.Felder
            FldItm.Key.IsReadOnly = Not CanEdit
        Next
        txtEUNomen.IsReadOnly = Not CanEdit

        ' The save button is enabled exactly when the boxes are editable.
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Store, CanEdit)
        Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.ArtData)
    End Sub

    Private Sub ClearData()
        For Each FldItm As KeyValuePair(Of EingabeText, String) In Me.Felder
            FldItm.Key.Value = ""
        Next
        txtEUNomen.Value = ""
    End Sub

    Public Function Store() As Boolean
        ' Cases with nothing to save return True, so the save button shows no error. False comes
        ' only from a missing node, failed selection, a failed permission recheck or a failed
        ' store.
        If Me.CancelSave Then Return True

        If Me.ArtNode Is Nothing Then
            Return False
        End If
        If Me.ArtNode.ID_Art = 0 Then
            Return True
        End If

        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then
            Return True
        End If
        ' Selects this node's record so the following writes go to its row.
        If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then
            Return False
        End If

        For Each FldItm As KeyValuePair(Of EingabeText, String) In Me.Felder
            ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtenTabelle, FldItm.Value, FldItm.Key.Value)
        Next
        ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.ArtenTabelle, "EUNomen", txtEUNomen.Value)

        ' An unchanged record returns here, so the frequent focus-loss calls neither store nor
        ' refresh.
        If Not ReferenzEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.ArtenTabelle) Then Return True
        ' Permission is checked again right before persisting.
        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then Return False

        If Not ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.ArtenTabelle) Then Return False

        ' DataStored is not raised on this path; only the save button raises it.
        Me.RefreshData()
        RaiseEvent RefreshButtons()

        Return True
    End Function

    Public Event DataStored()

    Public Event RefreshButtons()

    Private Sub ctlReferenzEditArtData_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' The result is ignored here, so a failed save on focus loss shows no message.
        Me.Store()
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Store
                If Not Me.Store() Then
                    ' The message is shown only on the button path.
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' When Store persisted changes, it already called RefreshData, so this reloads a
                ' second time.
                Me.RefreshData()
                RaiseEvent DataStored()
                RaiseEvent RefreshButtons()
        End Select
    End Sub

    Private Sub txtEUNomen_ButtonClick(Sender As Object) Handles txtEUNomen.ButtonClick
        Dim GUID As String

        If Me.ArtNode Is Nothing Then Exit Sub

        ' A blank scientific name skips the lookup and leaves the EUNomen box unchanged.
        If Me.ArtNode.Art_Wissenschaftlich.Trim() = "" Then Exit Sub

        GUID = Me.REST_EUNomen.GetGUID(Me.ArtNode.Art_Wissenschaftlich)
        txtEUNomen.Value = GUID.Trim()
    End Sub

    ''' <summary>
    ''' Each listed box saves on its own focus loss, in addition to the control-level handler.
    ''' </summary>
    Private Sub Textfelder_LostFocus(sender As Object, e As EventArgs) Handles txtSysCode.LostFocus, txtSysCodeWeltweit.LostFocus, txtEuring.LostFocus, txtCodeEU.LostFocus, txtEUNomen.LostFocus, txtBFN_Code.LostFocus, txtRefID.LostFocus, txtArtGerman.LostFocus, txtArtEnglish.LostFocus, txtArtFrench.LostFocus, txtArtSpanish.LostFocus, txtArtBirdBase.LostFocus, txtArtBirdBaseKuerzel.LostFocus
        Me.Store()
    End Sub

End Class
End Namespace
