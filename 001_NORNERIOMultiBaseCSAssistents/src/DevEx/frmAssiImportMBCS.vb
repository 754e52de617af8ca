' Declares the controls and state of a wizard form built from the platform's DevExpress wizard and
' layout libraries. One page shows a list box inside its own layout control, and a second page
' pairs four check boxes with labels. Each control is placed through a layout item that sits in a
' group under a root group. Private fields hold application, database, dataset and storage
' objects, plus an animation helper and a picture control.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiImportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code in the same assembly reach these controls and bind their events
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents Page_FFHDaten_LRT As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFFHLRT As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstFFHLRT As ListBoxEx
    Friend WithEvents rootFFHLRT As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFFHLRT As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFFHLRTListe As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Layout chain for this page: the root group holds the main group, which holds one layout item
    ''' per check box and per label. The empty space item takes up leftover room.
    ''' </summary>
    Friend WithEvents Page_ExtendedProperties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcExtended As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' Each CheckEdit is declared right before the LabelControl that describes it, and each of them
    ''' gets its own layout item below.
    ''' </summary>
    Friend WithEvents chkImportDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblDeleted As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSetFlagSyncToTrue As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblSetFlagSyncToTrue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCheckTargetDBEmpty As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblCheckTargetDBEmpty As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAddWorkerItem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAddWorkerItem As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootExtended As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpExtended As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemImportDeleted As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeletedText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSetFlagSyncToTrue As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSetFlagSyncText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckTargetDBEmpty As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckTargetText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAddWorkerItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAddWorkerText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerExtended As DevExpress.XtraLayout.EmptySpaceItem

    Private Const cRegistryName As String = "Assistents.frmAssiImportMBCS"

    ''' <summary>
    ''' These start as Nothing until assigned, so any use before assignment raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _App As clsApplication
    Private _DataBase As clsApplication_Database
    Private _Dataset As clsDataBaseDataset
    Private _Storage As clsStorage

    ''' <summary>
    ''' Unlike the controls above, these are plain private fields without WithEvents, so Handles
    ''' clauses cannot bind to their events.
    ''' </summary>
    Private transitionManager As DevExpress.Utils.Animation.TransitionManager
    Private pictureEdit As DevExpress.XtraEditors.PictureEdit

End Class
End Namespace
