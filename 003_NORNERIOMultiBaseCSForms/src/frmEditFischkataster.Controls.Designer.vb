Partial Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tlpAnzahl As TableLayoutPanel
    Friend WithEvents txtAnzahl_10 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_05 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_06 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_09 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_08 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_07 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_04 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_03 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_02 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_01 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderAnzahlen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelFangliste As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtAnzahl_29 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_30 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_26 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_27 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_25 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_28 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_21 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_24 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_23 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_22 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_19 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_20 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_15 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_16 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_18 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_17 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_13 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_11 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_12 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_14 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_100 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_70_80 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_60_70 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_90_100 As NORNERIO.Standard.Controls.Eingabe
End Class
