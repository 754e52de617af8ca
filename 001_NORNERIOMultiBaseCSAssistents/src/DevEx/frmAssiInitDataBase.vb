' Declares the designer-managed half of a DevExpress wizard form with five pages, which are
' database selection, database summary, options, work summary and results, plus a few private
' state fields and the disposal override. Each page holds one LayoutControl with a root group, an
' inner group and one layout item per editor, so every editor field has a matching item field. The
' controls are declared WithEvents, so other parts of this partial class can bind handlers with
' Handles clauses. Dispose releases the designer container before handing over to the base form.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Hosts all WizardPage fields below. Page order inside it decides the navigation sequence.
    ''' </summary>
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    ''' <summary>
    ''' First page. Its checked list lets several entries be ticked at once rather than a single
    ''' selection.
    ''' </summary>
    Friend WithEvents Page_SelectDataBase As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcSelectDataBase As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstDataBases As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rootSelectDataBase As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSelectDataBase As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDataBases As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Shows a text editor and a grid side by side inside one layout group.
    ''' </summary>
    Friend WithEvents Page_SummaryDB As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcSummaryDB As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDataBase As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents GridGrouping As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents rootSummaryDB As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSummaryDB As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGridGrouping As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Options page made of CheckEdit toggles plus a text-with-button editor. The layout item of
    ''' that editor is kept separate from the import check box, so each can be shown or hidden on
    ''' its own.
    ''' </summary>
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkImportStammdatenFromFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtStammdatenFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents chkClearDokumentsDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkClearDokuments As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseUserFromDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseUserSQLFromDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseUserQuerysFromDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAktivateUserManagement As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemImportStammdaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStammdatenFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemClearDokumentsDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemClearDokuments As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseUserFromDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseUserSQLFromDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseUserQuerysFromDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktivateUserManagement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Summary page. A plain ListBoxControl holds the work items, and the single button beside it
    ''' starts the run.
    ''' </summary>
    Friend WithEvents Page_Summary As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcSummary As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstWorkItems As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdInitDataBase As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rootSummary As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSummary As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemWorkItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInitDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerSummary As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Result page. It carries a results list, a label and two progress controls.
    ''' </summary>
    Friend WithEvents Page_Result As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcResult As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstResults As DevExpress.XtraEditors.ListBoxControl
    ''' <summary>
    ''' ProgressBarControl shows a determinate position. The marquee bar below it animates without a
    ''' position, which suits steps whose length is unknown.
    ''' </summary>
    Friend WithEvents Progress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents ProgressMarquee As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents lblProgress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootResult As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpResult As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemResults As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemProgress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemProgressMarquee As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblProgress As DevExpress.XtraLayout.LayoutControlItem

    Private Const cRegistryName As String = "Assistents.frmAssiInitDataBase"

    Private _App As clsApplication
    Private _PicturePath As clsApplication_Parameter

    ''' <summary>
    ''' Typed as Object, so member calls on it are late-bound and resolved only at run time.
    ''' </summary>
    Private _Cnn As Object

    Private _KennungGeoeffneteDatenbank As String

    ''' <summary>
    ''' Shared ReadOnly, so all form instances use one four-element array. ReadOnly fixes only the
    ''' reference, and the elements themselves could still be reassigned.
    ''' </summary>
    Private Shared ReadOnly _StammdatenTabellen() As clsTables.eTables = {clsTables.eTables.tblBeobachter,
                                                                          clsTables.eTables.tblHerkunft,
                                                                          clsTables.eTables.tblSammlung, clsTables.eTables.tblAtlas}

    ''' <summary>
    ''' Lets the debugger step over this method like other designer code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose runs even if disposing the container throws.
        Try
            ' When disposing is False, the call comes from finalization, and managed components
            ' must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Called last so the base form can release its own resources after this class has
            ' released its own.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

End Namespace
