Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel As Panel
    Friend WithEvents PanelGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdBeobachtungAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents tlpTop As TableLayoutPanel
    Friend WithEvents HeaderOrtsdetails As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HeaderOrt As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents cmdOrtSearch As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtEdit As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Details_Ort As DevEx.Zusatzmodule_Details_Ort
    Friend WithEvents Zusatzmodule_Details_Grossvoegel As Zusatzmodule_Details_Grossvoegel
    Friend WithEvents Zusatzmodule_Details_Fische_Standard As Zusatzmodule_Details_Fische_Standard
    Friend WithEvents Zusatzmodule_Daten_Großvoegel As Zusatzmodule_Daten_Grossvoegel
    Friend WithEvents Zusatzmodule_Daten_Fische_Standard As Zusatzmodule_Daten_Fische_Standard
    Friend WithEvents Zusatzmodule_Daten As Zusatzmodule_Daten
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdBeobachtungAddNegativ As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Daten_Gewoelle As Zusatzmodule_Daten_Gewoelle
    Friend WithEvents cmdAufnahmeAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAufnahmeSearch As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdSaveData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Details_Gewoelle As Zusatzmodule_Details_Gewoelle
    Friend WithEvents cmdColumnSelector As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRefreshList As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdBeobachtungAddNichtKartiert As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Details_Biber As Zusatzmodule_Details_Biber
    Friend WithEvents Zusatzmodule_Biberrevieritems As Zusatzmodule_Biberrevieritems
    Friend WithEvents cmdGotoParent As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEmptyItem As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowFilterBar As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Journal As Zusatzmodule_Journal
End Class
