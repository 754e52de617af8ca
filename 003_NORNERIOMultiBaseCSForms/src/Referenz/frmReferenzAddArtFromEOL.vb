' A dialog for choosing a category, a species type and a scientific name, whose lists are filled
' when it is built with an application and reference editor. The last chosen category is read from
' a per-form registry setting on load and written back only when OK is pressed. Callers read the
' choices through the read-only properties once the dialog closes with OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Namespace Referenz
Public Class frmReferenzAddArtFromEOL
#Region "Member"
    Const cRegistryName As String = "Forms.frmReferenzAddArtFromEOL"
    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing

#End Region

#Region "Properties"

    Public ReadOnly Property ID_Kategorie As clsEnums.eKategorie
        Get
            Return CType(txtKategorie.Value, clsEnums.eKategorie)
        End Get
    End Property

    Public ReadOnly Property ID_Artentyp As Integer
        Get
            Return CType(txtArtentyp.Value, Integer)
        End Get
    End Property


    Public ReadOnly Property Art_Wissenschaftlich As String
        Get
            Return txtArtWissenschaftlich.Value
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
    End Property


#End Region

#Region "Constructor"
    Public Sub New(Application As clsApplication, ReferenzEditor As clsReferenzEditor)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _App = Application
        _RefEditor = ReferenzEditor
        FillCombos()
    End Sub
    ''' <summary>
    ''' Skips FillCombos, so both lists stay empty and _App stays Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    Public Sub FillCombos()
        For Each Kategorie As clsEnums.eKategorie In [Enum].GetValues(GetType(clsEnums.eKategorie))
            ' The zero-valued enum member is never offered as a choice.
            If Kategorie = 0 Then
            Else
                txtKategorie.AddItem(CInt(Kategorie), clsEnums.GetEnumDescription(Kategorie), "", Nothing)
            End If
        Next
        ' Uses "1" when no saved category exists, and needs _App, so it depends on the
        ' two-argument constructor.
        txtKategorie.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKategorie", "1"))
        '------------------------------------------------------------------------------------------------------------------
        Dim datThemen As DataTable = ReferenzEditor.Arten_GetArtenTypData()
        For Each oRow As DataRow In datThemen.Rows
            ' NZ puts 0 in place of null ID or name fields.
            txtArtentyp.AddItem(NZ(oRow("ID_ArtenTyp"), 0), CType(NZ(oRow("Artentyp"), 0), String), "", Nothing)
        Next
        ' Preselects the type with ID 140 after the list is filled, whatever rows were loaded.
        txtArtentyp.Value = CStr(140)
    End Sub
#End Region

#Region "Form"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Saving only here means a cancelled dialog leaves the stored category unchanged.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKategorie", txtKategorie.Value.ToString)
        DialogResult = DialogResult.OK
        Close()
    End Sub
#End Region

End Class
End Namespace
