' Dialog that creates a new taxon beneath a given parent node through a clsReferenzEditor. The
' caller sets ReferenzEditor, ArtNodeParent, Application and the optional *_Init values before
' showing it. On Shown, the three dropdowns are filled from the editor and the fields are reset
' from the init values. Arten_CanEdit then decides whether the fields are read-only and whether OK
' is enabled. OK validates the input and calls Arten_AddNew; a nonzero result is kept in
' ID_Art_New and the dialog closes with DialogResult.OK, otherwise it stays open.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace Referenz
Public Class frmReferenzAddArt
    Private Const cRegistryName As String = "Forms.frmReferenzAddArt"

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNodeParent As clsArtNodeData
    ''' <summary>
    ''' Stays 0 until SaveData gets a nonzero ID back from Arten_AddNew, so callers can also use 0
    ''' to mean nothing was created.
    ''' </summary>
    Private _ID_Art_New As Integer = 0
    ''' <summary>
    ''' Key of the selected type row; an empty or non-numeric value gives 0, which SaveData rejects
    ''' as "no type chosen".
    ''' </summary>
    Private ReadOnly Property ID_ArtenTyp As Integer
        Get
            If (IsNumber(txtArtenTyp.Value)) Then
                Return CInt(txtArtenTyp.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as ID_ArtenTyp; 0 is passed on to Arten_AddNew as is, cast to eTaxaStatus.
    ''' </summary>
    Private ReadOnly Property ID_TaxaStatus As Integer
        Get
            If (IsNumber(txtTaxaStatus.Value)) Then
                Return CInt(txtTaxaStatus.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    Private ReadOnly Property ID_Secundum As Integer
        Get
            If (IsNumber(txtSecundum.Value)) Then
                Return CInt(txtSecundum.Value)
            Else
                Return 0
            End If
        End Get
    End Property


    Public Property Autor_Init As String = ""
    Public Property Art_Deutsch_Init As String = ""
    Public Property Art_Wissenschaftlich_Init As String = ""
    ''' <summary>
    ''' Written into txtArtenTyp by every RefreshData call, so the type dropdown opens with this key
    ''' preselected.
    ''' </summary>
    Public Property ID_Artentyp_Init As Integer = 140
    Public Property ID_Secundum_Init = 0

    Public ReadOnly Property ID_Art_New As Integer
        Get
            Return _ID_Art_New
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ArtNodeParent() As clsArtNodeData
        Get
            Return _ArtNodeParent
        End Get
        Set(ByVal Value As clsArtNodeData)
            _ArtNodeParent = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Assigning Nothing is ignored and keeps the previous application, whose AppTitle the
            ' message boxes use.
            If (Value Is Nothing) Then Exit Property
            _App = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal Value As clsReferenzEditor)
            _RefEditor = Value
        End Set
    End Property

    Private Sub InitControl()
        FillCombos()
    End Sub
    ''' <summary>
    ''' ReferenzEditor must be set before this runs, because the Secundum and Artentyp tables are
    ''' read from it without a null check. Each dropdown is bound to a table, a display column and
    ''' an ID column.
    ''' </summary>
    Public Sub FillCombos()
        Dim parentColumns As New List(Of String)
        Dim isArtenEditExtended As Boolean = False

        ' The list is shared by all three dropdowns, so it is cleared before each one gets its own
        ' display column.
        parentColumns.Clear()
        parentColumns.Add("Secundum")
        With Me.txtSecundum
            .Type = FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetSecundumData(), "Secundum", "ID_Secundum", parentColumns)
            .IsShowAllIfOnlyOneLeft = True
            .Refresh()
        End With

        parentColumns.Clear()
        parentColumns.Add("Artentyp")
        With Me.txtArtenTyp
            .Type = FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp", "ID_Artentyp", parentColumns)
            .SortedColumn = "ID_Sort"
            .IsShowAllIfOnlyOneLeft = True
            .Refresh()
        End With

        If (Not ReferenzEditor Is Nothing) Then
            ' Users with extended rights are passed on to Arten_GetTaxaStatusData, which chooses
            ' the status rows they are offered.
            If (ReferenzEditor.User_AllowEditArtenExtended) Then
                isArtenEditExtended = True
            End If
        End If

        parentColumns.Clear()
        parentColumns.Add("TaxaStatus")
        With Me.txtTaxaStatus
            .Type = FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetTaxaStatusData(isArtenEditExtended), "TaxaStatus", "ID_TaxaStatus", parentColumns)
            .SortedColumn = "ID_Sort"
            .IsShowAllIfOnlyOneLeft = True
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Returns False and leaves every field untouched when the editor or the parent node is
    ''' missing.
    ''' </summary>
    Public Function RefreshData() As Boolean
        If (ReferenzEditor Is Nothing) Then Return False
        If (ArtNodeParent Is Nothing) Then Return False

        ' A parent "Aves" whose ArtenTyp is "Klasse" is shown as "Aves (Klasse)".
        txtParent.Value = ArtNodeParent.Art_Wissenschaftlich + " (" + ArtNodeParent.ArtenTyp + ")"

        txtArtWissenschaftlich.Value = Art_Wissenschaftlich_Init
        txtArtDeutsch.Value = Art_Deutsch_Init
        txtAutor.Value = Autor_Init

        txtArtKuerzel.Value = ""

        txtArtenTyp.Value = ID_Artentyp_Init
        txtSecundum.Value = ID_Secundum_Init
        ' Status starts at 0, so ID_TaxaStatus stays 0 unless the user picks a status.
        txtTaxaStatus.Value = 0

        RefreshButtons()

        Return True
    End Function
    Private Sub RefreshButtons()
        If (ArtNodeParent Is Nothing) Then Exit Sub

        ' Every field follows the same permission check on the parent node, so a user without
        ' rights sees a read-only form.
        txtArtWissenschaftlich.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtArtDeutsch.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtAutor.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtArtKuerzel.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtArtenTyp.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtSecundum.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)
        txtTaxaStatus.IsReadOnly = Not ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)

        Me.FormFooter.OKButtonEnabled = ReferenzEditor.Arten_CanEdit(ArtNodeParent, True)

        ' This overrides the permission result for the status field alone: it is always locked
        ' under the node with ID_Art 0 and always editable under any other parent.
        If (ArtNodeParent.ID_Art = 0) Then
            txtTaxaStatus.IsReadOnly = True
        Else
            txtTaxaStatus.IsReadOnly = False
        End If
    End Sub
    ''' <summary>
    ''' Runs its checks in order: permission, name, duplicate, type. Each bare Exit Function returns
    ''' False (the Boolean default), which keeps the dialog open.
    ''' </summary>
    Private Function SaveData() As Boolean
        If (ArtNodeParent Is Nothing) Then Return False

        If (Not ReferenzEditor.Arten_CanEdit(_ArtNodeParent, True)) Then
            MessageBox.Show("Sie besitzen keine Berechtigung ein Taxon in diesem Knoten anzulegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Only one of the two names is needed; the new taxon is refused only when both are blank
        ' after trimming.
        If (txtArtDeutsch.Value.Trim = "" And txtArtWissenschaftlich.Value.Trim = "") Then
            MessageBox.Show("Bitte geben Sie eine Bezeichnung für das neue Taxon an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If

        ' A matching name only raises a warning; answering Yes continues the save.
        If (ReferenzEditor.Arten_Exists(txtArtDeutsch.Value, txtArtWissenschaftlich.Value)) Then
            If (MessageBox.Show("Es ist bereits ein Taxon mit dieser Bezeichnung vorhanden." + vbNewLine + vbNewLine +
                                "Möchten Sie das neue Taxon trotzdem anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then
                Exit Function
            End If
        End If

        If (ID_ArtenTyp = 0) Then
            MessageBox.Show("Bitte geben Sie einen Taxon-Typ für das neue Taxon an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If

        Dim lID_Art As Integer

        lID_Art = ReferenzEditor.Arten_AddNew(_ArtNodeParent, txtArtWissenschaftlich.Value, txtArtDeutsch.Value,
                                                txtAutor.Value, txtArtKuerzel.Value, ID_ArtenTyp,
                                                ID_Secundum, CType(ID_TaxaStatus, eTaxaStatus))

        ' Arten_AddNew reports failure with 0, so only a nonzero ID counts as a created taxon.
        If (lID_Art = 0) Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            _ID_Art_New = lID_Art
            Return True
        End If
    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog closes only when SaveData succeeds; after any failed check the user can correct
    ''' the input and press OK again.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If SaveData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Setup waits for Shown, so ParentForm and the properties the caller set before showing the
    ''' dialog are already in place.
    ''' </summary>
    Private Sub frmReferenzAddArt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        InitControl()
        RefreshData()
    End Sub
End Class
End Namespace
