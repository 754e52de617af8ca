Namespace DevEx
Partial Class frmEditGruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArtExtended As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArtExtended As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQuartier As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQuartier As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNachweissicherheit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSubstrat As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSubstrat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSubstratzustand As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSubstratzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtTraegerbaum As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemTraegerbaum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDeckungsgrad As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemDeckungsgrad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlGenauigkeit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAnzahlGenauigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEinheit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
