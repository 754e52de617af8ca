' Runs a wizard dialog that gathers the settings for exporting observations to the portal: the
' data source, the portal login, a date range, the observer, and whether only new or also changed
' records are sent. The constructor sets the captions and restores earlier inputs from per-form
' registry settings, and CheckCombo loads the observer drop-down. BeforeNext checks each page as
' the user moves on, including a live login check through clsREST_Ornitho. BeforeFinish checks the
' observer again and writes the settings back. The caller reads the results from the public
' properties after the dialog returns OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports Microsoft
Imports Syncfusion.Windows.Forms.Tools

Public Class frmAssiExportOrnitho

    ''' <summary>
    ''' Registry section name for this form's saved settings; the same keys are read in InitForm and
    ''' written in BeforeFinish, so both places must keep the same names.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportOrnitho"

    Private _App As clsApplication

    Public Property Description As String
        Get
            Return txtDescription.Text
        End Get
        Set(value As String)
            txtDescription.Text = value
        End Set
    End Property
    Public ReadOnly Property EMailAdresse As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property
    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Value
        End Get
    End Property
    ''' <summary>
    ''' The observer is held as a GUID string in the drop-down; the empty GUID means that no
    ''' observer is chosen.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            Return txtBeobachter.Value
        End Get
        Set(value As String)
            txtBeobachter.Value = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the new-and-changed option is selected; InitForm preselects the option for
    ''' new records only, so this starts as False.
    ''' </summary>
    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return optNeueUndGeaenderteDatensaetze.Checked
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the text does not parse as a date, so callers must check HasValue
    ''' before using it.
    ''' </summary>
    Public ReadOnly Property DatumStart As Date?
        Get
            If IsDate(txtDatumStart.Value) Then
                Return CDate(txtDatumStart.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property DatumEnde As Date?
        Get
            If IsDate(txtDatumEnde.Value) Then
                Return CDate(txtDatumEnde.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Any selection other than the database option is reported as ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return eDataSourceMode.DataBase
            Else
                Return eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent has to run before InitForm, because InitForm writes to the
    ''' designer-created controls and pages.
    ''' </summary>
    Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        _App = Application

        InitForm()
    End Sub
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' The DialogResult set here is what the caller of ShowDialog sees; Cancel closes the form
        ' without saving any settings.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' Finish only closes the form with OK. Validation and saving happen earlier in
        ' BeforeFinish, which can stop the finish by setting e.Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub InitForm()
        Dim sb As New Text.StringBuilder
        ' Without an application object there is no registry or resource access, so the form keeps
        ' its designer defaults.
        If _App Is Nothing Then Exit Sub

        Me.Text = "Export-Assistent ornitho.de"
        With PictureBox
            .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Ornitho)
            .BorderStyle = BorderStyle.None
            .SizeMode = PictureBoxSizeMode.CenterImage
            .Visible = True
        End With

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        With Page_Datenquelle
            .Description = "Legen Sie die Datenquelle für den Export fest."
            .Title = "Export zum Portal ornitho.de"
        End With
        With Page_Login
            .Description = "Geben Sie hier Ihre Zugangsdaten zum Portal ornitho.de an."
            .Title = "Export zum Portal ornitho.de"
        End With
        With Page_Filter_Aenderungsdatum
            .Description = "Grenzen Sie Ihre Beobachtungen für den Export zeitlich ein."
            .Title = "Export zum Portal ornitho.de"
        End With
        With Page_Filter_Beobachter
            .Description = "Wählen Sie Ihre eigenen Beobachtungen aus."
            .Title = "Export zum Portal ornitho.de"
        End With
        With Page_NeuOderGeaenderte
            .Description = "Legen Sie fest, welche Datensätze exportiert werden sollen."
            .Title = "Export zum Portal ornitho.de"
        End With
        With Page_Finish
            .Description = "Beachten Sie diese Hinweise für den Export."
            .Title = "Export zum Portal ornitho.de"
        End With

        txtBenutzername.Label = "E-Mail-Adresse"
        txtPassword.Label = "Kennwort"

        With _App.NetObjects.Registry
            txtBenutzername.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            txtPassword.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", "")

            ' If this form has no stored login yet, the login saved by the ornitho import
            ' assistant is offered instead. The fallback is used only when both the e-mail and the
            ' password are blank.
            If txtBenutzername.Value.Trim = "" And txtPassword.Value.Trim = "" Then
                txtBenutzername.Value = .Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho", "eMail", "")
                txtPassword.Value = .Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho", "Password", "")
            End If

            ' The flag is stored as "1" or "0" by BeforeFinish, and CBool turns that into True or
            ' False.
            chkStoreLoginData.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))
            ' The start date comes from the previous run, where BeforeFinish derived it from that
            ' run's end date. The end date is not restored and is always set to today.
            txtDatumStart.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
            txtDatumEnde.Value = DateAndTime.Now.Date.ToString("dd.MM.yyyy")
            ' This passes the saved observer GUID through CheckCombo so the value is loaded into
            ' the drop-down's table before it is selected.
            CheckCombo(txtBeobachter, .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", ""))
        End With

        optNeueDatensaetze.Checked = True

        ' Builds the closing-page notice as RTF: \b turns bold on and \b0 turns it off, and the
        ' HYPERLINK field makes the help reference clickable through txtDescription_LinkClicked.
        sb.Append("{\rtf1\ansi\b Mit dem Klick auf »Fertigstellen« bestätigen Sie, dass Sie Urheber der zu exportierenden Daten sind bzw. das Recht besitzen diese Daten zum Portal ornitho.de zu exportieren.")
        sb.Append(vbVerticalTab)
        sb.Append(vbVerticalTab)
        sb.Append("Bitte beachten Sie, dass auch für die hochgeladenen Beobachtungen die " & vbVerticalTab & "»Regeln von Ornitho.de« gelten! \b0 ")
        sb.Append(vbVerticalTab)
        sb.Append(vbVerticalTab)
        sb.Append("Aufgrund der deutlich geringeren Zahl der ornitho.de-Eingabefelder und dort enthaltener Referenzen ist es nicht möglich, alle Inhalte nach ornitho.de zu überführen. Insbesondere in den Feldern »Einheit« »Alter« »Verhalten« und »Nachweistyp« werden nur ausgewählte Referenzen übernommen. Unsichere und falsche Beobachtungen (Feld »Qualität«) sowie Beobachtungen mit groben Raster-Toleranzen sind vom Upload ausgeschlossen.")

        sb.Append(vbVerticalTab)
        sb.Append(vbVerticalTab)
        sb.Append("Weiterführende Informationen finden Sie in der {\field{\*\fldinst HYPERLINK " & Chr(34) & "https://docs.example" & Chr(34) & "}{\fldrslt{\ul\cf1MultiBaseCS Online-Hilfe}}} oder auf der Internetseite des LfULG.}")
        txtDescription.Rtf = sb.ToString
    End Sub
    ''' <summary>
    ''' Only txtBeobachter is handled; any other control passed in is ignored.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim liDisplayMember As New List(Of String)
        If Control Is txtBeobachter Then
            ' A blank value becomes the formatted empty GUID, which the page checks treat as no
            ' selection.
            If sValue.Trim() = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString())

            ' The table is rebuilt when there is none yet or when the observer dataset has changed
            ' since the ticks stored on the control. Otherwise the existing table is kept and
            ' ClearValues is called on it.
            If txtBeobachter.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBeobachter.Ticks) Then
                liDisplayMember.Clear()
                liDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBeobachter
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), liDisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            ' If the requested GUID is not in the table, an attempt is made to add it so that a
            ' saved observer can still be shown.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            ' If adding did not succeed, the empty GUID is selected instead, which forces the user
            ' to choose an observer on the observer page.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString())

            With txtBeobachter
                If .MustRefresh Then
                    .Refresh()
                End If
                .Value = sValue
                ' Storing the dataset's current ticks lets the next call detect whether the
                ' observer list has changed and needs a rebuild.
                .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End With

        End If
    End Sub
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        ' The observer is checked again at finish, and nothing is saved while it is empty.
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
            MessageBox.Show("Bitte wählen Sie einen Beobachter für den Export zum Portal ornitho.de aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        Else
            With _App.NetObjects.Registry
                ' When storing is turned off, the e-mail and password are overwritten with blanks,
                ' so a login saved earlier does not remain.
                If chkStoreLoginData.Checked Then
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                ' An end date of today or later is kept as the next start, because records may still change later that day.
                If DatumEnde.HasValue Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", If(DatumEnde.Value.Date < Date.Today, DateAdd(DateInterval.Day, 1, DatumEnde.Value), DatumEnde.Value).ToString("dd.MM.yyyy"))
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", GUID_Beobachter)
            End With
        End If
    End Sub
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim liError As Integer
        Dim sError As String = ""
        Dim oREST As clsREST_Ornitho
        ' Only the page being left is checked. Setting e.Cancel keeps the wizard on that page, and
        ' pages with no case here always let the user go on.
        Select Case WizardControl.SelectedPage.Name
            Case Page_Login.Name
                If txtBenutzername.Value.Trim = "" Then
                    MessageBox.Show("Bitte geben Sie Ihre E-Mail-Adresse für das Portal ornitho.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If

                If txtPassword.Value.Trim = "" Then
                    MessageBox.Show("Bitte geben Sie Ihr Kennwort für das Portal ornitho.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If

                oREST = New clsREST_Ornitho(_App)
                ' CheckLoginData asks the portal to verify the credentials. A result of -1 means
                ' failure, and sError then holds the message shown to the user.
                liError = oREST.CheckLoginData(EMailAdresse, Password, sError)
                If liError = -1 Then
                    clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", sError, Microsoft.Samples.TaskDialogIcon.Warning, "Bitte geben Sie gültige Zugangsdaten für das Portal ornitho.de an.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 210, "", Microsoft.Samples.TaskDialogIcon.Information)

                    e.Cancel = True
                End If
            Case Page_Filter_Aenderungsdatum.Name
                If Not IsDate(txtDatumStart.Value) Then
                    MsgBox("Bitte geben Sie ein Startdatum für den Export an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                End If

                If Not IsDate(txtDatumEnde.Value) Then
                    MsgBox("Bitte geben Sie ein Enddatum für den Export an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                End If

                ' Both dates were already confirmed to parse above, so reading .Value here cannot
                ' hit a missing date.
                If DatumStart.Value > DatumEnde.Value Then
                    MessageBox.Show("Das Enddatum für Ihren Export darf nicht zeitlich vor dem Startdatum liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                End If
            Case Page_Filter_Beobachter.Name
                ' The empty GUID, which CheckCombo also uses as its fallback, blocks the user from
                ' moving past the observer page.
                If clsGlobalFunctions.GUID_Empty(txtBeobachter.Value) Then
                    MsgBox("Bitte wählen Sie Ihre Beobachtungen für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                End If
        End Select

    End Sub
    Private Sub txtDatumEnde_ButtonClick(ByVal Sender As Object) Handles txtDatumEnde.ButtonClick
        ShowDatePicker(txtDatumEnde)
    End Sub
    Private Sub txtDatumStart_ButtonClick(ByVal Sender As Object) Handles txtDatumStart.ButtonClick
        ShowDatePicker(txtDatumStart)
    End Sub
    Private Sub ShowDatePicker(ByVal oControl As Standard.Controls.Eingabe)
        Using oFrm As New Standard.Components.Forms.frmDatePicker
        Dim oLocation As Point

        ' Places the picker just under the input area of the field: it is moved right by the label
        ' width and down by the field height plus 21 pixels, in screen coordinates.
        oLocation = grp_Filter_Aenderungsdatum.PointToScreen(oControl.Location)
        oLocation.Offset(oControl.LabelWidth, oControl.Height + 21)

        With oFrm
            .Location = oLocation
            ' MaxDate is set to today, so no future date can be picked for either the start or the
            ' end.
            .MaxDate = DateAndTime.Now.Date
            .Width = 200

            ' The picker starts on the field's current date only when that text parses; otherwise
            ' it keeps its own default.
            If IsDate(oControl.Value) Then .Datum = CDate(oControl.Value)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Writes the date in the dd.MM.yyyy format that InitForm uses and that is saved to
                ' the registry.
                oControl.Value = oFrm.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        End Using
    End Sub
    Private Sub txtDescription_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles txtDescription.LinkClicked
        ' Process.Start passes the clicked link text to the shell, which opens it with the default
        ' handler.
        Process.Start(e.LinkText)
    End Sub

    Private Sub frmAssiExportOrnitho_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With an image, 97 logical units are kept free for it, and without one only 30 are kept.
        ' LogicalToDeviceUnits scales both amounts to the current DPI.
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
