' A licence wizard dialog that collects the user's name and organisation, reformats and checks a
' CD key, and asks its host to activate it. The name fields are restored from and saved to
' per-application registry settings, and the demo-day counters drive the intro text and progress
' bar. Each change to the key box rewrites the key into dash-separated five-letter blocks, and a
' 29-character key is passed to Lic.CheckCDKey before Next is enabled. On leaving the activation
' page the form raises TryActivate, and the status the handler writes back decides whether the
' page may be left and whether the dialog closes with OK or Cancel.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsAppLic
Public Class frmAppLic

    'Fenstereigenschaften
    Dim _AppTitle As String           'Bezeichnung der Software
    Public ReadOnly Property AppTitleInt() As String
        Get
            Return _AppTitleInt
        End Get
    End Property
    Private _AppTitleInt As String    'Bezeichnung der Hauptzugriffskomponente mit Versionierung
    Dim _CurrentDemoDays As Integer   'Verfügbare Demotage
    Dim _AllDemoDays As Integer       'Demotage insgesamt

    Dim _CDKeyID As Integer     'CD-Key ID

    'Klasse zur Lizenzprüfung
    Dim _ShopURL As String         'Shop URL 
    Dim _Lic As clsAppLic = Nothing
    ''' <summary>
    ''' Created on first access, so it takes _AppTitle and _CDKeyID as they stand at that moment;
    ''' the last two constructor arguments are always passed as 0.
    ''' </summary>
    Private ReadOnly Property Lic() As clsAppLic
        Get
            If (_Lic Is Nothing) Then
                _Lic = New clsAppLic(_AppTitle, _CDKeyID, 0, 0)
            End If
            Return _Lic
        End Get
    End Property

    'Eigenschaften
    Public Property CDKey() As String
        Get
            Return txtCDKey.Text
        End Get
        Set(ByVal Value As String)
            ' Assigning the text raises TextChanged, so CheckPage_CDKey may immediately rewrite
            ' the value just set; a Nothing value throws on Trim.
            txtCDKey.Text = Value.Trim
        End Set
    End Property
    Public Property ShopURL() As String
        Get
            Return _ShopURL
        End Get
        Set(ByVal Value As String)
            _ShopURL = Value.Trim
            _ShopURL = _ShopURL.Replace("http://", "")
        End Set
    End Property
    Public Property Vorname() As String
        Get
            Return txtVorname.Text
        End Get
        Set(ByVal Value As String)
            txtVorname.Text = Value.Trim
        End Set
    End Property
    Public Property Nachname() As String
        Get
            Return txtNachname.Text
        End Get
        Set(ByVal Value As String)
            txtNachname.Text = Value.Trim
        End Set
    End Property
    Public Property Organisation() As String
        Get
            Return txtOrganisation.Text
        End Get
        Set(ByVal Value As String)
            txtOrganisation.Text = Value.Trim
        End Set
    End Property
    Public ReadOnly Property CDKeyID() As Integer
        Get
            Return _CDKeyID
        End Get
    End Property
    Public ReadOnly Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
    End Property
    Public ReadOnly Property CurrentDemoDays() As Integer
        Get
            ' Clamps the stored value into 0..AllDemoDays and keeps the clamped value, e.g. 12 of
            ' 10 becomes 10 and -3 becomes 0.
            If _CurrentDemoDays < 0 Then _CurrentDemoDays = 0
            If _CurrentDemoDays > _AllDemoDays Then _CurrentDemoDays = _AllDemoDays
            Return _CurrentDemoDays
        End Get
    End Property

    Public ReadOnly Property AllDemoDays() As Integer
        Get
            Return _AllDemoDays
        End Get
    End Property

    ''' <summary>
    ''' Registry section name used together with _AppTitle for the saved name fields, so each
    ''' application keeps its own values.
    ''' </summary>
    Const cRegistryName As String = "Standardkomponenten.frmAppLic"

    ''' <summary>
    ''' Starts as eNoLicense, so closing the wizard before a successful activation yields
    ''' DialogResult.Cancel.
    ''' </summary>
    Dim _Result As OnlineLicStat = clsAppLic.OnlineLicStat.eNoLicense

    ''' <summary>
    ''' Status is ByRef so the handler can write the activation result back; with no handler
    ''' attached it keeps the enum's zero default.
    ''' </summary>
    Public Event TryActivate(ByRef Status As clsAppLic.OnlineLicStat)

    Public Sub New(ByVal AppTitle As String, ByVal AppTitleInt As String, ByVal CDKeyID As Integer, ByVal CurrentDemoDays As Integer, ByVal AllDemoDays As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _AppTitle = AppTitle.Trim
        _AppTitleInt = AppTitleInt
        _CurrentDemoDays = CurrentDemoDays
        _AllDemoDays = AllDemoDays

        'Assistent initialisieren
        _CDKeyID = CDKeyID
        ' The check-mark image also serves as the "key is valid" flag, because CheckPage_CDKey
        ' copies its visibility into Page_Aktivierung.AllowNext.
        picCDKey.Visible = False

        '*** Icons

        Dim clsRes As New Ressourcen16.clsRessources
        StepWizardControl.TitleIcon = clsRes.GetIcon(Ressourcen16.eIcons.LicenseKey)

        '*** Benutzereinstellungen

        Dim R As New BaseClasses.clsRegistry

        'Benutzereingaben
        txtVorname.Text = R.Get34uFormSetting(_AppTitle, cRegistryName, "Vorname", "")
        txtNachname.Text = R.Get34uFormSetting(_AppTitle, cRegistryName, "Nachname", "")
        txtOrganisation.Text = R.Get34uFormSetting(_AppTitle, cRegistryName, "Organisation", "")
        ' Run after restoring saved names so Next is already enabled when all three fields were
        ' filled in on an earlier run.
        CheckPage_Benutzer()

        With Page_Fertigstellen
            ' The finish page offers no cancel, because activation has already happened when it is
            ' reached.
            .AllowCancel = False
            .IsFinishPage = True
        End With
    End Sub
    Private Sub frmAppLic_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Fenster beschrifften
        Me.Text = _AppTitle

        ' AllDemoDays = 0 means activation mode: only the title changes, and the demo text and
        ' progress bar are left untouched.
        If _AllDemoDays = 0 Then
            'Produktaktivierung

            StepWizardControl.Title = "Produktaktivierung für " & AppTitleInt

        Else
            'Demoversion

            StepWizardControl.Title = "Demoversion von " & AppTitleInt

            'Werte korrigiert
            If _CurrentDemoDays < 0 Then _CurrentDemoDays = 0
            ' Same clamping as CurrentDemoDays, which keeps the progress bar value inside its
            ' range below.
            If _CurrentDemoDays > _AllDemoDays Then _CurrentDemoDays = _AllDemoDays

            'Lizenzinformationen
            If _CurrentDemoDays = 0 Then
                'Kein Demotag mehr verfügbar
                lblInfoDemo.Text = "Diese Demoversion von " & AppTitleInt & " ist abgelaufen. Sie konnten " & _AllDemoDays & _
                    " Tage lang den Funktionsumfang der Software testen." & ControlChars.NewLine & _
                    ControlChars.NewLine & "Wenn Ihnen die Software gefällt und Sie diese über den Testzeitraum hinaus nutzen möchten, können Sie die Software hier dauerhaft aktivieren."
            ElseIf _CurrentDemoDays > 1 Then
                lblInfoDemo.Text = "Diese Demoversion von " & AppTitleInt & " können Sie noch " & _CurrentDemoDays & " Tage testen." & ControlChars.NewLine & _
                    ControlChars.NewLine & "Wenn Ihnen die Software gefällt und Sie diese über den Testzeitraum hinaus nutzen möchten, können Sie die Software hier dauerhaft aktivieren."
            Else
                lblInfoDemo.Text = "Diese Demoversion von " & AppTitleInt & " können Sie noch 1 Tag testen." & ControlChars.NewLine & _
                    ControlChars.NewLine & "Wenn Ihnen die Software gefällt und Sie diese über den Testzeitraum hinaus nutzen möchten, können Sie die Software hier dauerhaft aktivieren."
            End If

            'Anzeige verfügbare Demotage
            lblDemoDays.Text = _CurrentDemoDays & " von " & _AllDemoDays & " Tagen verbleibend"
            With ProgressBar
                ' Maximum is set before Value so that, e.g., 7 of 30 days is accepted without an
                ' out-of-range error.
                .Maximum = _AllDemoDays
                .Minimum = 0
                .Value = _CurrentDemoDays
                .Style = ProgressBarStyle.Continuous
            End With
        End If

        'Anzeige CD-Key Screen
        lblCDKey.Text = "Um " & AppTitleInt & " zu aktivieren, geben Sie bitte den CD-Key der Anwendung ein und klicken Sie auf die Schaltfläche »Weiter«. Die Software wird sich dann mit unserem Aktivierungsserver verbinden und die Aktivierung durchführen." & ControlChars.NewLine & _
            ControlChars.NewLine & _
            "Den CD-Key finden Sie auf Ihrer Produkt-CD/DVD, im Innenteil oder auf der Rückseite der CD/DVD-Hülle." & ControlChars.NewLine & _
            "Sollten Sie die Software auf unserer Internetseite heruntergeladen haben, so erhalten Sie den CD-Key mit der Rechnung Ihrer Bestellung."
        ' The shop line appears only if ShopURL was set before the form was shown.
        If _ShopURL <> "" Then
            lblCDKey.Text = lblCDKey.Text & ControlChars.NewLine & _
                ControlChars.NewLine & _
                "Bestellen können Sie diese Software im Internet unter der Adresse http://" & _ShopURL
        End If

        lblFinish.Text = "Vielen Dank, dass Sie sich für dieses Produkt entschieden haben." & ControlChars.NewLine & _
            ControlChars.NewLine & _
            AppTitleInt & " wurde erfolgreich aktiviert." & ControlChars.NewLine & ControlChars.NewLine & _
            "Wir wünschen Ihnen viel Freude mit " & _AppTitle & "!"
    End Sub


    Private Sub StepWizardControl_Cancelling(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles StepWizardControl.Cancelling
        'Abbruch durch den Anwender

        If _Result = OnlineLicStat.eLicenseOK Then
            ' Only eLicenseOK maps to OK, so a cancel after a successful activation still reports
            ' success to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Same mapping as the cancel path, so the caller reads the outcome only from DialogResult.
    ''' </summary>
    Private Sub StepWizardControl_Finished(ByVal sender As Object, ByVal e As System.EventArgs) Handles StepWizardControl.Finished
        'Assistent fertiggestellt

        If _Result = clsAppLic.OnlineLicStat.eLicenseOK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Close()

    End Sub

    ''' <summary>
    ''' Runs once the user page has passed validation; it writes the trimmed names under the same
    ''' keys the constructor reads.
    ''' </summary>
    Private Sub Page_Benutzer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Benutzer.Validated

        'Benutzereingaben speichern
        Dim c As New BaseClasses.clsRegistry
        c.Save34uFormSetting(_AppTitle, cRegistryName, "Vorname", txtVorname.Text.Trim)
        c.Save34uFormSetting(_AppTitle, cRegistryName, "Nachname", txtNachname.Text.Trim)
        c.Save34uFormSetting(_AppTitle, cRegistryName, "Organisation", txtOrganisation.Text.Trim)

    End Sub

    Private Sub CheckPage_Benutzer()
        'Seite auf Gültigkeit prüfen

        If txtVorname.Text.Trim = "" Or txtNachname.Text.Trim = "" Or txtOrganisation.Text.Trim = "" Then
            Page_Benutzer.AllowNext = False
        Else
            Page_Benutzer.AllowNext = True
        End If

    End Sub
    ''' <summary>
    ''' Normalises the key and updates the valid flag. Example: "abcde12fghij" becomes
    ''' "ABCDE12FGHIJ", the digits are dropped because only A–Z are kept, the blocks give
    ''' "ABCDE-FGHIJ-", and trimming the dash gives "ABCDE-FGHIJ". Dashes the user typed are dropped
    ''' and inserted again.
    ''' </summary>
    Private Sub CheckPage_CDKey()
        'Seite auf Gültigkeit prüfen

        Dim sCDKey As String = txtCDKey.Text.Trim 'Eingabe

        'Prüfen, ob korrektes Format vorliegt und ggf. korrigieren
        Dim sAllowed As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim sCDKeyNew1, sCDKeyNew2, sCDKeyNewBlock, Zeichen As String

        Dim sCDKeyCurrent As String = sCDKey.ToUpper
        sCDKeyNew1 = ""
        sCDKeyNew2 = ""
        sCDKeyNewBlock = ""

        ' Input is cut to 29 characters (five blocks of five plus four dashes) before filtering,
        ' so any letters beyond that are lost.
        Try
            'Länge überprüfen
            If sCDKeyCurrent.Length > 29 Then sCDKeyCurrent = sCDKeyCurrent.Substring(0, 29)

            'Zeichen prüfen und CD-Key neu erzeugen
            sCDKeyNewBlock = ""
            For i = 0 To sCDKeyCurrent.Length - 1
                Zeichen = sCDKeyCurrent.Substring(i, 1)
                If sAllowed.Contains(Zeichen) = False Then Zeichen = ""
                sCDKeyNewBlock &= Zeichen
                If sCDKeyNewBlock.Length = 5 Then
                    sCDKeyNew1 &= sCDKeyNewBlock & "-"
                    sCDKeyNewBlock = ""
                End If
            Next
            sCDKeyNew1 &= sCDKeyNewBlock
            sCDKeyNew2 = sCDKeyNew1.Trim("-"c)

            ' Compared against the trimmed input, not the upper-cased one, so lowercase input is
            ' also rewritten. Setting the text raises TextChanged again, and that nested call sees
            ' the normalised key and performs the length and key check, which is why this call
            ' exits here.
            If sCDKeyNew2 <> sCDKey Then
                'Neuen CD-Key eintragen und korrigieren
                txtCDKey.Text = sCDKeyNew2
                ' Moves the caret to the end so typing continues after the reformatted text.
                txtCDKey.SelectionStart = Len(txtCDKey.Text)
                txtCDKey.ScrollToCaret()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        If txtCDKey.Text.Trim.Length = 29 Then
            If Not CheckCDKey() Then
                picCDKey.Visible = False
            Else
                picCDKey.Visible = True
            End If

        Else
            'Unzulässigen CD-Key

            picCDKey.Visible = False

        End If

        ' Next on the activation page is enabled only while the key is complete and accepted.
        Page_Aktivierung.AllowNext = picCDKey.Visible

    End Sub

    ''' <summary>
    ''' Runs when the user leaves the activation page. Setting e.Cancel keeps the wizard on this
    ''' page. Activation happens synchronously through the TryActivate event.
    ''' </summary>
    Private Sub Page_Aktivierung_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Page_Aktivierung.Validating

        If txtCDKey.Text.Trim = "" Then
            MessageBox.Show("Bitte geben Sie Ihren CD-Key an.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True : txtCDKey.Focus()
            Exit Sub

        ElseIf Not CheckCDKey() Then
            MessageBox.Show("Bitte prüfen Sie den angegebenen CD-Key.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True : txtCDKey.Focus()
            Exit Sub

        Else

            Me.Cursor = Cursors.WaitCursor  '*** Mauscursor

            'Lizenz prüfen/erzeugen
            'Lizenz prüfen/erzeugen
            Dim Status As OnlineLicStat
            ' The handler fills Status; the wait cursor stays visible until it returns.
            RaiseEvent TryActivate(Status)

            ' Stored so that the Finished and Cancelling handlers can map it to the dialog result.
            _Result = Status

            'Mauscursor
            Me.Cursor = Cursors.Default

            'Ergebnis anzeigen
            Select Case _Result

                Case clsAppLic.OnlineLicStat.eNoConnection
                    MessageBox.Show("Es konnte keine Verbindung zum Aktivierungsserver hergestellt werden.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True

                Case clsAppLic.OnlineLicStat.eNoLicense
                    MessageBox.Show("Mit diesem CD-Key ist keine weitere Aktivierung möglich.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True


                Case clsAppLic.OnlineLicStat.eWriteFileError
                    MessageBox.Show("Die Lizenzdateien konnten nicht geschrieben werden.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True

                Case clsAppLic.OnlineLicStat.eError
                    MessageBox.Show("Es ist ein unbekannter Fehler aufgetreten.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns False for any length other than 29 and for any exception, including one raised while
    ''' Lic is being created, so callers only ever see a Boolean.
    ''' </summary>
    Private Function CheckCDKey() As Boolean
        'Prüfen, ob CDKey vorhanden

        Try
            'CDKey prüfen
            If txtCDKey.Text.Trim.Length <> 29 Then
                'Unzulässige CDKey-Länge
                Return False
            End If

            If Lic.CheckCDKey(txtCDKey.Text.Trim) Then
                'CD-Key OK
                Return True

            Else
                'CDKey nicht OK
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fires for typing and for programmatic changes alike, including the CDKey setter and the
    ''' rewrite inside CheckPage_CDKey.
    ''' </summary>
    Private Sub txtCDKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCDKey.TextChanged
        CheckPage_CDKey()
    End Sub

    Private Sub Step_BenutzerInfos_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Step_BenutzerInfos.Paint
        ' Sets focus on every repaint of the page, which puts the cursor back in the first name
        ' field.
        txtVorname.Focus()
    End Sub

    Private Sub Step_Aktivierung_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Step_Aktivierung.Paint
        ' Same focus behaviour for the CD key box on the activation page.
        txtCDKey.Focus()
    End Sub

    ''' <summary>
    ''' One handler serves all three name boxes, so Next is re-evaluated after every keystroke in
    ''' any of them.
    ''' </summary>
    Private Sub Page_Benutzer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNachname.TextChanged, txtOrganisation.TextChanged, txtVorname.TextChanged
        CheckPage_Benutzer()
    End Sub

End Class
