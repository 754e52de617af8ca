Partial Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdGotoEinzeldatensatz As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdGotoAddIn As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents lblWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtWeitereBeobachter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblVerwendung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSyncronisation As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblSyncronisation As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdColumnSelector As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRefreshList As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents lblGenauigkeitDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtGenauigkeitDatum As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtShapeInfo As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdBeobachtungAddNichtKartiert As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdBeobachtungAddNegativ As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtCoordsCode As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtSynonymeNummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblSynonymeNummer As ComponentFactory.Krypton.Toolkit.KryptonLabel

    Public Event Navigating As Gruppenbeobachtung.NavigatingEventHandler
    Public Event GroupChanged As Gruppenbeobachtung.GroupChangedEventHandler
    Public Event ShowInMap As Gruppenbeobachtung.ShowInMapEventHandler
    Public Event MapTypeChanged As Gruppenbeobachtung.MapTypeChangedEventHandler
    Public Event ResetMapControl As Gruppenbeobachtung.ResetMapControlEventHandler
    Public Event DisplayEPSGChange As Gruppenbeobachtung.DisplayEPSGChangeEventHandler
    Public Event EditOrt As Gruppenbeobachtung.EditOrtEventHandler
    Public Event SaveOrt As Gruppenbeobachtung.SaveOrtEventHandler
    Public Event CreateBeobachter As Gruppenbeobachtung.CreateBeobachterEventHandler
    Public Event CreateHerkunft As Gruppenbeobachtung.CreateHerkunftEventHandler
End Class
