Partial Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Wizard-Funktionen"

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer

#End Region

#Region "Page File"

    Friend WithEvents Page_File As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grp_File As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents pan_File As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe

#End Region

#Region "Referenznummer"

    Friend WithEvents Page_ReferenzNummer As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents pan_Referenznummer As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Referenznummer As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtUserID As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtReferenznummerUser As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtReferenznummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGueltigBis As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGueltigVon As NORNERIO.Standard.Controls.Eingabe

#End Region

#Region "Begründung"

    Friend WithEvents Page_Grund As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Begruendung As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents pan_Grund As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Grund As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddGrund As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveGrund As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdClearGrund As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents lstGrund As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents pan_Begruendung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Begruendung As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddBegruendung As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup


#End Region

#Region "Arten"

    Friend WithEvents Page_Arten As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents pan_Arten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Arten As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddSpecies As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveSpecies As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdClearSpecies As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents lstSpecies As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkIsSensible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAllBirdSpecies As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

#End Region

#Region "Checks"

    Friend WithEvents Page_Checks As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtBehoerde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents grp_Arten_Check As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup

#End Region

#Region "Lage"

    Friend WithEvents Page_Lage As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grp_Lage_Beschreibung As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddRegion As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveRegion As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdClearRegion As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents lstRegionen As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents pan_Lage As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Lage_Regionen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtLage As ComponentFactory.Krypton.Toolkit.KryptonTextBox
#End Region

#Region "Bemerkungen (optional)"

    Friend WithEvents Page_Bemerkungen As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region

#Region "Taetigkeit (optional)"

    Friend WithEvents Page_Taetigkeit As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region

#Region "Methoden (optional)"

    Friend WithEvents Page_Methoden As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region

#Region "Befoerderungsmittel (optional)"

    Friend WithEvents Page_Befoerderungsmittel As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region

#Region "Anzahl_Max (optional)"

    Friend WithEvents Page_Anzahl_Max As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region

#Region "Anzahl_Real (optional)"

    Friend WithEvents Page_Anzahl_Real As Syncfusion.Windows.Forms.Tools.WizardControlPage

#End Region

#Region "Anforderungen"

    Friend WithEvents Page_Anforderungen As Syncfusion.Windows.Forms.Tools.WizardControlPage

#End Region

End Class
