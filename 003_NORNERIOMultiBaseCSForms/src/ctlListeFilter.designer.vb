<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelDaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelButton As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdSetFilter2 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdSetFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtEinheit As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtNachweisTyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtGruppe As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtOrtszuordnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdClearFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRefreshCombos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents lblTreffer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtZusatzmodul As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAdministrativeEinheit As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents tlpFilter As TableLayoutPanel
    Friend WithEvents cmdFilterFields As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    Friend WithEvents txtQuartier As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBiotop As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtWeitereBeobachter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtQuelle As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtRegion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeschlecht As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtFundtyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAnzahl_NichtBluehend As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_Bluehend As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_Weiblich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_Maennlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_Max As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_Min As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeprueftVon As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtGeprueftAm As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeprueftInfo As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFlagFilter As NORNERIO.Standard.Controls.FilterTextBox

End Class
