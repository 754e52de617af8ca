Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlBatBase
    Inherits ctlOptionsseite

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkCountRingnummer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBBeringer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBOrt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBArt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBAlter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBQuartier = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBGeschlecht = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBHabitat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBReproduktion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBBiotop = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBQuartiertyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBZustand = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFinder = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWOrt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWQuartier = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAnschrift = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtEMailBetreff = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEMailBody = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.chkUseSMTP = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSMTPSendCopyToSender = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSMTPSenderName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSMTPSenderAdress = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSMTPServer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSMTPUsername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSMTPPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCountRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBAlter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBQuartier = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBGeschlecht = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBHabitat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBQuartiertyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBZustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWFinder = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWQuartier = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnschrift = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEMailBetreff = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEMailBody = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseSMTP = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPSendCopyToSender = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPSenderName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPSenderAdress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPServer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPUsername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSMTPPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCountRingnummer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBBeringer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBOrt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBAlter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBQuartier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBGeschlecht.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBHabitat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBReproduktion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBBiotop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBZustand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFinder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWOrt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWQuartier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSMTP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSMTPSendCopyToSender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCountRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBQuartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBGeschlecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBHabitat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBQuartiertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBZustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWFinder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWQuartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMailBetreff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMailBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseSMTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPSendCopyToSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPSenderName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPSenderAdress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSMTPPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkCountRingnummer)
        Me.LayoutMain.Controls.Add(Me.chkBBeringer)
        Me.LayoutMain.Controls.Add(Me.chkBDatum)
        Me.LayoutMain.Controls.Add(Me.chkBOrt)
        Me.LayoutMain.Controls.Add(Me.chkBArt)
        Me.LayoutMain.Controls.Add(Me.chkBAlter)
        Me.LayoutMain.Controls.Add(Me.chkBQuartier)
        Me.LayoutMain.Controls.Add(Me.chkBGeschlecht)
        Me.LayoutMain.Controls.Add(Me.chkBHabitat)
        Me.LayoutMain.Controls.Add(Me.chkBReproduktion)
        Me.LayoutMain.Controls.Add(Me.chkBBiotop)
        Me.LayoutMain.Controls.Add(Me.chkBQuartiertyp)
        Me.LayoutMain.Controls.Add(Me.chkBZustand)
        Me.LayoutMain.Controls.Add(Me.chkWFinder)
        Me.LayoutMain.Controls.Add(Me.chkWDatum)
        Me.LayoutMain.Controls.Add(Me.chkWOrt)
        Me.LayoutMain.Controls.Add(Me.chkWQuartier)
        Me.LayoutMain.Controls.Add(Me.txtAnschrift)
        Me.LayoutMain.Controls.Add(Me.txtEMailBetreff)
        Me.LayoutMain.Controls.Add(Me.txtEMailBody)
        Me.LayoutMain.Controls.Add(Me.chkUseSMTP)
        Me.LayoutMain.Controls.Add(Me.chkSMTPSendCopyToSender)
        Me.LayoutMain.Controls.Add(Me.txtSMTPSenderName)
        Me.LayoutMain.Controls.Add(Me.txtSMTPSenderAdress)
        Me.LayoutMain.Controls.Add(Me.txtSMTPServer)
        Me.LayoutMain.Controls.Add(Me.txtSMTPUsername)
        Me.LayoutMain.Controls.Add(Me.txtSMTPPassword)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkCountRingnummer
        '
        Me.chkCountRingnummer.AccessibleDescription = "Zählt die Ringnummer beim nächsten Datensatz um eins hoch."
        Me.chkCountRingnummer.AccessibleName = "Ringnummer hochzählen"
        Me.chkCountRingnummer.Location = New System.Drawing.Point(12, 35)
        Me.chkCountRingnummer.Name = "chkCountRingnummer"
        Me.chkCountRingnummer.Properties.Caption = "Ringnummer hochzählen"
        Me.chkCountRingnummer.Size = New System.Drawing.Size(536, 20)
        Me.chkCountRingnummer.StyleController = Me.LayoutMain
        Me.chkCountRingnummer.TabIndex = 0
        '
        'chkBBeringer
        '
        Me.chkBBeringer.AccessibleDescription = "Übernimmt den Beringer in den nächsten Datensatz."
        Me.chkBBeringer.AccessibleName = "Beringer merken"
        Me.chkBBeringer.Location = New System.Drawing.Point(12, 61)
        Me.chkBBeringer.Name = "chkBBeringer"
        Me.chkBBeringer.Properties.Caption = "Beringer merken"
        Me.chkBBeringer.Size = New System.Drawing.Size(536, 20)
        Me.chkBBeringer.StyleController = Me.LayoutMain
        Me.chkBBeringer.TabIndex = 1
        '
        'chkBDatum
        '
        Me.chkBDatum.AccessibleDescription = "Übernimmt das Beringungsdatum in den nächsten Datensatz."
        Me.chkBDatum.AccessibleName = "Beringungsdatum merken"
        Me.chkBDatum.Location = New System.Drawing.Point(12, 87)
        Me.chkBDatum.Name = "chkBDatum"
        Me.chkBDatum.Properties.Caption = "Beringungsdatum merken"
        Me.chkBDatum.Size = New System.Drawing.Size(536, 20)
        Me.chkBDatum.StyleController = Me.LayoutMain
        Me.chkBDatum.TabIndex = 2
        '
        'chkBOrt
        '
        Me.chkBOrt.AccessibleDescription = "Übernimmt den Beringungsort in den nächsten Datensatz."
        Me.chkBOrt.AccessibleName = "Beringungsort merken"
        Me.chkBOrt.Location = New System.Drawing.Point(12, 113)
        Me.chkBOrt.Name = "chkBOrt"
        Me.chkBOrt.Properties.Caption = "Beringungsort merken"
        Me.chkBOrt.Size = New System.Drawing.Size(536, 20)
        Me.chkBOrt.StyleController = Me.LayoutMain
        Me.chkBOrt.TabIndex = 3
        '
        'chkBArt
        '
        Me.chkBArt.AccessibleDescription = "Übernimmt die Art in den nächsten Datensatz."
        Me.chkBArt.AccessibleName = "Art merken"
        Me.chkBArt.Location = New System.Drawing.Point(12, 139)
        Me.chkBArt.Name = "chkBArt"
        Me.chkBArt.Properties.Caption = "Art merken"
        Me.chkBArt.Size = New System.Drawing.Size(536, 20)
        Me.chkBArt.StyleController = Me.LayoutMain
        Me.chkBArt.TabIndex = 4
        '
        'chkBAlter
        '
        Me.chkBAlter.AccessibleDescription = "Übernimmt das Alter in den nächsten Datensatz."
        Me.chkBAlter.AccessibleName = "Alter merken"
        Me.chkBAlter.Location = New System.Drawing.Point(12, 165)
        Me.chkBAlter.Name = "chkBAlter"
        Me.chkBAlter.Properties.Caption = "Alter merken"
        Me.chkBAlter.Size = New System.Drawing.Size(536, 20)
        Me.chkBAlter.StyleController = Me.LayoutMain
        Me.chkBAlter.TabIndex = 5
        '
        'chkBQuartier
        '
        Me.chkBQuartier.AccessibleDescription = "Übernimmt das Quartier in den nächsten Datensatz."
        Me.chkBQuartier.AccessibleName = "Quartier merken"
        Me.chkBQuartier.Location = New System.Drawing.Point(12, 191)
        Me.chkBQuartier.Name = "chkBQuartier"
        Me.chkBQuartier.Properties.Caption = "Quartier merken"
        Me.chkBQuartier.Size = New System.Drawing.Size(536, 20)
        Me.chkBQuartier.StyleController = Me.LayoutMain
        Me.chkBQuartier.TabIndex = 6
        '
        'chkBGeschlecht
        '
        Me.chkBGeschlecht.AccessibleDescription = "Übernimmt das Geschlecht in den nächsten Datensatz."
        Me.chkBGeschlecht.AccessibleName = "Geschlecht merken"
        Me.chkBGeschlecht.Location = New System.Drawing.Point(12, 217)
        Me.chkBGeschlecht.Name = "chkBGeschlecht"
        Me.chkBGeschlecht.Properties.Caption = "Geschlecht merken"
        Me.chkBGeschlecht.Size = New System.Drawing.Size(536, 20)
        Me.chkBGeschlecht.StyleController = Me.LayoutMain
        Me.chkBGeschlecht.TabIndex = 7
        '
        'chkBHabitat
        '
        Me.chkBHabitat.AccessibleDescription = "Übernimmt das Habitat in den nächsten Datensatz."
        Me.chkBHabitat.AccessibleName = "Habitat merken"
        Me.chkBHabitat.Location = New System.Drawing.Point(12, 243)
        Me.chkBHabitat.Name = "chkBHabitat"
        Me.chkBHabitat.Properties.Caption = "Habitat merken"
        Me.chkBHabitat.Size = New System.Drawing.Size(536, 20)
        Me.chkBHabitat.StyleController = Me.LayoutMain
        Me.chkBHabitat.TabIndex = 8
        '
        'chkBReproduktion
        '
        Me.chkBReproduktion.AccessibleDescription = "Übernimmt die Reproduktion in den nächsten Datensatz."
        Me.chkBReproduktion.AccessibleName = "Reproduktion merken"
        Me.chkBReproduktion.Location = New System.Drawing.Point(12, 269)
        Me.chkBReproduktion.Name = "chkBReproduktion"
        Me.chkBReproduktion.Properties.Caption = "Reproduktion merken"
        Me.chkBReproduktion.Size = New System.Drawing.Size(536, 20)
        Me.chkBReproduktion.StyleController = Me.LayoutMain
        Me.chkBReproduktion.TabIndex = 9
        '
        'chkBBiotop
        '
        Me.chkBBiotop.AccessibleDescription = "Übernimmt das Biotop in den nächsten Datensatz."
        Me.chkBBiotop.AccessibleName = "Biotop merken"
        Me.chkBBiotop.Location = New System.Drawing.Point(12, 295)
        Me.chkBBiotop.Name = "chkBBiotop"
        Me.chkBBiotop.Properties.Caption = "Biotop merken"
        Me.chkBBiotop.Size = New System.Drawing.Size(536, 20)
        Me.chkBBiotop.StyleController = Me.LayoutMain
        Me.chkBBiotop.TabIndex = 10
        '
        'chkBQuartiertyp
        '
        Me.chkBQuartiertyp.AccessibleDescription = "Übernimmt den Quartiertyp in den nächsten Datensatz."
        Me.chkBQuartiertyp.AccessibleName = "Quartiertyp merken"
        Me.chkBQuartiertyp.Location = New System.Drawing.Point(12, 321)
        Me.chkBQuartiertyp.Name = "chkBQuartiertyp"
        Me.chkBQuartiertyp.Properties.Caption = "Quartiertyp merken"
        Me.chkBQuartiertyp.Size = New System.Drawing.Size(536, 20)
        Me.chkBQuartiertyp.StyleController = Me.LayoutMain
        Me.chkBQuartiertyp.TabIndex = 11
        '
        'chkBZustand
        '
        Me.chkBZustand.AccessibleDescription = "Übernimmt den Zustand in den nächsten Datensatz."
        Me.chkBZustand.AccessibleName = "Zustand merken"
        Me.chkBZustand.Location = New System.Drawing.Point(12, 347)
        Me.chkBZustand.Name = "chkBZustand"
        Me.chkBZustand.Properties.Caption = "Zustand merken"
        Me.chkBZustand.Size = New System.Drawing.Size(536, 20)
        Me.chkBZustand.StyleController = Me.LayoutMain
        Me.chkBZustand.TabIndex = 12
        '
        'chkWFinder
        '
        Me.chkWFinder.AccessibleDescription = "Übernimmt den Finder in den nächsten Wiederfund."
        Me.chkWFinder.AccessibleName = "Finder merken"
        Me.chkWFinder.Location = New System.Drawing.Point(12, 373)
        Me.chkWFinder.Name = "chkWFinder"
        Me.chkWFinder.Properties.Caption = "Finder merken"
        Me.chkWFinder.Size = New System.Drawing.Size(536, 20)
        Me.chkWFinder.StyleController = Me.LayoutMain
        Me.chkWFinder.TabIndex = 13
        '
        'chkWDatum
        '
        Me.chkWDatum.AccessibleDescription = "Übernimmt das Wiederfunddatum in den nächsten Wiederfund."
        Me.chkWDatum.AccessibleName = "Wiederfunddatum merken"
        Me.chkWDatum.Location = New System.Drawing.Point(12, 399)
        Me.chkWDatum.Name = "chkWDatum"
        Me.chkWDatum.Properties.Caption = "Wiederfunddatum merken"
        Me.chkWDatum.Size = New System.Drawing.Size(536, 20)
        Me.chkWDatum.StyleController = Me.LayoutMain
        Me.chkWDatum.TabIndex = 14
        '
        'chkWOrt
        '
        Me.chkWOrt.AccessibleDescription = "Übernimmt den Fundort in den nächsten Wiederfund."
        Me.chkWOrt.AccessibleName = "Fundort merken"
        Me.chkWOrt.Location = New System.Drawing.Point(12, 425)
        Me.chkWOrt.Name = "chkWOrt"
        Me.chkWOrt.Properties.Caption = "Fundort merken"
        Me.chkWOrt.Size = New System.Drawing.Size(536, 20)
        Me.chkWOrt.StyleController = Me.LayoutMain
        Me.chkWOrt.TabIndex = 15
        '
        'chkWQuartier
        '
        Me.chkWQuartier.AccessibleDescription = "Übernimmt das Quartier in den nächsten Wiederfund."
        Me.chkWQuartier.AccessibleName = "Quartier merken"
        Me.chkWQuartier.Location = New System.Drawing.Point(12, 451)
        Me.chkWQuartier.Name = "chkWQuartier"
        Me.chkWQuartier.Properties.Caption = "Quartier merken"
        Me.chkWQuartier.Size = New System.Drawing.Size(536, 20)
        Me.chkWQuartier.StyleController = Me.LayoutMain
        Me.chkWQuartier.TabIndex = 16
        '
        'txtAnschrift
        '
        Me.txtAnschrift.AccessibleDescription = "Die Anschrift der Beringungszentrale, wie sie auf Wiederfundkarten erscheint."
        Me.txtAnschrift.AccessibleName = "Anschrift"
        Me.txtAnschrift.Location = New System.Drawing.Point(12, 477)
        Me.txtAnschrift.Name = "txtAnschrift"
        Me.txtAnschrift.Size = New System.Drawing.Size(536, 120)
        Me.txtAnschrift.TabIndex = 17
        '
        'txtEMailBetreff
        '
        Me.txtEMailBetreff.AccessibleDescription = "Der Betreff der E-Mail, mit der eine Wiederfundkarte versandt wird."
        Me.txtEMailBetreff.AccessibleName = "Betreff"
        Me.txtEMailBetreff.Location = New System.Drawing.Point(12, 503)
        Me.txtEMailBetreff.Name = "txtEMailBetreff"
        Me.txtEMailBetreff.Size = New System.Drawing.Size(536, 20)
        Me.txtEMailBetreff.TabIndex = 18
        '
        'txtEMailBody
        '
        Me.txtEMailBody.AccessibleDescription = "Der Text der E-Mail, mit der eine Wiederfundkarte versandt wird."
        Me.txtEMailBody.AccessibleName = "Nachrichtentext"
        Me.txtEMailBody.Location = New System.Drawing.Point(12, 529)
        Me.txtEMailBody.Name = "txtEMailBody"
        Me.txtEMailBody.Size = New System.Drawing.Size(536, 120)
        Me.txtEMailBody.TabIndex = 19
        '
        'chkUseSMTP
        '
        Me.chkUseSMTP.AccessibleDescription = "Versendet die E-Mail über einen SMTP-Server statt über das E-Mail-Programm."
        Me.chkUseSMTP.AccessibleName = "E-Mail per SMTP versenden"
        Me.chkUseSMTP.Location = New System.Drawing.Point(12, 555)
        Me.chkUseSMTP.Name = "chkUseSMTP"
        Me.chkUseSMTP.Properties.Caption = "E-Mail per SMTP versenden"
        Me.chkUseSMTP.Size = New System.Drawing.Size(536, 20)
        Me.chkUseSMTP.StyleController = Me.LayoutMain
        Me.chkUseSMTP.TabIndex = 20
        '
        'chkSMTPSendCopyToSender
        '
        Me.chkSMTPSendCopyToSender.AccessibleDescription = "Schickt dem Absender eine Kopie der versandten E-Mail."
        Me.chkSMTPSendCopyToSender.AccessibleName = "Kopie der E-Mail an den Absender senden"
        Me.chkSMTPSendCopyToSender.Location = New System.Drawing.Point(12, 581)
        Me.chkSMTPSendCopyToSender.Name = "chkSMTPSendCopyToSender"
        Me.chkSMTPSendCopyToSender.Properties.Caption = "Kopie der E-Mail an den Absender senden"
        Me.chkSMTPSendCopyToSender.Size = New System.Drawing.Size(536, 20)
        Me.chkSMTPSendCopyToSender.StyleController = Me.LayoutMain
        Me.chkSMTPSendCopyToSender.TabIndex = 21
        '
        'txtSMTPSenderName
        '
        Me.txtSMTPSenderName.AccessibleDescription = "Der Name, der als Absender erscheint."
        Me.txtSMTPSenderName.AccessibleName = "Absender"
        Me.txtSMTPSenderName.Location = New System.Drawing.Point(12, 607)
        Me.txtSMTPSenderName.Name = "txtSMTPSenderName"
        Me.txtSMTPSenderName.Size = New System.Drawing.Size(536, 20)
        Me.txtSMTPSenderName.TabIndex = 22
        '
        'txtSMTPSenderAdress
        '
        Me.txtSMTPSenderAdress.AccessibleDescription = "Die E-Mail-Adresse, die als Absender erscheint."
        Me.txtSMTPSenderAdress.AccessibleName = "Absender-Adresse"
        Me.txtSMTPSenderAdress.Location = New System.Drawing.Point(12, 633)
        Me.txtSMTPSenderAdress.Name = "txtSMTPSenderAdress"
        Me.txtSMTPSenderAdress.Size = New System.Drawing.Size(536, 20)
        Me.txtSMTPSenderAdress.TabIndex = 23
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.AccessibleDescription = "Der SMTP-Server, über den versandt wird."
        Me.txtSMTPServer.AccessibleName = "SMTP-Server"
        Me.txtSMTPServer.Location = New System.Drawing.Point(12, 659)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(536, 20)
        Me.txtSMTPServer.TabIndex = 24
        '
        'txtSMTPUsername
        '
        Me.txtSMTPUsername.AccessibleDescription = "Der Benutzername für die Anmeldung am SMTP-Server."
        Me.txtSMTPUsername.AccessibleName = "Benutzername"
        Me.txtSMTPUsername.Location = New System.Drawing.Point(12, 685)
        Me.txtSMTPUsername.Name = "txtSMTPUsername"
        Me.txtSMTPUsername.Size = New System.Drawing.Size(536, 20)
        Me.txtSMTPUsername.TabIndex = 25
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.AccessibleDescription = "Das Kennwort für die Anmeldung am SMTP-Server."
        Me.txtSMTPPassword.AccessibleName = "Kennwort"
        Me.txtSMTPPassword.Location = New System.Drawing.Point(12, 711)
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.Size = New System.Drawing.Size(536, 20)
        Me.txtSMTPPassword.TabIndex = 26
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp1, Me.grp2, Me.grp3, Me.grp4, Me.grp5, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grp1
        '
        Me.grp1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grp1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCountRingnummer, Me.itemBBeringer, Me.itemBDatum, Me.itemBOrt, Me.itemBArt, Me.itemBAlter, Me.itemBQuartier, Me.itemBGeschlecht, Me.itemBHabitat, Me.itemBReproduktion, Me.itemBBiotop, Me.itemBQuartiertyp, Me.itemBZustand})
        Me.grp1.Location = New System.Drawing.Point(0, 0)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(560, 335)
        Me.grp1.Text = "Eingabehilfen für Beringungen"
        '
        'grp2
        '
        Me.grp2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grp2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemWFinder, Me.itemWDatum, Me.itemWOrt, Me.itemWQuartier})
        Me.grp2.Location = New System.Drawing.Point(0, 335)
        Me.grp2.Name = "grp2"
        Me.grp2.Size = New System.Drawing.Size(560, 119)
        Me.grp2.Text = "Eingabehilfen für Wiederfunde"
        '
        'grp3
        '
        Me.grp3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grp3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnschrift})
        Me.grp3.Location = New System.Drawing.Point(0, 454)
        Me.grp3.Name = "grp3"
        Me.grp3.Size = New System.Drawing.Size(560, 173)
        Me.grp3.Text = "Anschrift der Beringungszentrale"
        '
        'grp4
        '
        Me.grp4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grp4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEMailBetreff, Me.itemEMailBody})
        Me.grp4.Location = New System.Drawing.Point(0, 627)
        Me.grp4.Name = "grp4"
        Me.grp4.Size = New System.Drawing.Size(560, 199)
        Me.grp4.Text = "E-Mail-Versand für Wiederfundkarten"
        '
        'grp5
        '
        Me.grp5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grp5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseSMTP, Me.itemSMTPSendCopyToSender, Me.itemSMTPSenderName, Me.itemSMTPSenderAdress, Me.itemSMTPServer, Me.itemSMTPUsername, Me.itemSMTPPassword})
        Me.grp5.Location = New System.Drawing.Point(0, 826)
        Me.grp5.Name = "grp5"
        Me.grp5.Size = New System.Drawing.Size(560, 205)
        Me.grp5.Text = "E-Mail-Versand per SMTP"
        '
        'itemCountRingnummer
        '
        Me.itemCountRingnummer.Control = Me.chkCountRingnummer
        Me.itemCountRingnummer.Location = New System.Drawing.Point(0, 0)
        Me.itemCountRingnummer.Name = "itemCountRingnummer"
        Me.itemCountRingnummer.Size = New System.Drawing.Size(540, 24)
        Me.itemCountRingnummer.TextVisible = False
        '
        'itemBBeringer
        '
        Me.itemBBeringer.Control = Me.chkBBeringer
        Me.itemBBeringer.Location = New System.Drawing.Point(0, 24)
        Me.itemBBeringer.Name = "itemBBeringer"
        Me.itemBBeringer.Size = New System.Drawing.Size(540, 24)
        Me.itemBBeringer.TextVisible = False
        '
        'itemBDatum
        '
        Me.itemBDatum.Control = Me.chkBDatum
        Me.itemBDatum.Location = New System.Drawing.Point(0, 48)
        Me.itemBDatum.Name = "itemBDatum"
        Me.itemBDatum.Size = New System.Drawing.Size(540, 24)
        Me.itemBDatum.TextVisible = False
        '
        'itemBOrt
        '
        Me.itemBOrt.Control = Me.chkBOrt
        Me.itemBOrt.Location = New System.Drawing.Point(0, 72)
        Me.itemBOrt.Name = "itemBOrt"
        Me.itemBOrt.Size = New System.Drawing.Size(540, 24)
        Me.itemBOrt.TextVisible = False
        '
        'itemBArt
        '
        Me.itemBArt.Control = Me.chkBArt
        Me.itemBArt.Location = New System.Drawing.Point(0, 96)
        Me.itemBArt.Name = "itemBArt"
        Me.itemBArt.Size = New System.Drawing.Size(540, 24)
        Me.itemBArt.TextVisible = False
        '
        'itemBAlter
        '
        Me.itemBAlter.Control = Me.chkBAlter
        Me.itemBAlter.Location = New System.Drawing.Point(0, 120)
        Me.itemBAlter.Name = "itemBAlter"
        Me.itemBAlter.Size = New System.Drawing.Size(540, 24)
        Me.itemBAlter.TextVisible = False
        '
        'itemBQuartier
        '
        Me.itemBQuartier.Control = Me.chkBQuartier
        Me.itemBQuartier.Location = New System.Drawing.Point(0, 144)
        Me.itemBQuartier.Name = "itemBQuartier"
        Me.itemBQuartier.Size = New System.Drawing.Size(540, 24)
        Me.itemBQuartier.TextVisible = False
        '
        'itemBGeschlecht
        '
        Me.itemBGeschlecht.Control = Me.chkBGeschlecht
        Me.itemBGeschlecht.Location = New System.Drawing.Point(0, 168)
        Me.itemBGeschlecht.Name = "itemBGeschlecht"
        Me.itemBGeschlecht.Size = New System.Drawing.Size(540, 24)
        Me.itemBGeschlecht.TextVisible = False
        '
        'itemBHabitat
        '
        Me.itemBHabitat.Control = Me.chkBHabitat
        Me.itemBHabitat.Location = New System.Drawing.Point(0, 192)
        Me.itemBHabitat.Name = "itemBHabitat"
        Me.itemBHabitat.Size = New System.Drawing.Size(540, 24)
        Me.itemBHabitat.TextVisible = False
        '
        'itemBReproduktion
        '
        Me.itemBReproduktion.Control = Me.chkBReproduktion
        Me.itemBReproduktion.Location = New System.Drawing.Point(0, 216)
        Me.itemBReproduktion.Name = "itemBReproduktion"
        Me.itemBReproduktion.Size = New System.Drawing.Size(540, 24)
        Me.itemBReproduktion.TextVisible = False
        '
        'itemBBiotop
        '
        Me.itemBBiotop.Control = Me.chkBBiotop
        Me.itemBBiotop.Location = New System.Drawing.Point(0, 240)
        Me.itemBBiotop.Name = "itemBBiotop"
        Me.itemBBiotop.Size = New System.Drawing.Size(540, 24)
        Me.itemBBiotop.TextVisible = False
        '
        'itemBQuartiertyp
        '
        Me.itemBQuartiertyp.Control = Me.chkBQuartiertyp
        Me.itemBQuartiertyp.Location = New System.Drawing.Point(0, 264)
        Me.itemBQuartiertyp.Name = "itemBQuartiertyp"
        Me.itemBQuartiertyp.Size = New System.Drawing.Size(540, 24)
        Me.itemBQuartiertyp.TextVisible = False
        '
        'itemBZustand
        '
        Me.itemBZustand.Control = Me.chkBZustand
        Me.itemBZustand.Location = New System.Drawing.Point(0, 288)
        Me.itemBZustand.Name = "itemBZustand"
        Me.itemBZustand.Size = New System.Drawing.Size(540, 24)
        Me.itemBZustand.TextVisible = False
        '
        'itemWFinder
        '
        Me.itemWFinder.Control = Me.chkWFinder
        Me.itemWFinder.Location = New System.Drawing.Point(0, 0)
        Me.itemWFinder.Name = "itemWFinder"
        Me.itemWFinder.Size = New System.Drawing.Size(540, 24)
        Me.itemWFinder.TextVisible = False
        '
        'itemWDatum
        '
        Me.itemWDatum.Control = Me.chkWDatum
        Me.itemWDatum.Location = New System.Drawing.Point(0, 24)
        Me.itemWDatum.Name = "itemWDatum"
        Me.itemWDatum.Size = New System.Drawing.Size(540, 24)
        Me.itemWDatum.TextVisible = False
        '
        'itemWOrt
        '
        Me.itemWOrt.Control = Me.chkWOrt
        Me.itemWOrt.Location = New System.Drawing.Point(0, 48)
        Me.itemWOrt.Name = "itemWOrt"
        Me.itemWOrt.Size = New System.Drawing.Size(540, 24)
        Me.itemWOrt.TextVisible = False
        '
        'itemWQuartier
        '
        Me.itemWQuartier.Control = Me.chkWQuartier
        Me.itemWQuartier.Location = New System.Drawing.Point(0, 72)
        Me.itemWQuartier.Name = "itemWQuartier"
        Me.itemWQuartier.Size = New System.Drawing.Size(540, 24)
        Me.itemWQuartier.TextVisible = False
        '
        'itemAnschrift
        '
        Me.itemAnschrift.Control = Me.txtAnschrift
        Me.itemAnschrift.Location = New System.Drawing.Point(0, 0)
        Me.itemAnschrift.MaxSize = New System.Drawing.Size(0, 0)
        Me.itemAnschrift.MinSize = New System.Drawing.Size(0, 120)
        Me.itemAnschrift.Name = "itemAnschrift"
        Me.itemAnschrift.Size = New System.Drawing.Size(540, 150)
        Me.itemAnschrift.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAnschrift.Text = "&Anschrift"
        Me.itemAnschrift.TextLocation = DevExpress.Utils.Locations.Top
        '
        'itemEMailBetreff
        '
        Me.itemEMailBetreff.Control = Me.txtEMailBetreff
        Me.itemEMailBetreff.Location = New System.Drawing.Point(0, 0)
        Me.itemEMailBetreff.Name = "itemEMailBetreff"
        Me.itemEMailBetreff.Size = New System.Drawing.Size(540, 26)
        Me.itemEMailBetreff.Text = "&Betreff"
        '
        'itemEMailBody
        '
        Me.itemEMailBody.Control = Me.txtEMailBody
        Me.itemEMailBody.Location = New System.Drawing.Point(0, 26)
        Me.itemEMailBody.MaxSize = New System.Drawing.Size(0, 0)
        Me.itemEMailBody.MinSize = New System.Drawing.Size(0, 120)
        Me.itemEMailBody.Name = "itemEMailBody"
        Me.itemEMailBody.Size = New System.Drawing.Size(540, 150)
        Me.itemEMailBody.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEMailBody.Text = "&Nachrichtentext"
        Me.itemEMailBody.TextLocation = DevExpress.Utils.Locations.Top
        '
        'itemUseSMTP
        '
        Me.itemUseSMTP.Control = Me.chkUseSMTP
        Me.itemUseSMTP.Location = New System.Drawing.Point(0, 0)
        Me.itemUseSMTP.Name = "itemUseSMTP"
        Me.itemUseSMTP.Size = New System.Drawing.Size(540, 26)
        Me.itemUseSMTP.TextVisible = False
        '
        'itemSMTPSendCopyToSender
        '
        Me.itemSMTPSendCopyToSender.Control = Me.chkSMTPSendCopyToSender
        Me.itemSMTPSendCopyToSender.Location = New System.Drawing.Point(0, 26)
        Me.itemSMTPSendCopyToSender.Name = "itemSMTPSendCopyToSender"
        Me.itemSMTPSendCopyToSender.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPSendCopyToSender.TextVisible = False
        '
        'itemSMTPSenderName
        '
        Me.itemSMTPSenderName.Control = Me.txtSMTPSenderName
        Me.itemSMTPSenderName.Location = New System.Drawing.Point(0, 52)
        Me.itemSMTPSenderName.Name = "itemSMTPSenderName"
        Me.itemSMTPSenderName.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPSenderName.Text = "Absen&der"
        '
        'itemSMTPSenderAdress
        '
        Me.itemSMTPSenderAdress.Control = Me.txtSMTPSenderAdress
        Me.itemSMTPSenderAdress.Location = New System.Drawing.Point(0, 78)
        Me.itemSMTPSenderAdress.Name = "itemSMTPSenderAdress"
        Me.itemSMTPSenderAdress.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPSenderAdress.Text = "Absender-Adres&se"
        '
        'itemSMTPServer
        '
        Me.itemSMTPServer.Control = Me.txtSMTPServer
        Me.itemSMTPServer.Location = New System.Drawing.Point(0, 104)
        Me.itemSMTPServer.Name = "itemSMTPServer"
        Me.itemSMTPServer.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPServer.Text = "SMTP-Ser&ver"
        '
        'itemSMTPUsername
        '
        Me.itemSMTPUsername.Control = Me.txtSMTPUsername
        Me.itemSMTPUsername.Location = New System.Drawing.Point(0, 130)
        Me.itemSMTPUsername.Name = "itemSMTPUsername"
        Me.itemSMTPUsername.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPUsername.Text = "Ben&utzername"
        '
        'itemSMTPPassword
        '
        Me.itemSMTPPassword.Control = Me.txtSMTPPassword
        Me.itemSMTPPassword.Location = New System.Drawing.Point(0, 156)
        Me.itemSMTPPassword.Name = "itemSMTPPassword"
        Me.itemSMTPPassword.Size = New System.Drawing.Size(540, 26)
        Me.itemSMTPPassword.Text = "&Kennwort"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 951)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlBatBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlBatBase"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkCountRingnummer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBBeringer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBOrt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBAlter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBQuartier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBGeschlecht.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBHabitat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBReproduktion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBBiotop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBZustand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFinder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWOrt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWQuartier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSMTP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSMTPSendCopyToSender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCountRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBQuartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBGeschlecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBHabitat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBQuartiertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBZustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWFinder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWQuartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMailBetreff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMailBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseSMTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPSendCopyToSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPSenderName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPSenderAdress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSMTPPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents chkCountRingnummer As CheckEdit
    Friend WithEvents chkBBeringer As CheckEdit
    Friend WithEvents chkBDatum As CheckEdit
    Friend WithEvents chkBOrt As CheckEdit
    Friend WithEvents chkBArt As CheckEdit
    Friend WithEvents chkBAlter As CheckEdit
    Friend WithEvents chkBQuartier As CheckEdit
    Friend WithEvents chkBGeschlecht As CheckEdit
    Friend WithEvents chkBHabitat As CheckEdit
    Friend WithEvents chkBReproduktion As CheckEdit
    Friend WithEvents chkBBiotop As CheckEdit
    Friend WithEvents chkBQuartiertyp As CheckEdit
    Friend WithEvents chkBZustand As CheckEdit
    Friend WithEvents chkWFinder As CheckEdit
    Friend WithEvents chkWDatum As CheckEdit
    Friend WithEvents chkWOrt As CheckEdit
    Friend WithEvents chkWQuartier As CheckEdit
    Friend WithEvents txtAnschrift As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtEMailBetreff As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEMailBody As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents chkUseSMTP As CheckEdit
    Friend WithEvents chkSMTPSendCopyToSender As CheckEdit
    Friend WithEvents txtSMTPSenderName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSMTPSenderAdress As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSMTPServer As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSMTPUsername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSMTPPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents grp1 As LayoutControlGroup
    Friend WithEvents grp2 As LayoutControlGroup
    Friend WithEvents grp3 As LayoutControlGroup
    Friend WithEvents grp4 As LayoutControlGroup
    Friend WithEvents grp5 As LayoutControlGroup
    Friend WithEvents itemCountRingnummer As LayoutControlItem
    Friend WithEvents itemBBeringer As LayoutControlItem
    Friend WithEvents itemBDatum As LayoutControlItem
    Friend WithEvents itemBOrt As LayoutControlItem
    Friend WithEvents itemBArt As LayoutControlItem
    Friend WithEvents itemBAlter As LayoutControlItem
    Friend WithEvents itemBQuartier As LayoutControlItem
    Friend WithEvents itemBGeschlecht As LayoutControlItem
    Friend WithEvents itemBHabitat As LayoutControlItem
    Friend WithEvents itemBReproduktion As LayoutControlItem
    Friend WithEvents itemBBiotop As LayoutControlItem
    Friend WithEvents itemBQuartiertyp As LayoutControlItem
    Friend WithEvents itemBZustand As LayoutControlItem
    Friend WithEvents itemWFinder As LayoutControlItem
    Friend WithEvents itemWDatum As LayoutControlItem
    Friend WithEvents itemWOrt As LayoutControlItem
    Friend WithEvents itemWQuartier As LayoutControlItem
    Friend WithEvents itemAnschrift As LayoutControlItem
    Friend WithEvents itemEMailBetreff As LayoutControlItem
    Friend WithEvents itemEMailBody As LayoutControlItem
    Friend WithEvents itemUseSMTP As LayoutControlItem
    Friend WithEvents itemSMTPSendCopyToSender As LayoutControlItem
    Friend WithEvents itemSMTPSenderName As LayoutControlItem
    Friend WithEvents itemSMTPSenderAdress As LayoutControlItem
    Friend WithEvents itemSMTPServer As LayoutControlItem
    Friend WithEvents itemSMTPUsername As LayoutControlItem
    Friend WithEvents itemSMTPPassword As LayoutControlItem
    Friend WithEvents spaceRest As EmptySpaceItem

End Class
End Namespace
