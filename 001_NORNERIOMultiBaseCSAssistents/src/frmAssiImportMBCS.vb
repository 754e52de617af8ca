' Declares the controls and working fields of a form built on the Krypton toolkit's KryptonForm.
' The controls include option check boxes, check-all and uncheck-all buttons, two Syncfusion
' wizard pages with their panels and header groups, header-group button specs, combo boxes and two
' input fields for a storage identifier and password. Alongside them it keeps references to
' application, database, dataset and storage objects, plus a DevExpress transition manager and
' picture editor.
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Collections
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Filesystem
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Animation
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so methods of the class can handle its events through
    ''' Handles clauses, and assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents chkAllLiteratur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAllRegionen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkChangedRegionen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmdUncheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    ''' <summary>
    ''' Despite the chk prefix, these two are KryptonButtons, not check boxes, so they raise Click
    ''' rather than CheckedChanged.
    ''' </summary>
    Friend WithEvents chkUnCheckAllChanges As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkCheckAllChanges As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkChangedFFHBewertung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeleteOrtsdetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNewOrtsdetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDeleteDetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNewDetails As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblSetFlagSyncToTrue As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkSetFlagSyncToTrue As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblCheckTargetDBEmpty As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkCheckTargetDBEmpty As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_FFHDaten_Arten As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Page_FFHDaten_LRT As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lblFFHZeitraum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkFFHZeitraum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboFFHZeitraumBis As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents cboFFHZeitraumVon As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents chkFFHArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkImportFFHData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' These six are ButtonSpecHeaderGroup entries, buttons drawn inside a header group's header
    ''' rather than standalone controls, and they raise Click.
    ''' </summary>
    Friend WithEvents cmdFFHArtAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHArtRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHArtClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    ''' <summary>
    ''' Both inputs use the Eingabe control from NORNERIO.Standard.Controls rather than a Krypton
    ''' text box.
    ''' </summary>
    Friend WithEvents txt_ID_Storage As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txt_Storage_Password As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblAddWorkerItem As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkAddWorkerItem As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

    ''' <summary>
    ''' As a Const this name stays fixed even if the class itself is renamed.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportMBCS"

    ''' <summary>
    ''' None of these references is assigned in the declarations, so each starts as Nothing until
    ''' code sets it.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _DataBase As clsApplication_Database
    Private _Dataset As clsDataBaseDataset

    ''' <summary>
    ''' _Storage likewise starts as Nothing.
    ''' </summary>
    Private _Storage As NORNERIO.MultiBaseCS.BaseClasses.clsStorage
    ''' <summary>
    ''' These two are plain fields without WithEvents, so their events can only be wired with
    ''' AddHandler, not Handles clauses.
    ''' </summary>
    Private transitionManager As DevExpress.Utils.Animation.TransitionManager
    Private pictureEdit As DevExpress.XtraEditors.PictureEdit

End Class
