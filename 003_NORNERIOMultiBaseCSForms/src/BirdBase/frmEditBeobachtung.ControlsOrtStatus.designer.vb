Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Namespace BirdBase
Partial Class frmEditBeobachtung
    Inherits KryptonForm

    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents PanelMain As KryptonPanel
    Friend WithEvents txtBemerkung As Eingabe
    Friend WithEvents PanelDataMiddleRight As KryptonPanel
    Friend WithEvents Header_Sonderkennzeichen As KryptonHeaderGroup
    Friend WithEvents cmdCopySonderkennzeichen As ButtonSpecHeaderGroup
    Friend WithEvents txtSonderkennzeichen As Eingabe
    Friend WithEvents txtSonderkennzeichenInhalt As FilterTextBox
    Friend WithEvents txtSonderkennzeichenArt As FilterTextBox
    Friend WithEvents PanelDataMiddleMiddle As KryptonPanel
    Friend WithEvents Header_Status As KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ButtonSpecHeaderGroup
    Friend WithEvents txtBrutstatusW As FilterTextBox
    Friend WithEvents txtFundursacheW As FilterTextBox
    Friend WithEvents txtFundstatusW As FilterTextBox
    Friend WithEvents txtFundzustandW As FilterTextBox
    Friend WithEvents PanelDataMiddleLeft As KryptonPanel
    Friend WithEvents Header_Ortsdaten As KryptonHeaderGroup
    Friend WithEvents cmdSetVector As ButtonSpecHeaderGroup
    Friend WithEvents cmdShowRasterAssistent As ButtonSpecHeaderGroup
    Friend WithEvents cmdSearchReferenzOrt As ButtonSpecHeaderGroup
    Friend WithEvents cmdEditInMapBeringung As ButtonSpecHeaderGroup
    Friend WithEvents txtOrt As Eingabe
    Friend WithEvents txtToleranz As FilterTextBox
    Friend WithEvents txtOrtsbezeichnung As Eingabe
    Friend WithEvents txtKoordinaten As Eingabe
    Friend WithEvents txtRichtungskorrektur As Eingabe
    Friend WithEvents PanelDataTopRight As KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup7 As ButtonSpecHeaderGroup
    Friend WithEvents txtGewicht As Eingabe
    Friend WithEvents txtTeilfederlaenge As Eingabe
    Friend WithEvents txtFluegellaenge As Eingabe
    Friend WithEvents PanelDataTopMiddle As KryptonPanel
    Friend WithEvents Header_Art As KryptonHeaderGroup
End Class
End Namespace
