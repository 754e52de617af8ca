Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Class frmEditOrt
    Inherits KryptonForm

    Friend WithEvents txtIDOrtFFHBFN As Eingabe
    Friend WithEvents txtIDArtFFHBFN As FilterTextBox
    Friend WithEvents panRegionen As KryptonPanel
    Friend WithEvents panShapeData As KryptonPanel
    Friend WithEvents panOrtstypen As KryptonPanel
    Friend WithEvents Gebiete_Regionen As UserControls.Gebiete_Regionen
    Friend WithEvents Gebiete_ShapeData As UserControls.Gebiete_ShapeData
    Friend WithEvents Gebiete_Ortstypen As UserControls.Gebiete_Ortstypen
    Friend WithEvents SplittContainer_Buttons As KryptonSplitContainer
    Friend WithEvents HeaderButtonLeiste As KryptonHeader
    Friend WithEvents HeaderHabitatDaten As KryptonHeader
    Friend WithEvents panFFHMonitoringItems As KryptonPanel
    Friend WithEvents HeaderFFHMonitoring As KryptonHeader
    Friend WithEvents panHabitatDatenItems As KryptonPanel
    Friend WithEvents panWeitereDatenItems As KryptonPanel
    Friend WithEvents HeaderWeitereDaten As KryptonHeader
    Friend WithEvents panGrundDatenItems As KryptonPanel
    Friend WithEvents HeaderGrundDaten As KryptonHeader
    Friend WithEvents txtIDLRTFFHBFN As FilterTextBox
    Friend WithEvents tlpFFHMonitoring As TableLayoutPanel
    Friend WithEvents lblFFHZeitraum As KryptonLabel
    Friend WithEvents KryptonLabel18 As KryptonLabel
    Friend WithEvents lblMonitoringArt As KryptonLabel
    Friend WithEvents lblOrtskennungBundesland As KryptonLabel
    Friend WithEvents lblMonitoringLRT As KryptonLabel
    Friend WithEvents lblOrtskennungBFN As KryptonLabel
    Friend WithEvents lblVerlustzeitpunkt As KryptonLabel
    Friend WithEvents lblVerlustgruendeSonstige As KryptonLabel
    Friend WithEvents lblKennungErsatzflaeche As KryptonLabel
    Friend WithEvents lblErsatzzeitpunkt As KryptonLabel
    Friend WithEvents lblErloschen As KryptonLabel
    Friend WithEvents lblLandesmonitoring As KryptonLabel
    Friend WithEvents lblBundesmonitoring As KryptonLabel
    Friend WithEvents txtVerlustzeitpunkt As Eingabe
    Friend WithEvents txtZusatzinfosVerlust As Eingabe
    Friend WithEvents txtKennungErsatzflaeche As Eingabe
    Friend WithEvents txtErsatzzeitpunkt As Eingabe
    Friend WithEvents txtErloschen As FilterTextBox
    Friend WithEvents txtLandesmonitoring As FilterTextBox
    Friend WithEvents txtBundesmonitoring As FilterTextBox
    Friend WithEvents lblVerlustgruende As KryptonLabel
    Friend WithEvents txtVerlustgruende As FilterTextBox
    Friend WithEvents lblKennungUrsprungsflaeche As KryptonLabel
    Friend WithEvents txtKennungUrsprungsflaeche As Eingabe
    Friend WithEvents txtFlaechengroesse As Eingabe
    Friend WithEvents lblFlaechengroesse As KryptonLabel
    Friend WithEvents KryptonLabel4 As KryptonLabel
    Friend WithEvents txtFlaechengroesseUF As Eingabe
    Friend WithEvents cmdHasErrors As ButtonSpecAny
    Friend WithEvents lblLagebeschreibungFFH As KryptonLabel
    Friend WithEvents txtLagebeschreibungFFH As Eingabe
    Friend WithEvents lblMonitoringProjekt As KryptonLabel
    Friend WithEvents txtMonitoringProjekt As Eingabe
    Friend WithEvents txtSchutzwuerdigkeit As FilterTextBox
    Friend WithEvents lblSchutzwuerdigkeit As KryptonLabel
End Class
