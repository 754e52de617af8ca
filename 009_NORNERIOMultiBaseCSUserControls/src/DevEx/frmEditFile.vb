' Edits one file record in a dialog. The record is either loaded by its GUID or handed in as an
' object; its values fill text and dropdown fields, and edited values are written back and stored.
' Setting Application binds the three dropdowns to the application's datasets. The Shown event
' then fills the fields, sets the heading and applies read-only state. OK and Apply both go
' through Store, which checks the recording date, copies the fields into the file and saves it.
' Application must be set before the form is shown, because loading the file and the store
' messages both use it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmEditFile
#Region "Variablen und Eigenschaften"
    Private _App As clsApplication
    Private _GUID_File As String = ""
    Private _File As BaseClasses.clsFile = Nothing
    ''' <summary>
    ''' Set only by Apply and read in OnFormClosing, so a dialog closed after an Apply still reports
    ''' OK to its caller.
    ''' </summary>
    Private _HasSaved As Boolean = False

    ''' <summary>
    ''' Read by RefreshButtons, which runs on Shown and after each Apply, so set it before the form
    ''' is shown.
    ''' </summary>
    Public Property IsReadOnly As Boolean = False
    Public Property GUID_File As String
        Get
            Return _GUID_File
        End Get
        Set(value As String)
            ' Drops any loaded object so the File getter loads the record for the new GUID instead
            ' of returning the old one.
            _File = Nothing
            _GUID_File = value
        End Set
    End Property

    Public Property Application As clsApplication
        Set(value As clsApplication)
            _App = value
            ' Rebinds the dropdowns on every assignment; InitForm does nothing when the value is
            ' Nothing.
            Me.InitForm()
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property File As BaseClasses.clsFile
        Get
            ' Loads lazily on first access, and only when no object was given and GUID_Empty
            ' rejects the GUID; otherwise the getter returns Nothing.
            If _File Is Nothing AndAlso Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_File) Then
                _File = New BaseClasses.clsFile(_App, _GUID_File)
            End If

            Return _File
        End Get
        Set(value As BaseClasses.clsFile)
            ' Assigning Nothing is ignored and keeps the current file and GUID; to switch records
            ' by key, set GUID_File instead.
            If value Is Nothing Then
                Exit Property
            End If

            _File = value
            _GUID_File = _File.GUID_File
        End Set
    End Property

    Private ReadOnly Property FreigabeWert As String
        Get
            ' NZ maps a null selection to an empty string, which the IsNumber check in Store
            ' skips, so the stored ID stays unchanged.
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtFreigabe.Value, "")).Trim()
        End Get
    End Property

    Private ReadOnly Property MotivWert As String
        Get
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtMotiv.Value, "")).Trim()
        End Get
    End Property

    Private ReadOnly Property SynchronisationWert As String
        Get
            ' Defaults to "0", which CBool in Store turns into False; "1" becomes True.
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtSynchronisation.Value, "0")).Trim()
        End Get
    End Property

#End Region

#Region "Form"
    Private Sub InitForm()
        ' Cleared and refilled before each dropdown so each AddDataTable call receives only that
        ' dataset's display member.
        Dim InitDevExFields As New List(Of String)

        If _App Is Nothing Then
            Exit Sub
        End If


        InitDevExFields.Clear()
        InitDevExFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
        With Me.txtSynchronisation
            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False),
                         _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation),
                         _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), InitDevExFields)
            ' Starts on key "0", the same default ClearData uses, until RefreshData selects the
            ' file's value.
            .Value = "0"
            .Refresh()
        End With


        InitDevExFields.Clear()
        InitDevExFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv))
        With Me.txtMotiv
            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv, True),
                           _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv),
                           _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv), InitDevExFields)
            .Value = "0"
            .Refresh()
        End With


        InitDevExFields.Clear()
        InitDevExFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe))
        With Me.txtFreigabe
            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe, True),
                           _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe),
                           _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe), InitDevExFields)
            .Value = "0"
            .Refresh()
        End With

    End Sub

#End Region

