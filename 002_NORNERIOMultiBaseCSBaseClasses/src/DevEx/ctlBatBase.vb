' Options page control that shows and edits a clsBatBaseSettings object. LoadData creates the
' settings for the current App, or reuses them, and ReadSettings copies every setting into check
' boxes and text fields while the Laedt flag is set. After that, each check box or text change
' runs ControlChanged or ValueChanged. These mark a change and write all fields of their kind back
' into the settings object at once. Store persists the settings only when a change is pending, and
' two header buttons on grp4 show the mail template variables or a preview with sample values
' filled in.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Public Class ctlBatBase
    Inherits ctlOptionsseite

#Region "Membervariablen"

    ''' <summary>
    ''' Settings object edited by this page. It stays Nothing until LoadData runs with an App, and
    ''' Store and both change handlers do nothing while it is Nothing.
    ''' </summary>
    Private _Options As clsBatBaseSettings = Nothing
    ''' <summary>
    ''' Header button of grp4. HeaderButton_Click tells the buttons apart by reference, and a
    ''' non-Nothing value here marks that the buttons already exist.
    ''' </summary>
    Private _cmdVariablen As GroupBoxButton = Nothing
    Private _cmdVorschau As GroupBoxButton = Nothing

#End Region 'Membervariablen

#Region "Eigenschaften"

    Public Overrides ReadOnly Property Titel() As String
        Get
            Return "BatBase"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol() As eIcons32
        Get
            Return eIcons32.imgBatBase32
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel() As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_BatBase
        End Get
    End Property

#End Region 'Eigenschaften

