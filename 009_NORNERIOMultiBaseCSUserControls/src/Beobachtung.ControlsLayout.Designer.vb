Partial Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tlpContainer As TableLayoutPanel
    Friend WithEvents tlpMiddle As TableLayoutPanel
    Friend WithEvents tlpBottom As TableLayoutPanel
    Friend WithEvents tlpTop As TableLayoutPanel
    Friend WithEvents OverViewMap As NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap
    Friend WithEvents tlpAllgemein As TableLayoutPanel
    Friend WithEvents txtHerkunft As Standard.Controls.FilterTextBox
    Friend WithEvents txtQuelle As Standard.Controls.FilterTextBox
    Friend WithEvents txtBeobachter As Standard.Controls.FilterTextBox
    Friend WithEvents txtSyncronisation As Standard.Controls.FilterTextBox
    Friend WithEvents txtSammlung As Standard.Controls.FilterTextBox
    Friend WithEvents txtBestimmer As Standard.Controls.FilterTextBox
    Friend WithEvents cmdOrtMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtRasterAssistent As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtSearch As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Panel As Panel
    Friend WithEvents cmdArtFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAllgemeinMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdArtMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdArtLiteratur As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdArtSearch As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdMapType As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents tlpArt As TableLayoutPanel
    Friend WithEvents txtQuartier As Standard.Controls.FilterTextBox
    Friend WithEvents txtQualitaet As Standard.Controls.FilterTextBox
    Friend WithEvents txtReproduktion As Standard.Controls.FilterTextBox
    Friend WithEvents txtVerhalten As Standard.Controls.FilterTextBox
    Friend WithEvents txtNachweistyp As Standard.Controls.FilterTextBox
    Friend WithEvents tlpOrt As TableLayoutPanel
    Friend WithEvents txtToleranz As Standard.Controls.FilterTextBox
    Friend WithEvents txtRegion As Standard.Controls.FilterTextBox
    Friend WithEvents txtBiotop As Standard.Controls.FilterTextBox
    Friend WithEvents txtHoehe As Standard.Controls.Eingabe 'Hoehenangabe
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.Eingabe
    Friend WithEvents txtArt As Standard.Controls.FilterTextBox
End Class
