' Shows a dialog that creates a new taxon beneath a given parent node. Before showing it, the
' caller sets ReferenzEditor, ArtNodeParent, Application and the optional *_Init values. When the
' form is shown, the three list boxes are filled from the editor and the fields are reset from the
' init values. Arten_CanEdit on the parent decides whether the inputs and the OK button can be
' used. OK validates the input and calls Arten_AddNew; on success the new id is exposed through
' ID_Art_New and the form closes with DialogResult.OK.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmReferenzAddArt

    Private Const cRegistryName As String = "Forms.frmReferenzAddArt"

#Region "Membervariablen"

    Private _App As clsApplication

    Private _RefEditor As clsReferenzEditor = Nothing

    Private _ArtNodeParent As clsArtNodeData
    ''' <summary>
    ''' Stays 0 until SaveData gets a non-zero id from Arten_AddNew, so callers should read
    ''' ID_Art_New only after DialogResult.OK.
    ''' </summary>
    Private _ID_Art_New As Integer = 0

#End Region

#Region "Eigenschaften"

    Public Property Autor_Init As String = ""
    Public Property Art_Deutsch_Init As String = ""
    Public Property Art_Wissenschaftlich_Init As String = ""
    ''' <summary>
    ''' RefreshData writes these defaults into the inputs as strings, for example 140 becomes "140"
    ''' in txtArtenTyp.
    ''' </summary>
    Public Property ID_Artentyp_Init As Integer = 140
    Public Property ID_Secundum_Init As Integer = 0

    Public ReadOnly Property ID_Art_New As Integer
        Get
            Return _ID_Art_New
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from an Integer property yields 0, so non-numeric text such as "abc" reads
    ''' as 0. SaveData treats 0 as "no taxon type chosen".
    ''' </summary>
    Private ReadOnly Property ID_ArtenTyp As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtArtenTyp.Value) = False Then Return Nothing
            Return txtArtenTyp.Value
        End Get
    End Property

    Private ReadOnly Property ID_TaxaStatus As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtTaxaStatus.Value) = False Then Return Nothing
            Return txtTaxaStatus.Value
        End Get
    End Property

    Private ReadOnly Property ID_Secundum As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtSecundum.Value) = False Then Return Nothing
            Return txtSecundum.Value
        End Get
    End Property

    <Browsable(False)>
    Public Property ArtNodeParent As clsArtNodeData
        Get
            Return _ArtNodeParent
        End Get
        Set(value As clsArtNodeData)
            _ArtNodeParent = value
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored and the previous application is kept, because SaveData
            ' reads _App.Version.AppTitle for every message box.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            _RefEditor = value
        End Set
    End Property


