' A dialog for closing a reported missing species: when shown, it fills read-only fields from
' DataRecordMissingSpecies. The editor then picks an existing species through a list search and
' enters a comment. The caller must set Application, ReferenzEditor and DataRecordMissingSpecies
' before showing the form, because the Shown handler and Store read them directly. txtArt.Tag
' carries the chosen species ID from the search button to Store. CloseForm_OK is raised only after
' the server call succeeds, so a failed save leaves the dialog open.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.Grouping

Namespace Referenz
Public Class frmEditReferenzMissingSpecies
#Region " Declarations "
    Private Const cRegistryName As String = "Forms.frmEditReferenzMissingSpecies"
    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Row of the missing species report being handled; its ID_MissingSpecies column is what Store
    ''' passes to the server.
    ''' </summary>
    Private _DataRecordMissingSpecies As Record = Nothing

#End Region
#Region " Events "
    ''' <summary>
    ''' Raised only after Store returns True.
    ''' </summary>
    Event CloseForm_OK()
    ''' <summary>
    ''' Raised by the footer's cancel button without storing anything.
    ''' </summary>
    Event CloseForm_Cancel()

#End Region
#Region " Properties "
    <System.ComponentModel.Browsable(False)>
    Public Property DataRecordMissingSpecies As Record
        Get
            Return _DataRecordMissingSpecies
        End Get
        Set
            _DataRecordMissingSpecies = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, so the previously set application stays in place.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set
            _RefEditor = Value
        End Set
    End Property


#End Region
#Region " Standard "
    Private Sub frmEditReferenzMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Every text field gets the column value with an empty-string fallback from NZ, so an
        ' empty column shows as blank text.
        txtArtDeutsch.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("Art_Deutsch"), "")
        txtArtWissenschaftlich.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("Art_Wissenschaftlich"), "")
        txtAutor.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("Autor"), "")
        txtBemerkungen.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("Bemerkungen"), "")

        txtKategorie.Value = ""
        Dim strIDFK As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("ID_Kategorie"), "")
        ' The category name is looked up only for a numeric, non-zero ID. For example, "0" or ""
        ' leaves txtKategorie empty instead of querying MemoryData.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strIDFK) And strIDFK.Trim <> "0" Then
            txtKategorie.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, strIDFK, BaseClasses.clsEnums.eSprache.German)
        End If
        txtGruppe.Value = ""
        strIDFK = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("ID_Gruppe"), "")
        ' Same rule for the species group: for example, ID_Gruppe "12" is looked up in
        ' Artengruppen, while "0" leaves txtGruppe blank.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strIDFK) And strIDFK.Trim <> "0" Then
            txtGruppe.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, strIDFK, BaseClasses.clsEnums.eSprache.German)
        End If

        txtUserEMail.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("User_EMail"), "")
        txtUserName.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("User_Name"), "")
        txtUserTelefon.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("User_Telefon"), "")

        ' Caps the editor's closing comment at 255 characters.
        txtEditorBemerkung.MaxLength = 255

    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure with False. Only the two user-facing
    ''' checks and a failed server call show a message.
    ''' </summary>
    Private Function Store() As Boolean

        Dim intNewSpeciesID As Integer = 0

        ' Returns False without a message when the record has no numeric ID_MissingSpecies, so the
        ' OK button then appears to do nothing.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("ID_MissingSpecies"), "")) = False Then Return False
        If txtEditorBemerkung.Value.Trim = "" Then
            Call MessageBox.Show("Um die Artmeldung abzuschließen, geben Sie ein Kommentar zu dieser Artmeldung für den Melder an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Tag is set only by txtArt_ButtonClick; if no species was chosen, the ID stays 0 and the
        ' next check rejects the save.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Tag) Then intNewSpeciesID = CInt(txtArt.Tag)
        If intNewSpeciesID = 0 Then
            Call MessageBox.Show("Um die Artmeldung abzuschließen, geben Sie bitte eine Art an, welche in der Referenz vorhanden ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The ID converted here is the same value already checked as numeric above, so CInt gets a
        ' number.
        If ReferenzEditor.Server_CloseMissingSpecies(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRecordMissingSpecies.Item("ID_MissingSpecies"), "")), intNewSpeciesID, txtEditorBemerkung.Value) = False Then
            Call MessageBox.Show("Die Artmeldung konnte nicht abgeschlossen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True

    End Function


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        RaiseEvent CloseForm_Cancel()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On failure the form stays open so the user can correct the input.
        If Store() = False Then Exit Sub
        RaiseEvent CloseForm_OK()
    End Sub

    Private Sub txtArt_ButtonClick(Sender As Object) Handles txtArt.ButtonClick

        ' Disposed in the Finally block, which also runs on every Exit Sub below.
        Dim objfrmListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim strID_SelectedID As String = ""
        Try

        Cursor.Current = Cursors.WaitCursor
        _App.NetObjects.Functions.SetStyle_ListSearch(objfrmListSearch, _App)
        With objfrmListSearch
            .ExcludeSearchColumns.Clear()
            ' These ID and flag columns are left out of the text search.
            .ExcludeSearchColumns.Add("STDTableRow")
            .ExcludeSearchColumns.Add("ID_Gruppe")
            .ExcludeSearchColumns.Add("ID_Kategorie")
            .ExcludeSearchColumns.Add("Flag_Visible")
            .ExcludeSearchColumns.Add("ID_ArtenTyp")
            .Datatable = _RefEditor.Arten_GetDataTable_Artensuche(True, 0)
            .IndexColumn = "ID_Art"
            .HeaderTitle = "Art suchen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Art_Deutsch")
            .VisibleColumns.Add("Art_Wissenschaftlich_Autor")
            .VisibleColumns.Add("Synonyme")
            .VisibleColumns.Add("Art_Kuerzel")
            .MultiSelect = False
        End With
        Cursor.Current = Cursors.Default
        ' Cancelling, selecting nothing or getting a non-numeric selection each leave the current
        ' choice unchanged.
        If objfrmListSearch.ShowDialog <> DialogResult.OK Then Exit Sub
        If objfrmListSearch.SelectedValues.Count = 0 Then Exit Sub
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(objfrmListSearch.SelectedValue) = False Then Exit Sub

        ' The species ID is read from the selected row's ID_Art column, since IndexColumn is set
        ' to ID_Art.
        strID_SelectedID = objfrmListSearch.SelectedValue("ID_Art")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strID_SelectedID) Then
            ' The Tag keeps the ID as an Integer for Store. The visible text only shows it, e.g.
            ' "ID_Art: 123".
            txtArt.Tag = CInt(strID_SelectedID)
            txtArt.Value = "ID_Art: " & strID_SelectedID
        End If

        Finally
            objfrmListSearch.Dispose()
            objfrmListSearch = Nothing
        End Try

    End Sub

#End Region

End Class
End Namespace
