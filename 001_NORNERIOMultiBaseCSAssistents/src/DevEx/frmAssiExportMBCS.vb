' Declares part of a designer-generated wizard form derived from frmBase, holding the controls for
' two wizard pages: an FFH LRT list page and a lock-status page with four check boxes
' (Beobachtungen, OrteUndGebiete, Beobachter, Herkunft). It also holds a registry name constant
' and storage and application fields for the rest of the class to use.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class frmAssiExportMBCS
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Because they are declared WithEvents, these fields can be named in Handles clauses, and
        ''' assigning a new instance moves those handlers from the old control to the new one.
        ''' </summary>
        Friend WithEvents grpFFHArten As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemFFHArtenListe As DevExpress.XtraLayout.LayoutControlItem
        ''' <summary>
        ''' Page_FFHDaten_LRT is a DevExpress WizardPage, and the layout fields after it are named
        ''' for the same LRT page.
        ''' </summary>
        Friend WithEvents Page_FFHDaten_LRT As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcFFHLRT As DevExpress.XtraLayout.LayoutControl
        ''' <summary>
        ''' lstFFHLRT is a ListBoxEx from the shared control library rather than a stock DevExpress
        ''' list, so its behaviour comes from that class.
        ''' </summary>
        Friend WithEvents lstFFHLRT As Standard.Controls.DevEx.ListBoxEx
        Friend WithEvents rootFFHLRT As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpFFHLRT As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemFFHLRTListe As DevExpress.XtraLayout.LayoutControlItem
        ''' <summary>
        ''' Each lock-status CheckEdit has a matching itemLock layout item with the same suffix.
        ''' </summary>
        Friend WithEvents Page_LockStatus As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcLockStatus As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents chkExportLockStatusBeobachtungen As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportLockStatusOrteUndGebiete As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportLockStatusBeobachter As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportLockStatusHerkunft As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents rootLockStatus As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpLockStatus As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemLockBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLockOrteUndGebiete As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLockBeobachter As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLockHerkunft As DevExpress.XtraLayout.LayoutControlItem
        ''' <summary>
        ''' leerLockStatus is a DevExpress EmptySpaceItem, which takes up free room in the layout
        ''' and holds no control.
        ''' </summary>
        Friend WithEvents leerLockStatus As DevExpress.XtraLayout.EmptySpaceItem

        ' Konstanten
        Private Const cRegistryName As String = "Assistents.frmAssiExportMBCS"
        ' Felder
        Private _Storage As clsStorage
        ''' <summary>
        ''' Like every reference field in this class, this is Nothing until it is assigned. Code
        ''' that reads it before then fails.
        ''' </summary>
        Private _App As clsApplication

    End Class

End Namespace
