Namespace DevEx
Partial Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents txtAnzahl_13 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_14 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_15 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_16 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_17 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_18 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_19 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_20 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_21 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_22 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_23 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_24 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_25 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_26 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_27 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_28 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_29 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_30 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_31 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_32 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_33 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_34 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_35 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_36 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_36 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
