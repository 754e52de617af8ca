Partial Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '''<summary>
    '''Zusammenfassung für _Gebiete_Details.
    '''</summary>
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details

    '''<summary>
    '''Zusammenfassung für _FormFooter.
    '''</summary>
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter

    '''<summary>
    '''Zusammenfassung für _SplitContainer_Main.
    '''</summary>
    Friend WithEvents SplitContainer_Main As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer

    '''<summary>
    '''Zusammenfassung für _txtSynonyme.
    '''</summary>
    Friend WithEvents txtSynonyme As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtToleranz.
    '''</summary>
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtBiotop.
    '''</summary>
    Friend WithEvents txtBiotop As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtRegion.
    '''</summary>
    Friend WithEvents txtRegion As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _tlpGrundDaten.
    '''</summary>
    Friend WithEvents tlpGrundDaten As System.Windows.Forms.TableLayoutPanel

    '''<summary>
    '''Zusammenfassung für _txtX.
    '''</summary>
    Friend WithEvents txtX As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtLAEA.
    '''</summary>
    Friend WithEvents txtLAEA As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtHoehe.
    '''</summary>
    Friend WithEvents txtHoehe As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtY.
    '''</summary>
    Friend WithEvents txtY As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtMTB.
    '''</summary>
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtBemerkung.
    '''</summary>
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtNummer.
    '''</summary>
    Friend WithEvents txtNummer As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _panGrundDaten.
    '''</summary>
    Friend WithEvents panGrundDaten As ComponentFactory.Krypton.Toolkit.KryptonPanel

    '''<summary>
    '''Zusammenfassung für _txtQualitaet.
    '''</summary>
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _KryptonRibbon.
    '''</summary>
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon

    '''<summary>
    '''Zusammenfassung für _Tab_Bearbeiten.
    '''</summary>
    Friend WithEvents Tab_Bearbeiten As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab

    '''<summary>
    '''Zusammenfassung für _panWeitereDaten.
    '''</summary>
    Friend WithEvents panWeitereDaten As ComponentFactory.Krypton.Toolkit.KryptonPanel

    '''<summary>
    '''Zusammenfassung für _txtEinzugsgebiet.
    '''</summary>
    Friend WithEvents txtEinzugsgebiet As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtKastentyp.
    '''</summary>
    Friend WithEvents txtKastentyp As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtGewaessertyp.
    '''</summary>
    Friend WithEvents txtGewaessertyp As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtLandschaftstyp.
    '''</summary>
    Friend WithEvents txtLandschaftstyp As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtBetreuer.
    '''</summary>
    Friend WithEvents txtBetreuer As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtKastennummer.
    '''</summary>
    Friend WithEvents txtKastennummer As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtNaturraum.
    '''</summary>
    Friend WithEvents txtNaturraum As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtOrtsstatus.
    '''</summary>
    Friend WithEvents txtOrtsstatus As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtGueltigBis.
    '''</summary>
    Friend WithEvents txtGueltigBis As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtGueltigAb.
    '''</summary>
    Friend WithEvents txtGueltigAb As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtGewaesser.
    '''</summary>
    Friend WithEvents txtGewaesser As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtBiberrevierdetail.
    '''</summary>
    Friend WithEvents txtBiberrevierdetail As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _txtOrtsbezeichnung.
    '''</summary>
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _txtShapeInfo.
    '''</summary>
    Friend WithEvents txtShapeInfo As NORNERIO.Standard.Controls.Eingabe

    '''<summary>
    '''Zusammenfassung für _lblBemerkung.
    '''</summary>
    Friend WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblQualitaet.
    '''</summary>
    Friend WithEvents lblQualitaet As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblBiotop.
    '''</summary>
    Friend WithEvents lblBiotop As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblRegion.
    '''</summary>
    Friend WithEvents lblRegion As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblToleranz.
    '''</summary>
    Friend WithEvents lblToleranz As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblLAEA.
    '''</summary>
    Friend WithEvents lblLAEA As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblKoordinaten.
    '''</summary>
    Friend WithEvents lblKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblMTB.
    '''</summary>
    Friend WithEvents lblMTB As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblNummer.
    '''</summary>
    Friend WithEvents lblNummer As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblSynonyme.
    '''</summary>
    Friend WithEvents lblSynonyme As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblOrtsbezeichnung.
    '''</summary>
    Friend WithEvents lblOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _tlpWeitereDaten.
    '''</summary>
    Friend WithEvents tlpWeitereDaten As System.Windows.Forms.TableLayoutPanel

    '''<summary>
    '''Zusammenfassung für _lblBiberrevierdetail.
    '''</summary>
    Friend WithEvents lblBiberrevierdetail As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblGueltigBis.
    '''</summary>
    Friend WithEvents lblGueltigBis As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblGueltigAb.
    '''</summary>
    Friend WithEvents lblGueltigAb As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblOrtsstatus.
    '''</summary>
    Friend WithEvents lblOrtsstatus As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblKastennummer.
    '''</summary>
    Friend WithEvents lblKastennummer As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblKastentyp.
    '''</summary>
    Friend WithEvents lblKastentyp As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblEinzugsgebiet.
    '''</summary>
    Friend WithEvents lblEinzugsgebiet As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblGewaessertyp.
    '''</summary>
    Friend WithEvents lblGewaessertyp As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblGewaesser.
    '''</summary>
    Friend WithEvents lblGewaesser As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblNaturraum.
    '''</summary>
    Friend WithEvents lblNaturraum As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblLandschaftstyp.
    '''</summary>
    Friend WithEvents lblLandschaftstyp As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblBetreuer.
    '''</summary>
    Friend WithEvents lblBetreuer As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _txtSynchronisation.
    '''</summary>
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox

    '''<summary>
    '''Zusammenfassung für _lblSynchronisation.
    '''</summary>
    Friend WithEvents lblSynchronisation As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblPaechter.
    '''</summary>
    Friend WithEvents lblPaechter As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '''<summary>
    '''Zusammenfassung für _lblEigentuemer.
    '''</summary>
    Friend WithEvents lblEigentuemer As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
