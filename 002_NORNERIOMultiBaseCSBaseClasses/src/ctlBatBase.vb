' A settings page that shows the options of a settings object built from the application in check
' boxes and text fields, and writes edits back to that object. Setting Application, which the
' constructor does, creates the object. LoadData then fills the controls while the change handlers
' are muted. The handlers copy every control back into the object and mark the page as changed, so
' Store saves only after a real edit. The page also scrolls its panel with the mouse wheel and
' offers help and preview messages for the e-mail template.
Option Explicit On

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Public Class ctlBatBase

    ''' <summary>
    ''' Stays Nothing until Application is first set, so every method that reads _Options needs
    ''' Application assigned beforehand.
    ''' </summary>
    Private _Options As clsBatBaseSettings = Nothing

    Private _App As clsApplication
    ''' <summary>
    ''' Becomes True on the first user edit after loading and decides whether Store writes anything.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while ReadSettings fills the controls, so the change handlers ignore values that
    ''' are set by code.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property
    ''' <summary>
    ''' The first assignment creates the settings object for the given application. Later
    ''' assignments pass the new application to the existing object instead of replacing it.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsBatBaseSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning through the property rather than the field makes sure _Options exists before
    ''' LoadData is called.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    Public Function LoadData() As Boolean

        Return ReadSettings()

    End Function
    ''' <summary>
    ''' Copies every stored option into its control and always returns True. The changed flag is
    ''' saved first and restored at the end, so loading never marks the page as edited.
    ''' </summary>
    Private Function ReadSettings() As Boolean

        _NoToDo = True
        Dim HasChanged As Boolean = _HasChanged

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

        ' Runs only with an application whose Version.AppType is below 400. It hides each direct
        ' child of GroupPanel whose Tag, compared in upper case, equals "NoHome", and sets the
        ' panel height to 550.
        If _App IsNot Nothing Then
            If _App.Version.AppType < 400 Then
                For Each Item As Windows.Forms.Control In GroupPanel.Controls
                    If Item.Tag IsNot Nothing Then
                        If clsGlobalFunctions.NZ(Item.Tag.ToString.ToUpper, "") = "NoHome".ToUpper Then
                            Item.Visible = False
                        End If
                    End If
                Next
                GroupPanel.Height = 550
            End If
        End If
        ' Restores the flag saved at the start, which undoes any change the handlers could have
        ' made while filling the controls.
        _HasChanged = HasChanged
        _NoToDo = False
        Return True

    End Function

    ''' <summary>
    ''' _HasChanged is not reset after saving, so later calls write the settings again.
    ''' </summary>
    Public Sub Store()

        If _HasChanged Then
            _Options.Store()
        End If

    End Sub

    ''' <summary>
    ''' Any single check box change copies the state of all check boxes, not just the sender, so the
    ''' settings object always mirrors the whole page.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBQuartier.CheckedChanged, chkBHabitat.CheckedChanged, chkBReproduktion.CheckedChanged, chkBGeschlecht.CheckedChanged, chkBZustand.CheckedChanged, chkBQuartiertyp.CheckedChanged, chkBBiotop.CheckedChanged, chkCountRingnummer.CheckedChanged, chkWOrt.CheckedChanged, chkWFinder.CheckedChanged, chkWDatum.CheckedChanged, chkBOrt.CheckedChanged, chkBDatum.CheckedChanged, chkBArt.CheckedChanged, chkBAlter.CheckedChanged, chkBBeringer.CheckedChanged, chkWQuartier.CheckedChanged, chkUseSMTP.CheckedChanged, chkSMTPSendCopyToSender.CheckedChanged

        If _NoToDo = False Then
            _HasChanged = True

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

        End If

    End Sub

    ''' <summary>
    ''' Like ControlChanged: one edit copies all eight text values into the settings object.
    ''' </summary>
    Private Sub ValueChanged() Handles txtAnschrift.ValueChanged, txtEMailBetreff.ValueChanged, txtEMailBody.ValueChanged, txtSMTPPassword.ValueChanged, txtSMTPSenderAdress.ValueChanged, txtSMTPSenderName.ValueChanged, txtSMTPServer.ValueChanged, txtSMTPUsername.ValueChanged


        If _NoToDo = False Then
            _HasChanged = True

            _Options.AnschriftZentrale = txtAnschrift.Value
            _Options.EMailBody = txtEMailBody.Value
            _Options.EMailBetreff = txtEMailBetreff.Value
            _Options.EMailSMTPPassword = txtSMTPPassword.Value
            _Options.EMailSMTPServer = txtSMTPServer.Value
            _Options.EMailSMTPUsername = txtSMTPUsername.Value
            _Options.EMailSenderAdress = txtSMTPSenderAdress.Value
            _Options.EMailSenderName = txtSMTPSenderName.Value

        End If

    End Sub

    ''' <summary>
    ''' AutoScrollPosition reads back as negative offsets but is set with positive ones, hence the
    ''' negation. Example: reading (0,-200) with Delta +120 gives Y = 200 - 50 = 150, which scrolls
    ''' up 50 pixels. A Delta of -120 gives 250.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(sender As Object, e As Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel


        Dim Pos As New Drawing.Point
        Pos = GroupPanel.AutoScrollPosition

        Pos.X = -Pos.X
        Pos.Y = -Pos.Y - Math.Sign(e.Delta) * 50

        GroupPanel.AutoScrollPosition = Pos

    End Sub


    ''' <summary>
    ''' Selecting the panel when it is clicked or when the page becomes visible gives it focus, and
    ''' the panel needs focus to receive MouseWheel events.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles GroupPanel.MouseClick, MyBase.VisibleChanged
        If Me.Visible Then
            GroupPanel.Select()
        End If
    End Sub

    ''' <summary>
    ''' Lists the placeholders that the preview below replaces.
    ''' </summary>
    Private Sub ButtonSpecAny1_Click(sender As Object, e As EventArgs) Handles ButtonSpecAny1.Click
        Dim Message As String =
                "Für den E-Mail-Versand können Sie folgende Variablen verwenden:" + vbNewLine + vbNewLine +
                "#Datum#" + vbTab + vbTab + "Das Datum des Wiederfundes." + vbNewLine +
                "#Heute#" + vbTab + vbTab + "Datum des E-Mail-Versands." + vbNewLine +
                "#Ringnummer#" + vbTab + "Die Ringnummer des wiedergefundenen Tieres." + vbNewLine +
                "#Nachname#" + vbTab + "Der Nachname des Finders."
        MessageBox.Show(Message, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Builds the subject, three line breaks and the body, then replaces each placeholder with a
    ''' fixed sample value or today's date. Replace is case-sensitive, so placeholders written in
    ''' other casing stay as they are.
    ''' </summary>
    Private Sub ButtonSpecAny2_Click(sender As Object, e As EventArgs) Handles ButtonSpecAny2.Click
        Dim Message As String
        Message = txtEMailBetreff.Value + vbNewLine + vbNewLine + vbNewLine + txtEMailBody.Value

        Message = Message.Replace("#Datum#", "27.06.2012")
        Message = Message.Replace("#Heute#", Date.Today)
        Message = Message.Replace("#Ringnummer#", "B69128")
        Message = Message.Replace("#Nachname#", "Mustermann")

        MessageBox.Show(Message, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