#Region "Initialisierung"

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

        ' The buttons need App for their images, so this call does nothing while App is Nothing
        ' and LoadData tries again later.
        ErzeugeKopfschaltflaechen()

    End Sub

    Private Sub ErzeugeKopfschaltflaechen()

        If App Is Nothing Then Exit Sub
        ' Both the constructor and every LoadData call reach this point. Without this guard, each
        ' load would attach another CustomButtonClick handler and the dialogs would open
        ' repeatedly.
        If _cmdVariablen IsNot Nothing Then Exit Sub

        _cmdVariablen = NeueSchaltflaeche("Verfügbare Variablen anzeigen", eIcons16.imgWarnung16)
        _cmdVorschau = NeueSchaltflaeche("Vorschau der Nachricht anzeigen", eIcons16.imgBayAlp16)

        ' Setzen der Kopfschaltfläche auf der Optionsseite
        grp4.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        ' Clearing first leaves grp4 with exactly these two header buttons.
        grp4.CustomHeaderButtons.Clear()
        grp4.CustomHeaderButtons.Add(_cmdVariablen)
        grp4.CustomHeaderButtons.Add(_cmdVorschau)
        AddHandler grp4.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' Builds an image-only button whose caption is set but not displayed, since UseCaption is
    ''' False. It requires App, because the image is read from its resource files.
    ''' </summary>
    Private Function NeueSchaltflaeche(Beschreibung As String, Symbol As eIcons16) As GroupBoxButton

        Dim button As New GroupBoxButton

        With button
            .Caption = Beschreibung
            .UseCaption = False
            .UseImage = True
            .Visible = True
            .ImageOptions.Image = App.NetObjects.RessourcenFiles.GetImage(Symbol)
        End With

        Return button

    End Function

    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)

        ' The comparison is by reference, so clicks on any other header button are ignored.
        If e.Button Is _cmdVariablen Then
            ZeigeVariablen()
        ElseIf e.Button Is _cmdVorschau Then
            ZeigeVorschau()
        End If

    End Sub

    ''' <summary>
    ''' The placeholder names listed here must match the ones ZeigeVorschau replaces, or the help
    ''' text and the preview disagree.
    ''' </summary>
    Private Sub ZeigeVariablen()

        Dim Info As String
        Info = "Für den E-Mail-Versand können Sie folgende Variablen verwenden:"
        Info += vbNewLine + vbNewLine + "#Datum#" + vbTab + vbTab + "Das Datum des Wiederfundes."
        Info += vbNewLine + "#Heute#" + vbTab + vbTab + "Datum des E-Mail-Versands."
        Info += vbNewLine + "#Ringnummer#" + vbTab + "Die Ringnummer des wiedergefundenen Tieres."
        Info += vbNewLine + "#Nachname#" + vbTab + "Der Nachname des Finders."

        clsTaskDialog.ZeigeMeldung(Nothing, "Variablen für den E-Mail-Versand", Info, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    Private Sub ZeigeVorschau()

        Dim Info As String
        ' Subject and body are joined with three line breaks only for this display.
        Info = txtEMailBetreff.Value + vbNewLine + vbNewLine + vbNewLine + txtEMailBody.Value

        ' Replace is literal and case-sensitive, so a placeholder spelled differently stays
        ' unchanged in the preview.
        Info = Info.Replace("#Datum#", "27.06.2012")
        ' CStr formats today's date in the current culture.
        Info = Info.Replace("#Heute#", CStr(Date.Today))
        Info = Info.Replace("#Ringnummer#", "B69128")
        Info = Info.Replace("#Nachname#", "Mustermann")

        clsTaskDialog.ZeigeMeldung(Nothing, "Vorschau der E-Mail", Info, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Header button creation is retried here because it is skipped while App is Nothing. An
    ''' existing settings object is reused and only given the current App before the fields are
    ''' refreshed from it.
    ''' </summary>
    Public Overrides Sub LoadData()

        ErzeugeKopfschaltflaechen()

        If App Is Nothing Then Exit Sub

        If _Options Is Nothing Then _Options = New clsBatBaseSettings(App) Else _Options.Application = App

        ReadSettings()

    End Sub

    Private Sub ReadSettings()

        ' Each assignment below fires a change handler. With Laedt set, those handlers exit early
        ' instead of marking the page as changed and writing half-loaded control values back into
        ' _Options.
        Laedt = True

        chkBBeringer.Checked = _Options.IsBeringungRememBeringer
        chkBAlter.Checked = _Options.IsBeringungRememAlter
        chkBArt.Checked = _Options.IsBeringungRememArt
        chkBDatum.Checked = _Options.IsBeringungRememDatum
        chkBOrt.Checked = _Options.IsBeringungRememOrt
        chkBQuartier.Checked = _Options.IsBeringungRememQuartier
        chkBGeschlecht.Checked = _Options.IsBeringungRememGeschlecht
        chkBHabitat.Checked = _Options.IsBeringungRememHabitat
        chkBReproduktion.Checked = _Options.IsBeringungRememReproduktion
        chkBBiotop.Checked = _Options.IsBeringungRememBiotop
        chkBQuartiertyp.Checked = _Options.IsBeringungRememQuartiertyp
        chkBZustand.Checked = _Options.IsBeringungRememZustand
        chkCountRingnummer.Checked = _Options.IsRingnummerHochzaehlen
        chkWDatum.Checked = _Options.IsWiederfundRememDatum
        chkWFinder.Checked = _Options.IsWiederfundRememFinder
        chkWOrt.Checked = _Options.IsWiederfundRememOrt
        chkWQuartier.Checked = _Options.IsWiederfundRememQuartier

        txtAnschrift.Value = _Options.AnschriftZentrale
        txtEMailBetreff.Value = _Options.EMailBetreff
        txtEMailBody.Value = _Options.EMailBody
        txtSMTPPassword.Value = _Options.EMailSMTPPassword
        txtSMTPSenderAdress.Value = _Options.EMailSenderAdress
        txtSMTPSenderName.Value = _Options.EMailSenderName
        txtSMTPServer.Value = _Options.EMailSMTPServer
        txtSMTPUsername.Value = _Options.EMailSMTPUsername
        chkUseSMTP.Checked = _Options.EMailUseSMTP
        chkSMTPSendCopyToSender.Checked = _Options.EMailSendCopyToSender

        ' Visibility depends on App.Version, so it is recalculated on every load.
        SetzeSichtbarkeit()

        Laedt = False

    End Sub

    Private Sub SetzeSichtbarkeit()
        ' Groups 3 to 5 appear only when the numeric AppType is at least 400. For example, 400
        ' shows them and 399 hides them.
        Dim FachAnzeigen As Boolean = (CInt(App.Version.AppType) >= 400)
        Dim Sichtbarkeit As LayoutVisibility = LayoutVisibility.Never
        If FachAnzeigen Then Sichtbarkeit = LayoutVisibility.Always
        grp3.Visibility = Sichtbarkeit
        grp4.Visibility = Sichtbarkeit
        grp5.Visibility = Sichtbarkeit
    End Sub

    Public Overrides Sub [Store]()

        ' Nothing is written when no change was marked. If _Options.Store throws, VergissAenderung
        ' is not reached.
        If _Options Is Nothing Then Exit Sub
        If Not HasChanged Then Exit Sub

        _Options.Store()
        VergissAenderung()

    End Sub

    ''' <summary>
    ''' Adds search terms keyed by control name to the base dictionary. Dictionary.Add throws if the
    ''' base has already added the same key.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)

        Dim dic = MyBase.Synonyme()

        dic.Add("chkCountRingnummer", "Ring Beringung fortlaufend Nummer BatBase Fledermaus")
        dic.Add("txtAnschrift", "Beringungszentrale Adresse Wiederfundkarte Fledermaus")
        dic.Add("txtEMailBetreff", "Mail Nachricht Wiederfundkarte Versand")
        dic.Add("txtEMailBody", "Mail Nachricht Wiederfundkarte Versand Variablen")
        dic.Add("chkUseSMTP", "Mailserver Versand Postausgang SMTP")
        dic.Add("txtSMTPServer", "Mailserver Postausgangsserver Host")
        dic.Add("txtSMTPPassword", "Kennwort Passwort Mailserver Anmeldung")

        Return dic

    End Function

#End Region 'Initialisierung

#Region "Ereignisse"

    ''' <summary>
    ''' All check boxes share this handler, which copies every check box state rather than only the
    ''' sender's. A new check box therefore needs both a Handles entry and an assignment here.
    ''' </summary>
    Private Sub ControlChanged(sender As System.Object, e As EventArgs) Handles chkSMTPSendCopyToSender.CheckedChanged, chkBZustand.CheckedChanged, chkBReproduktion.CheckedChanged, chkBQuartiertyp.CheckedChanged, chkBQuartier.CheckedChanged, chkBOrt.CheckedChanged, chkBHabitat.CheckedChanged, chkBGeschlecht.CheckedChanged, chkBDatum.CheckedChanged, chkBBiotop.CheckedChanged, chkBBeringer.CheckedChanged, chkBArt.CheckedChanged, chkBAlter.CheckedChanged, chkWQuartier.CheckedChanged, chkWOrt.CheckedChanged, chkWFinder.CheckedChanged, chkWDatum.CheckedChanged, chkCountRingnummer.CheckedChanged, chkUseSMTP.CheckedChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub

        ' The change is marked before the values are copied, so the page counts as changed even if
        ' an assignment below fails.
        MerkeAenderung()
        _Options.IsBeringungRememAlter = chkBAlter.Checked
        _Options.IsBeringungRememArt = chkBArt.Checked
        _Options.IsBeringungRememBeringer = chkBBeringer.Checked
        _Options.IsBeringungRememDatum = chkBDatum.Checked
        _Options.IsBeringungRememOrt = chkBOrt.Checked
        _Options.IsBeringungRememQuartier = chkBQuartier.Checked
        _Options.IsBeringungRememGeschlecht = chkBGeschlecht.Checked
        _Options.IsBeringungRememHabitat = chkBHabitat.Checked
        _Options.IsBeringungRememReproduktion = chkBReproduktion.Checked
        _Options.IsBeringungRememBiotop = chkBBiotop.Checked
        _Options.IsBeringungRememQuartiertyp = chkBQuartiertyp.Checked
        _Options.IsBeringungRememZustand = chkBZustand.Checked
        _Options.IsRingnummerHochzaehlen = chkCountRingnummer.Checked
        _Options.IsWiederfundRememDatum = chkWDatum.Checked
        _Options.IsWiederfundRememFinder = chkWFinder.Checked
        _Options.IsWiederfundRememOrt = chkWOrt.Checked
        _Options.IsWiederfundRememQuartier = chkWQuartier.Checked

        _Options.EMailSendCopyToSender = chkSMTPSendCopyToSender.Checked
        _Options.EMailUseSMTP = chkUseSMTP.Checked

    End Sub

    ''' <summary>
    ''' Same pattern for the text fields: the Handles list and the assignments below must be kept in
    ''' step, or an edited field is either ignored or never triggers a write.
    ''' </summary>
    Private Sub ValueChanged(Sender As Object) Handles txtAnschrift.ValueChanged,
        txtEMailBetreff.ValueChanged,
        txtEMailBody.ValueChanged,
        txtSMTPPassword.ValueChanged,
        txtSMTPSenderAdress.ValueChanged,
        txtSMTPSenderName.ValueChanged,
        txtSMTPServer.ValueChanged,
        txtSMTPUsername.ValueChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub
        MerkeAenderung()

        ' All text values are copied on each change, so editing one field also writes the current
        ' values of the others into _Options.
        _Options.AnschriftZentrale = txtAnschrift.Value
        _Options.EMailBody = txtEMailBody.Value
        _Options.EMailBetreff = txtEMailBetreff.Value
        _Options.EMailSMTPPassword = txtSMTPPassword.Value
        _Options.EMailSMTPServer = txtSMTPServer.Value
        _Options.EMailSMTPUsername = txtSMTPUsername.Value
        _Options.EMailSenderAdress = txtSMTPSenderAdress.Value
        _Options.EMailSenderName = txtSMTPSenderName.Value

    End Sub

#End Region 'Ereignisse

End Class
End Namespace
