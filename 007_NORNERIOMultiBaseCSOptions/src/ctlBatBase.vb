''' <summary>
''' A user control that loads checkbox and text settings from a clsBatBaseSettings object into its
''' controls and writes user edits back into that object. Assigning Application, which the
''' constructor does, creates the settings object, so it exists before LoadData, Store or any change
''' event runs. LoadData fills the controls while _NoToDo mutes the change handlers, then restores
''' the previous _HasChanged value, so loading by itself never marks the control as changed. Each
''' user edit copies the whole group of checkbox or text values into _Options and sets _HasChanged,
''' and Store persists only when that flag is set. Two buttons show the placeholder help and a
''' preview of the mail text.
''' </summary>
Public Class ctlBatBase

#Region "Eigenschaften"

    ''' <summary>
    ''' Every other member dereferences this object without a null check, so it must be created
    ''' through the Application setter before anything else runs.
    ''' </summary>
    Private _Options As clsBatBaseSettings = Nothing
    Private _App As MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Only the two change handlers set this to True, and nothing shown sets it back to False.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Stays True while ReadSettings assigns the controls, because each assignment raises
    ''' CheckedChanged or ValueChanged, and the handlers must not copy partly loaded values back or
    ''' set _HasChanged.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

#End Region

#Region ""

    ''' <summary>
    ''' The first assignment creates the settings object. Later assignments keep that same object
    ''' and only hand it the new application, so edits already held in it are not discarded.
    ''' </summary>
    Public Property Application As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsBatBaseSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning through the property rather than the field makes sure _Options is created here.
    ''' </summary>
    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    Public Function LoadData() As Boolean
        Return ReadSettings()
    End Function

    ''' <summary>
    ''' Returns False if any read throws. In that case the controls may be only partly filled.
    ''' </summary>
    Private Function ReadSettings() As Boolean
        Dim SaveHasChanged As Boolean = False
        Try
            _NoToDo = True
            ' If the user has already edited (True) and LoadData runs again, the flag is restored
            ' to True afterwards. If nothing was edited, it stays False.
            SaveHasChanged = _HasChanged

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

            _HasChanged = SaveHasChanged
            _NoToDo = False
            Return True
        Catch ex As Exception
            ' Cleared here as well, so edits made after a failed load still reach _Options.
            _NoToDo = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When nothing was edited this returns True without calling _Options.Store. Any exception is
    ''' turned into False.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _HasChanged = True Then
                Return _Options.Store()
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Private Funktionalitäten"

    ''' <summary>
    ''' Copies every checkbox, not just the sender, so _Options always matches the full set of
    ''' checkboxes whichever one changed. Exceptions are swallowed.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            chkBAlter.CheckedChanged, chkBBeringer.CheckedChanged, chkBDatum.CheckedChanged, chkBOrt.CheckedChanged, _
            chkBQuartier.CheckedChanged, chkBArt.CheckedChanged, chkCountRingnummer.CheckedChanged, chkWDatum.CheckedChanged, _
            chkWFinder.CheckedChanged, chkWOrt.CheckedChanged, chkWQuartier.CheckedChanged, chkBGeschlecht.CheckedChanged, _
            chkBHabitat.CheckedChanged, chkBReproduktion.CheckedChanged, chkBBiotop.CheckedChanged, chkBQuartiertyp.CheckedChanged, _
            chkBZustand.CheckedChanged, chkSMTPSendCopyToSender.CheckedChanged, chkUseSMTP.CheckedChanged

        Try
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
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Has no parameters, which Visual Basic allows for a Handles method. Like ControlChanged, it
    ''' copies all text fields on any single change.
    ''' </summary>
    Private Sub ValueChanged() Handles txtAnschrift.ValueChanged, _
            txtEMailBetreff.ValueChanged, txtEMailBody.ValueChanged, _
            txtSMTPPassword.ValueChanged, txtSMTPServer.ValueChanged, _
            txtSMTPUsername.ValueChanged, txtSMTPSenderAdress.ValueChanged, _
            txtSMTPSenderName.ValueChanged
        Try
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
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        Try
            ' The getter returns negative offsets, but the setter expects positive ones, hence the
            ' sign flips below.
            Dim p As Point = GroupPanel.AutoScrollPosition

            p.X = -p.X
            ' Each wheel notch moves a fixed 50 pixels, whatever the size of Delta. Example: the
            ' getter returns Y = -200 and Delta = 120 (wheel up), so the value set is 200 - 50 =
            ' 150, which scrolls up by 50.
            p.Y = -p.Y - Math.Sign(e.Delta) * 50

            GroupPanel.AutoScrollPosition = p
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The panel only receives MouseWheel while it has focus, so it is selected on a click and
    ''' whenever the control becomes visible.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupPanel.MouseClick, Me.VisibleChanged
        If Me.Visible = True Then GroupPanel.Select()
    End Sub

    Private Sub ButtonSpecAny1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSpecAny1.Click
        ' Lists the placeholders that ButtonSpecAny2 substitutes in its preview.
        Dim text As String = "Für den E-Mail-Versand können Sie folgende Variablen verwenden:" + vbNewLine + vbNewLine + "#Datum#" + vbTab + vbTab + "Das Datum des Wiederfundes." + vbNewLine + "#Heute#" + vbTab + vbTab + "Datum des E-Mail-Versands." + vbNewLine + "#Ringnummer#" + vbTab + "Die Ringnummer des wiedergefundenen Tieres." + vbNewLine + "#Nachname#" + vbTab + "Der Nachname des Finders."

        MessageBox.Show(text, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonSpecAny2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSpecAny2.Click
        Dim textBody As String = ""

        Try

            ' Joins the subject and the body with three line breaks, so the preview shows both
            ' parts of the mail.
            textBody = txtEMailBetreff.Value + vbNewLine + vbNewLine + vbNewLine + txtEMailBody.Value

            ' Each placeholder is replaced by a fixed sample value, except #Heute#, which takes
            ' today's date as converted by CStr in the current culture. Unknown placeholders stay
            ' as typed.
            textBody = textBody.Replace("#Datum#", "27.06.2012")
            textBody = textBody.Replace("#Heute#", CStr(Date.Today))
            textBody = textBody.Replace("#Ringnummer#", "B69128")
            textBody = textBody.Replace("#Nachname#", "Mustermann")

            MessageBox.Show(textBody, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try

    End Sub
#End Region

End Class
