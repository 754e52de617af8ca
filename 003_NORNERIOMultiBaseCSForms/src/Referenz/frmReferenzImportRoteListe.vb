' Dialog form that takes the application object and a reference editor through its constructor,
' keeps both in private fields and then fills its combo boxes. The footer's OK and Cancel buttons
' each set the dialog result before closing, so a caller using ShowDialog can read which button
' was chosen and reach the editor through ReferenzEditor.
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports System.ComponentModel
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace Referenz
Public Class frmReferenzImportRoteListe

#Region "Declarations"
    Private Const cRegistryName As String = "Forms.frmReferenzImportRoteListe"

    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing

    Public ReadOnly Property ID_Kategorie As BaseClasses.clsEnums.eKategorie
        Get

        End Get
    End Property
    Public ReadOnly Property ID_Artentyp As Integer
        Get

        End Get
    End Property
    Public ReadOnly Property Art_Wissenschaftlich As String
        Get

        End Get
    End Property

    ''' <summary>
    ''' Liefert den Referenz-Editor.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Both fields are assigned before FillCombos runs, so the combo filling can already use the
    ''' application and editor.
    ''' </summary>
    Public Sub New(Application As clsApplication, ReferenzEditor As clsReferenzEditor)
        InitializeComponent()
        _App = Application
        _RefEditor = ReferenzEditor

        Call FillCombos()
    End Sub
#End Region

    ''' <summary>
    ''' This constructor leaves both fields Nothing and skips FillCombos, so ReferenzEditor then
    ''' returns Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub FillCombos()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
