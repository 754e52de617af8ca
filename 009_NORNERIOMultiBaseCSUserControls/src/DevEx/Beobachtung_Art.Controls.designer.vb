Namespace DevEx
    Partial Class Beobachtung_Art
        Inherits Standard.Controls.DevEx.ctlBase

        Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
        Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents txtArt As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtArtExtended As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtNachweistyp As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtAlter As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtVerhalten As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtQualitaet As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtReproduktion As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtQuartier As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtAllochthonie As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtSubstrat As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtSubstratzustand As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtTraegerbaum As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtDeckungsgrad As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtGenauigkeitAnzahl As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents Anzahl As Anzahl
        Friend WithEvents txtEinheit As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtNachweissicherheit As Standard.Controls.DevEx.FilterTextBox
        Friend WithEvents txtAnzahlMaennlich As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtAnzahlWeiblich As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtDetails As Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemArtExtended As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemQuartier As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAllochthonie As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemSubstrat As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemSubstratzustand As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTraegerbaum As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDeckungsgrad As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemGenauigkeitAnzahl As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    End Class
End Namespace
