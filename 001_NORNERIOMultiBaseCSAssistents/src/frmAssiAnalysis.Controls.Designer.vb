Partial Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkLetzterFund As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkNachweisjahre As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkSysCode As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkSchutzstatus As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkArtengruppe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkAutor As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkNachweisdaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup5 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents HeaderGroupShapeElements As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents HeaderGroupShapeFields As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup

End Class
