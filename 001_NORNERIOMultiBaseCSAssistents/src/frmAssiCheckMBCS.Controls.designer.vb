Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Class frmAssiCheckMBCS
    Inherits KryptonForm

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_ImportDataBaseProperties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As KryptonPanel
    Friend WithEvents KryptonGroupBox2 As KryptonHeaderGroup
    Friend WithEvents Page_CheckItems As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As KryptonPanel
    Friend WithEvents grpCheckItems As KryptonHeaderGroup
    Friend WithEvents GridGrouping As GridGroupingEx
    Friend WithEvents Page_MBCS_Storage As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox9 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lbl_Storage_Password As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Storage_Password As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lbl_ID_Storage As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_ID_Storage As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents Page_DataSourceMode_Extern As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Page_Filename As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optStorage As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFile As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtFile As Eingabe
    Friend WithEvents Page_DataSourceMode_Intern As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents chkCheckInvalidRefListValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckRequiredFields As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckUpdatedItems As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckInalidOrSynonymSpecies As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckLocationInBundesland As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckInvalidBiometricData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_UserChecks As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddUserCheck As ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveUserCheck As ButtonSpecHeaderGroup
    Friend WithEvents cmdClearUserChecks As ButtonSpecHeaderGroup
    Friend WithEvents lstUserChecks As KryptonListBox
    Friend WithEvents Page_CheckGroup As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup5 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtCheckGroup As FilterTextBox
    Friend WithEvents txtPuffer As Eingabe
    Friend WithEvents chkUseAllOrte As KryptonCheckBox
    Friend WithEvents Page_Properties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_UpdateData As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup7 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel11 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup8 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkUpdateDataVerwendungSensibleArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUpdateDataVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
