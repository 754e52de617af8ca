Namespace DevEx
Partial Public Class frmEditFischkataster

    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpOben As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeobachtung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGruppe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFangliste As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFang1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFang2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFang3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFang4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFang5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpVerteilung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtMasseKgGesamt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMasseKgGesamt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGrenzlaenge As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemGrenzlaenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlGesamt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlGesamt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlGesamtAdultJuvenil As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlGesamtAdultJuvenil As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlMaennlich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlMaennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlWeiblich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlWeiblich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerhalten As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQualitaet As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_01 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_01 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_02 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_02 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_03 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_03 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_04 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_04 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_05 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_05 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_06 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_06 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_07 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_07 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_08 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_08 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_09 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_09 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_10 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_11 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_12 As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_12 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