#End Region

    Private Sub InitControl()
        FillCombos()
    End Sub

    ''' <summary>
    ''' Each of the three FilterTextBoxes is switched to list mode and bound to a table from the
    ''' editor. The second and third arguments name the display column and the id column. The shared
    ''' caption list is cleared before each use, so every box gets exactly one caption.
    ''' </summary>
    Public Sub FillCombos()

        Dim tmpCaptions As New List(Of String)
        Dim tmpAddEdit As Boolean = False

        With txtSecundum
            tmpCaptions.Clear()
            tmpCaptions.Add("Secundum")

            .Type = FilterTextBox.eType.List
            .OwnerForm = ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetSecundumData(), "Secundum", "ID_Secundum", tmpCaptions)
            .Refresh()
        End With

        With txtArtenTyp
            tmpCaptions.Clear()
            tmpCaptions.Add("Artentyp")

            .Type = FilterTextBox.eType.List
            .OwnerForm = ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp", "ID_Artentyp", tmpCaptions)
            .SortedColumn = "ID_Sort"
            .Refresh()
        End With

        ' Only users with extended edit rights get the taxa status list with tmpAddEdit set to
        ' True.
        If ReferenzEditor IsNot Nothing Then
            If ReferenzEditor.User_AllowEditArtenExtended = True Then tmpAddEdit = True
        End If

        With txtTaxaStatus
            tmpCaptions.Clear()
            tmpCaptions.Add("TaxaStatus")

            .Type = FilterTextBox.eType.List
            .OwnerForm = ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetTaxaStatusData(tmpAddEdit), "TaxaStatus", "ID_TaxaStatus", tmpCaptions)
            .SortedColumn = "ID_Sort"
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Returns False without touching any field when the editor or the parent is missing. Otherwise
    ''' the parent is shown as "name (type)", for example "Parus (Gattung)".
    ''' </summary>
    Public Function RefreshData() As Boolean
        If ReferenzEditor Is Nothing Then Return False
        If ArtNodeParent Is Nothing Then Return False

        txtParent.Value = ArtNodeParent.Art_Wissenschaftlich & " (" & ArtNodeParent.ArtenTyp & ")"

        txtArtWissenschaftlich.Value = Art_Wissenschaftlich_Init
        txtArtDeutsch.Value = Art_Deutsch_Init
        txtAutor.Value = Autor_Init

        ' The abbreviation always starts empty, and the taxa status starts at id 0.
        txtArtKuerzel.Value = ""
        txtArtenTyp.Value = CStr(ID_Artentyp_Init)
        txtSecundum.Value = CStr(ID_Secundum_Init)
        txtTaxaStatus.Value = CStr(0)

        RefreshButtons()

        Return True
    End Function

    ''' <summary>
    ''' Every input and the OK button follow the same Arten_CanEdit result for the parent node.
    ''' </summary>
    Private Sub RefreshButtons()
        If ArtNodeParent Is Nothing Then Exit Sub

        txtArtWissenschaftlich.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtArtDeutsch.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtAutor.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)

        txtArtKuerzel.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtArtenTyp.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtSecundum.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtTaxaStatus.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)

        FormFooter.OKButtonEnabled = ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)

        ' This must run after the general rights block, because it overrides the taxa status lock.
        ' Under a parent with ID_Art 0 the field is read-only even for users with edit rights.
        If ArtNodeParent.ID_Art = 0 Then
            txtTaxaStatus.IsReadOnly = True
        Else
            txtTaxaStatus.IsReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: rights, at least one name, duplicate confirmation, non-zero taxon type,
    ''' then insertion. The first failing check shows its message and returns False.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim tmpID_Art_New As Integer

        If ArtNodeParent Is Nothing Then Return Nothing

        If ReferenzEditor.Arten_CanEdit(ArtNodeParent, True) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung ein Taxon in diesem Knoten anzulegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        ' Both names must be blank after trimming to reject the input. A German or a scientific
        ' name alone is enough.
        If txtArtDeutsch.Value.Trim = "" And txtArtWissenschaftlich.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bezeichnung angegeben", "Bitte geben Sie eine Bezeichnung für das neue Taxon an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        If ReferenzEditor.Arten_Exists(txtArtDeutsch.Value, txtArtWissenschaftlich.Value) = True Then
            ' A duplicate does not block saving. Any answer other than Yes aborts, so closing the
            ' dialog also cancels.
            If clsTaskDialog.ZeigeMeldung(Nothing, "Taxon bereits vorhanden", "Es ist bereits ein Taxon mit dieser Bezeichnung vorhanden." & vbCrLf & vbCrLf & "Möchten Sie das neue Taxon trotzdem anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return False
        End If

        If ID_ArtenTyp = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Taxon-Typ angegeben", "Bitte geben Sie einen Taxon-Typ für das neue Taxon an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        tmpID_Art_New = ReferenzEditor.Arten_AddNew(_ArtNodeParent, txtArtWissenschaftlich.Value, txtArtDeutsch.Value, txtAutor.Value, txtArtKuerzel.Value, ID_ArtenTyp, ID_Secundum, ID_TaxaStatus)

        ' Arten_AddNew returning 0 means nothing was stored, and _ID_Art_New keeps its previous
        ' value.
        If tmpID_Art_New = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        _ID_Art_New = tmpID_Art_New
        Return True
    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel

        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On a failed save the form stays open, so the user can correct the input and press OK
        ' again.
        If SaveData() = True Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub frmReferenzAddArt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Without an editor the form keeps its designer state. The lists are filled before
        ' RefreshData writes id values into them.
        If ReferenzEditor Is Nothing Then Exit Sub
        InitControl()
        RefreshData()
    End Sub

End Class
End Namespace
