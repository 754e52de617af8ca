' Declares the controls and state fields of a wizard-style form derived from frmBase, split across
' partial class files. It declares three wizard pages. Each page has a layout control whose root
' group, inner group and layout items arrange its editors. Every control is declared Friend
' WithEvents, so event handlers elsewhere in the class can attach with Handles clauses. Four
' private references to application, database, dataset and storage objects hold state for the rest
' of the class.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ICSharpCode.SharpZipLib.Zip


Namespace DevEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields are declared page by page: each wizard page is followed by its layout control, its
    ''' editors, its root and inner layout groups, its layout items and, where present, an empty
    ''' space item. The first page declares five check boxes or inputs and seven layout items.
    ''' </summary>
    Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkCheckFiles As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtFilesFolder As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkCheckCompareDBBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckCompareDBArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckCompareDBBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckCompareDBExtern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtCheckCompareDBExtern As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckFiles As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilesFolder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCompareDBBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCompareDBArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCompareDBBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCompareDBExtern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckCompareDBExtern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The second page declares a single editor, a ListBoxEx, with one layout item and no empty
    ''' space item.
    ''' </summary>
    Friend WithEvents Page_UserChecks As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcUserChecks As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstUserChecks As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootUserChecks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpUserChecks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUserChecks As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The third page declares two check boxes, each with its own layout item, plus an empty space
    ''' item.
    ''' </summary>
    Friend WithEvents Page_UpdateData As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcUpdateData As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUpdateDataVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUpdateDataVerwendungSensibleArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootUpdateData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpUpdateData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUpdateDataVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUpdateDataVerwendungSensibleArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerUpdateData As DevExpress.XtraLayout.EmptySpaceItem

#Region "Member"

    ''' <summary>
    ''' Reference fields in this region start as Nothing and the Booleans as False until the form
    ''' assigns them, so any use before that assignment sees those defaults.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Held next to _App as separate references, so each one is Nothing until it is assigned on its
    ''' own.
    ''' </summary>
    Private _DataBase As clsApplication_Database
    Private _Dataset As clsDataBaseDataset
    Private _Storage As clsStorage

#End Region


End Class

End Namespace
