Partial Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
#Region "Windows Form Designer generated code "

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txteMail As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTelefon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAbteilung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDomainUser As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLogin As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkChangePWD As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOnlyProtected As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoIntern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFFHMonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkExport As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkImport As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtKennwort2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtKennwort1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboListCount As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkSQLUpdate As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSQLSelect As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboUserGroup As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkNoFalse As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HeaderBenutzerinformationen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HeaderKennwort As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HeaderRights As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelRightRechte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderUserSQL As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkDisableUserSQL As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtUserSQL As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecHeaderGroup4 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup3 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents HeaderHerkünfte As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdHerkunftAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdHerkunftDelete As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdHerkunftClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents panUserSQL As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panKennwort As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panBenutzerinformationen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panHerkuenfte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panRights As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstHerkuenfte As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cboHerkunftModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkEditKorrekturItems As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDisableHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkExportMBCS As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmdAddUserPublicDirectory As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelRightEditLogs As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelRightLoginLogs As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdModeRights As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdModeLoginLog As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdModeEditLog As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridGroupingControlLoginLogs As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents GridGroupingControlEditLogs As NORNERIO.Standard.Controls.GridGroupingEx
#End Region
End Class
