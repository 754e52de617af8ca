Imports NORNERIO.Standard.Controls

Partial Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkKartenbeschriftung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lZeitraumEx6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboColorDiagramm As Eingabe
    Friend WithEvents txtZeitraum4 As Eingabe
    Friend WithEvents txtZeitraum3 As Eingabe
    Friend WithEvents txtZeitraum2 As Eingabe
    Friend WithEvents txtZeitraum1 As Eingabe
    Friend WithEvents lblZeitraum4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraum3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraum2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraum1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkVerlauf1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor1 As Eingabe
    Friend WithEvents lbl1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize1 As Eingabe
    Friend WithEvents chkVerlauf2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor2 As Eingabe
    Friend WithEvents lbl2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize2 As Eingabe
    Friend WithEvents chkVerlauf4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor4 As Eingabe
    Friend WithEvents lbl4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize4 As Eingabe
    Friend WithEvents chkVerlauf16 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor16 As Eingabe
    Friend WithEvents lbl16 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize16 As Eingabe
    Friend WithEvents chkVerlauf64 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor64 As Eingabe
    Friend WithEvents lbl64 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize64 As Eingabe
    Friend WithEvents chkVerlauf256 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColor256 As Eingabe
    Friend WithEvents lbl256 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize256 As Eingabe
    Friend WithEvents chkVerlauf0 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblVerlauf As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboColor0 As Eingabe
    Friend WithEvents lblColor As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSize0 As Eingabe
    Friend WithEvents lblSize As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboLineSize As Eingabe
    Friend WithEvents cboColorTKGitter As Eingabe
End Class
