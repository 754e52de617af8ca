Namespace BatBase
Partial Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents StatusStrip_Grid As StatusStrip
    Friend WithEvents lblStatusGrid As ToolStripStatusLabel
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents LayoutPanel As TableLayoutPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtZustand As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHabitat As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtQuartier As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cmdBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents lblBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtUnterarmlaenge As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMasse As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboGeschlecht As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtOrt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents Panel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lstAlteRingnummern As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkKarteGesendet As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblAlteRingnummern As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtGeburtsdatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblGeburtsdatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBiotop As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents Header_SonstigeAngaben As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Header_AllgemeineAngaben As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Header_WeitereAngaben As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdHeaderSonstigesDummy As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowInMapBeringung As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
End Namespace
