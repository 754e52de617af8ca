' Declares the designer-maintained half of a Krypton-styled form that works as a wizard built on
' Syncfusion wizard pages, together with the private state the form keeps between those pages.
' Every control field is Friend WithEvents, so methods bound to these names with Handles clauses
' stay attached when instances are assigned. The declarations region adds a name constant,
' references to a storage object and an application object, a page mode, an export mode, and
' per-category totals. None of these fields is initialized here, so each holds its type's default
' value until code assigns it.
#Region " Imports "
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.MultiBaseCS.UserControls.Extensions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiExportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdUncheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkFFHBundesland As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBundesland As GIS.Combo_Bundesland
    Friend WithEvents chkExportFFHBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkExportBehoerdenintern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkExportKorrekturElemente As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' Each Page_ field is one Syncfusion WizardControlPage, which is one step of the wizard;
    ''' Page_RemoveItems further down is another such step.
    ''' </summary>
    Friend WithEvents Page_FFHDaten_Arten As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_FFHDaten_LRT As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstFFHArten As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstFFHLRT As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkFFHLRT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' ButtonSpecHeaderGroup entries are not standalone controls but button specifications drawn in
    ''' a KryptonHeaderGroup header, and through WithEvents they raise Click events like ordinary
    ''' buttons.
    ''' </summary>
    Friend WithEvents cmdFFHArtenAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHArtenRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHArtenClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFFHLRTClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtDocuments_FilesOnline As Standard.Controls.Eingabe
    Friend WithEvents chkExportDocuments_FilesOnline As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtStoragePassword As Standard.Controls.Eingabe
    Friend WithEvents chkExportFFHSelectedOrte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkExportDeletedMasterdata As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' Despite the cbo prefix, both ends of the FFH period are Eingabe inputs, the same type as the
    ''' text fields, so reading them goes through that type's members rather than ComboBox ones.
    ''' </summary>
    Friend WithEvents cboFFHZeitraumVon As Standard.Controls.Eingabe
    Friend WithEvents cboFFHZeitraumBis As Standard.Controls.Eingabe
    Friend WithEvents Page_RemoveItems As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel11 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkRemoveItems_Bemerkung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRemoveItems_Ortsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRemoveItems_Bestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkRemoveItems_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAddWorkerItems As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeaderGroup4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdRemoveZusatzfelderAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveZusatzfelderRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveZusatzfelderClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

#Region " Declarations "

    ''' <summary>
    ''' As a Const, this string is substituted at each use at compile time and cannot change at run
    ''' time.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportMBCS"
    Private _Storage As clsStorage
    Private _App As clsApplication
    Private _HasFFHData As Boolean
    ''' <summary>
    ''' Both enum fields hold the member with underlying value zero until they are assigned.
    ''' </summary>
    Private _AssiPageModus As eAssiPageModus
    Private _MBCEExportModus As eMBCEExportModus
    ''' <summary>
    ''' Starts as Nothing, so a comparison against it fails until a file name is stored.
    ''' </summary>
    Private _FileName_ReplaceConfirmed As String

    ''' <summary>
    ''' All seven totals start at 0; with VB's default overflow checking, arithmetic past
    ''' Integer.MaxValue throws an OverflowException instead of wrapping.
    ''' </summary>
    Private _Count_All_Beobachter As Integer
    Private _Count_All_Sammlung As Integer
    Private _Count_All_Herkunft As Integer
    Private _Count_All_Atlas As Integer
    Private _Count_All_Orte As Integer
    Private _Count_All_Regionen As Integer
    Private _Count_All_Literatur As Integer

#End Region

End Class
