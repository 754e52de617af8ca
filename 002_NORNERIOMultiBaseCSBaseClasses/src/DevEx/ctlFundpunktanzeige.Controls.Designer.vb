Imports System.ComponentModel
Imports DevExpress.Data.Async
Imports DevExpress.Utils
Imports DevExpress.Utils.Filtering
Imports DevExpress.Utils.MVVM
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Class ctlFundpunktanzeige
    Inherits ctlOptionsseite

#Region "Vom Designer generierter Code für Steuerelement"

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents imgFarben As ImageCollection
    Friend WithEvents chkKartenbeschriftung As CheckEdit

    Friend WithEvents cboColorTKGitter As EingabeComboListBox
    Friend WithEvents cboLineSize As EingabeComboListBox
    Friend WithEvents lblHinweisHome As LabelControl
    Friend WithEvents lblSize As LabelControl
    Friend WithEvents lblColor As LabelControl
    Friend WithEvents lblVerlauf As LabelControl
    Friend WithEvents lbl0 As LabelControl
    Friend WithEvents cboSize0 As EingabeComboListBox
    Friend WithEvents cboColor0 As EingabeComboListBox
    Friend WithEvents chkVerlauf0 As CheckEdit
    Friend WithEvents lbl256 As LabelControl
    Friend WithEvents cboSize256 As EingabeComboListBox
    Friend WithEvents cboColor256 As EingabeComboListBox
    Friend WithEvents chkVerlauf256 As CheckEdit
    Friend WithEvents lbl64 As LabelControl
    Friend WithEvents cboSize64 As EingabeComboListBox
    Friend WithEvents cboColor64 As EingabeComboListBox
    Friend WithEvents chkVerlauf64 As CheckEdit
    Friend WithEvents lbl16 As LabelControl
    Friend WithEvents cboSize16 As EingabeComboListBox
    Friend WithEvents cboColor16 As EingabeComboListBox
    Friend WithEvents chkVerlauf16 As CheckEdit
    Friend WithEvents lbl4 As LabelControl
    Friend WithEvents cboSize4 As EingabeComboListBox
    Friend WithEvents cboColor4 As EingabeComboListBox
    Friend WithEvents chkVerlauf4 As CheckEdit
    Friend WithEvents lbl2 As LabelControl
    Friend WithEvents cboSize2 As EingabeComboListBox
    Friend WithEvents cboColor2 As EingabeComboListBox
    Friend WithEvents chkVerlauf2 As CheckEdit
    Friend WithEvents lbl1 As LabelControl
    Friend WithEvents cboSize1 As EingabeComboListBox
    Friend WithEvents cboColor1 As EingabeComboListBox
    Friend WithEvents chkVerlauf1 As CheckEdit
    Friend WithEvents txtZeitraum1 As EingabeText
    Friend WithEvents txtZeitraum2 As EingabeText
    Friend WithEvents txtZeitraum3 As EingabeText
    Friend WithEvents txtZeitraum4 As EingabeText
    Friend WithEvents cboColorDiagramm As EingabeComboListBox
    Friend WithEvents chkLegende As CheckEdit
    Friend WithEvents lblZeitraumSize As LabelControl
    Friend WithEvents lblZeitraumColor As LabelControl
    Friend WithEvents lblZeitraumVerlauf As LabelControl
#End Region

End Class
End Namespace