#Region "Private"
    Private Sub RefreshData()
        ' Clearing first keeps values from an earlier load out of fields the file leaves unset,
        ' such as a missing recording date.
        ClearData()

        txtGUIDFile.Value = File.GUID_File

        With File
            Me.txtBemerkung.Value = .Bemerkung
            Me.txtFilename.Value = .FileName
            Me.txtFileURL.Value = .FileURL
            Me.txtAutor.Value = .Autor
            Me.txtAutorOeffentlich.Value = .AutorOeffentlich
            Me.txtAuftragnehmer.Value = .Auftragnehmer
            Me.txtMotivbeschreibung.Value = .Motiv
            Me.txtTitel.Value = .Titel

            If .Date_Recording.HasValue Then
                ' Only the date part is shown; without a value the field stays empty from
                ' ClearData.
                Me.txtDateRecording.EditValue = .Date_Recording.Value.Date
            End If

            Me.txtCopyright.Value = .Copyright
            ' Maps the flag to the dropdown keys "1" and "0"; Store reverses this with CBool.
            Me.txtSynchronisation.Value = CStr(IIf(.Flag_Service, "1", "0"))
            Me.txtMotiv.Value = CStr(.ID_Motiv)
            Me.txtFreigabe.Value = CStr(.ID_Freigabe)
        End With

        Ueberschrift()
        RefreshButtons()
    End Sub

    Private Sub Ueberschrift()
        Dim FileTitel As String = ""


        If Not File Is Nothing Then
            ' Appending an empty string turns a Nothing title into text before Trim. A blank title
            ' falls back to the file name: title "  " with name "a.jpg" gives the heading "a.jpg".
            FileTitel = CStr(File.Titel & "").Trim

            If FileTitel = "" Then
                FileTitel = CStr(File.FileName & "").Trim
            End If
        End If

        BearbeitungTitelSetzen(Root, "Datei", "", False, FileTitel)
    End Sub

    Private Sub RefreshButtons()
        Dim Editable As Boolean = Not IsReadOnly

        ' Without a file the controls keep their designer state.
        If File Is Nothing Then
            Exit Sub
        End If

        ' The GUID and file name can never be edited here, whatever IsReadOnly says.
        txtGUIDFile.IsReadOnly = True
        txtFilename.IsReadOnly = True

        ' Synchronisation is editable only when the file allows changing the flag and the form
        ' itself is editable.
        txtSynchronisation.IsReadOnly = Not File.CanEditFlagService Or Not Editable

        txtBemerkung.IsReadOnly = Not Editable
        txtFileURL.IsReadOnly = Not Editable
        txtCopyright.IsReadOnly = Not Editable
        txtAutor.IsReadOnly = Not Editable
        txtAutorOeffentlich.IsReadOnly = Not Editable
        txtMotivbeschreibung.IsReadOnly = Not Editable
        txtAuftragnehmer.IsReadOnly = Not Editable
        txtTitel.IsReadOnly = Not Editable


        txtMotiv.IsReadOnly = Not Editable
        txtFreigabe.IsReadOnly = Not Editable

        txtDateRecording.Properties.ReadOnly = Not Editable

        ' Disabling OK and Apply in read-only mode keeps Store from being reached through the
        ' footer.
        Me.FormFooter.OKButtonEnabled = Editable
        Me.FormFooter.ApplyButtonEnabled = Editable

        KeinRechtAnzeigen(Editable, "", "Sie besitzen keine Berechtigung, diese Datei zu bearbeiten.", False)

    End Sub

    Private Sub ClearData()
        Me.txtBemerkung.Value = ""
        Me.txtFilename.Value = ""
        Me.txtGUIDFile.Value = ""
        Me.txtAutor.Value = ""
        Me.txtCopyright.Value = ""
        Me.txtFileURL.Value = ""
        Me.txtTitel.Value = ""
        Me.txtAuftragnehmer.Value = ""
        Me.txtMotivbeschreibung.Value = ""
        Me.txtAutorOeffentlich.Value = ""
        Me.txtDateRecording.EditValue = Nothing
        Me.txtSynchronisation.Value = "0"
        Me.txtMotiv.Value = "0"
        Me.txtFreigabe.Value = "0"
    End Sub

    Private Function Store() As Boolean
        ' Validation runs before any field is written, so a rejected date leaves File untouched.
        ' Only dates are compared: any time today passes, and tomorrow is rejected.
        If txtDateRecording.EditValue IsNot Nothing AndAlso txtDateRecording.DateTime.Date > Date.Today Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Aufnahmedatum in der Zukunft", "Das Aufnahmedatum darf nicht in der Zukunft liegen.",
                                                               _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            txtDateRecording.Focus()
            Return False
        End If

        With File
            .Bemerkung = txtBemerkung.Value.Trim()
            .FileURL = txtFileURL.Value.Trim()
            .Autor = txtAutor.Value.Trim()
            .AutorOeffentlich = txtAutorOeffentlich.Value.Trim()
            .Auftragnehmer = txtAuftragnehmer.Value.Trim()
            .Motiv = txtMotivbeschreibung.Value.Trim()
            .Copyright = txtCopyright.Value.Trim()
            ' A non-numeric or empty selection leaves the existing ID in place.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FreigabeWert) Then .ID_Freigabe = CInt(FreigabeWert)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MotivWert) Then .ID_Motiv = CInt(MotivWert)
            .Flag_Service = CBool(SynchronisationWert)
            .Titel = txtTitel.Value.Trim()
            ' Date.MinValue counts as no date, the same as an empty editor.
            If txtDateRecording.EditValue Is Nothing OrElse txtDateRecording.DateTime = Date.MinValue Then
                .Date_Recording = Nothing
            Else
                .Date_Recording = txtDateRecording.DateTime
            End If

            ' On failure the file object keeps the edited values, so a later OK or Apply writes
            ' them again.
            If .Store Then
                Return True
            Else
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.",
                                                                   _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If


        End With

        Return False
    End Function

#End Region

#Region "Events"
    ''' <summary>
    ''' Loading waits for Shown so that Application and the GUID or File the caller set after
    ''' construction are in place.
    ''' </summary>
    Private Sub frmEditFile_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        RefreshData()
        Me.txtFileURL.Focus()
    End Sub

    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
        ' After an Apply, closing by Cancel or the window button still returns OK, so the caller
        ' knows data changed.
        If _HasSaved AndAlso Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

        MyBase.OnFormClosing(e)
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Cancel does not undo an earlier Apply; OnFormClosing turns this result into OK in that
        ' case.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On a failed store the form stays open with the entered values.
        If Not Store() Then
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If Not Store() Then
            Exit Sub
        End If

        ' The heading is refreshed because the title may have changed; the fields themselves are
        ' not reloaded from the file.
        _HasSaved = True
        Ueberschrift()
        RefreshButtons()
    End Sub

#End Region

End Class
End Namespace
