' Dialog for creating or editing one documentation entry of a location's timeline, with its
' description, remark, date and type, plus attached files shown through FileViewer. The caller
' supplies the application object and a timeline GUID, which is empty for a new entry, and for a
' new entry also the location GUID. The Shown handler loads the clsOrtTimeLineData record into the
' controls and applies IsReadOnly. OK, Apply and the file buttons all save through SaveData, which
' for a new entry takes the GUID produced by Store and rebinds FileViewer to it. After any
' successful save, closing reports DialogResult.OK even when the user cancels.
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports System.Windows.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports TaskDialog

Namespace DevEx
Public Class frmEditTimeLineItem

    ''' <summary>
    ''' Keys for the header buttons that InitForm adds to grpDateien; grpDateien_CustomButtonClick
    ''' uses the same keys to map a clicked button back to its action.
    ''' </summary>
    Private Const cKnopf_FileAdd = "FileAdd"
    Private Const cKnopf_FileSelect As String = "FileSelect"
    Private Const cKnopf_FileSaveZip As String = "FileSaveZip"

    Private _App As clsApplication = Nothing
    Private _GUID_GeometrieTimeLine As String = ""
    ''' <summary>
    ''' Location GUID written to the record only when SaveData stores a new entry; existing entries
    ''' keep their location.
    ''' </summary>
    Private _Init_GUID_Ort As String = ""
    ''' <summary>
    ''' Cached record, built lazily by OrtTimeLineData. SaveData writes through this field directly,
    ''' so it relies on the Shown handler having read the property first.
    ''' </summary>
    Private _OrtTimeLineData As clsOrtTimeLineData
    ''' <summary>
    ''' Set after any successful Store, so OnFormClosing can still report OK if the dialog is later
    ''' cancelled.
    ''' </summary>
    Private _HasSaved As Boolean = False

    Private ReadOnly Property OrtTimeLineData As clsOrtTimeLineData
        Get

            ' The cache is rebuilt when it is missing or when it was loaded for a GUID other than
            ' the current _GUID_GeometrieTimeLine, for example after the GUID property changes.
            If _OrtTimeLineData Is Nothing Then

                _OrtTimeLineData = New clsOrtTimeLineData(_App, _GUID_GeometrieTimeLine)

            Else
                If Not clsGlobalFunctions.GUID_Equal(_OrtTimeLineData.GUID_GeometrieTimeLine, _GUID_GeometrieTimeLine) Then

                    _OrtTimeLineData = New clsOrtTimeLineData(_App, _GUID_GeometrieTimeLine)
                End If
            End If

            ' Assigning to the property name inside Get sets the return value.
            OrtTimeLineData = _OrtTimeLineData
        End Get
    End Property

    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning the same non-Nothing application again does nothing, so InitForm does not
            ' add the header buttons a second time.
            If value Is _App AndAlso value IsNot Nothing Then Exit Property

            _App = value
            ' Clearing the cache makes the next OrtTimeLineData read load the record again with
            ' the new application.
            _OrtTimeLineData = Nothing
            FileViewer.Application = _App

            If _App IsNot Nothing Then InitForm()

        End Set
    End Property

    Property GUID_GeometrieTimeLine As String
        Get
            Return _GUID_GeometrieTimeLine
        End Get
        Set(value As String)
            ' Trimmed so the checks against "" in SaveData, Ueberschrift and CheckFileAdd treat a
            ' whitespace-only GUID as a new entry.
            _GUID_GeometrieTimeLine = value.Trim
        End Set
    End Property


    Property Init_GUID_Ort As String
        Get
            Return _Init_GUID_Ort
        End Get
        Set(value As String)
            _Init_GUID_Ort = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form is shown, because the Shown handler applies it only once to the
    ''' footer buttons, editors and header buttons.
    ''' </summary>
    Property IsReadOnly As Boolean = False


    Public Sub New(Application As clsApplication, GUID_GeometrieTimeLine As String)
        InitializeComponent()

        ' Das Formular wird bei Application=Nothing angelegt, um diesen dann später durch
        ' Set-Property zzu setzen.

        Me.Application = Application
        ' Set after Application, whose setter may already have run InitForm; the record itself is
        ' loaded only on the first read of OrtTimeLineData.
        Me.GUID_GeometrieTimeLine = GUID_GeometrieTimeLine
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Das Formular wird bei Application=Nothing angelegt, um diesen dann später durch
        ' Set-Property zzu setzen.
    End Sub


    ''' <summary>
    ''' Adds the three header buttons to the file group. The Application setter calls this whenever
    ''' a non-Nothing application is assigned.
    ''' </summary>
    Private Sub InitForm()
        Kopfschaltflaechen.Anlegen(grpDateien,
                                   _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DocumentAdd_16x16),
                                   "Neue Datei hinzufügen", cKnopf_FileAdd)
        Kopfschaltflaechen.Anlegen(grpDateien,
                                   _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Browse_16x16),
                                   "Vorhandene Datei zuordnen", cKnopf_FileSelect)
        Kopfschaltflaechen.Anlegen(grpDateien,
                                   _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FileType_Zip),
                                   "Dateien als ZIP-Archiv exportieren", cKnopf_FileSaveZip)

    End Sub

    Private Sub Ueberschrift()
        ' The flag is True while no GUID exists yet, so the caption can mark a new entry; the
        ' current description is passed in for the title text.
        BearbeitungTitelSetzen(Root,
                               "Dokumentation",
                               "Neue Dokumentation",
                               _GUID_GeometrieTimeLine.Trim = "",
                               txtBeschreibung.Value)
    End Sub


    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtBeschreibung.Value = ""
        ' Today is the default date; the Shown handler keeps it only for new entries.
        txtDatum.EditValue = Date.Today
        cboTimeLineTyp.Value = 0
    End Sub

    Private Function SaveData() As Boolean


        Dim IsNew As Boolean = False

        ' An empty description blocks saving; each caller shows its own message for this case.
        If txtBeschreibung.Value.Trim = "" Then Return False

        With _OrtTimeLineData
            ' Only a new entry gets its location GUID here.
            If _GUID_GeometrieTimeLine.Trim = "" Then
                .GUID_Ort = _Init_GUID_Ort
                IsNew = True
            End If


            .Bemerkung = txtBemerkung.Value.Trim
            .Beschreibung = txtBeschreibung.Value.Trim
            .ID_TimeLineTyp = cboTimeLineTyp.Value

            ' An empty or unset date editor is stored as Date.MinValue. The Shown handler later
            ' sees Ticks = 0 for it and shows an existing entry's date as blank.
            If txtDatum.EditValue Is Nothing OrElse txtDatum.DateTime = Date.MinValue Then
                .Datum = Date.MinValue
            Else
                .Datum = txtDatum.DateTime
            End If


            If .Store(True) Then
                _HasSaved = True
                ' After the first store the entry has a GUID, so CheckFileAdd then passes without
                ' prompting and the file viewer is bound to the new parent.
                If IsNew Then
                    _GUID_GeometrieTimeLine = .GUID_GeometrieTimeLine
                    FileViewer.SetGUIDParent(_GUID_GeometrieTimeLine, Not IsReadOnly)
                    FileViewer.RefreshData()
                    Ueberschrift()
                End If
                Return True
            Else
                Return False
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns True when files may be attached. For a saved entry that is at once; for a new one
    ''' only after the user agrees, a description exists and SaveData succeeds.
    ''' </summary>
    Private Function CheckFileAdd() As Boolean

        If _GUID_GeometrieTimeLine.Trim = "" Then

            If clsTaskDialog.ZeigeMeldung(Nothing,
                                          "Dokumentationseintrag speichern?",
                                          "Der Dokumentationseintrag muss zunächst gespeichert werden," +
                                          " um Dateien zuordnen zu können." + vbCrLf +
                                          vbCrLf +
                                          "Möchten Sie den Dokumentationseintrag jetzt speichern?",
                                          _App.Version.AppTitle,
                                          MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Question,
                                          MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return False

            If txtBeschreibung.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Keine Beschreibung angegeben",
                                           "Sie müssen eine Beschreibung für den Dokumentationseintrag angeben.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                txtBeschreibung.Focus()
                Return False
            End If
            If Not SaveData() Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Daten nicht gespeichert",
                                           "Die Daten konnten nicht gespeichert werden.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub frmEditTimeLineItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim ID_TimeLineTyp As Integer = 0
        Dim Typ As clsComboBoxDatasets.eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.TimeLineTypen


        ClearData()

        ' Reading the property loads or creates the record, which SaveData later relies on.
        ID_TimeLineTyp = OrtTimeLineData.ID_TimeLineTyp

        Dim Table As DataTable
        Dim ValueMember As String = _App.NetObjects.ComboBoxDatasets.ValueMember(Typ)
        Dim DisplayMember As String = _App.NetObjects.ComboBoxDatasets.DisplayMember(Typ)
        Table = _App.NetObjects.ComboBoxDatasets.StdDataTable(Typ)

        ' Wenn nicht aktueller Value und Value>0, dann muss der nicht aktuelle in die Combo aufgenommen werden
        Dim row As DataRow
        ' Example: a record stored with type 7 that is missing from the standard table gets a row
        ' with value 7 and the record's stored type name. The combo can then still show and keep
        ' that value instead of dropping it.
        If ID_TimeLineTyp > 0 AndAlso
           Table IsNot Nothing AndAlso
           Table.Select(ValueMember & "=" & ID_TimeLineTyp).Length = 0 Then

            row = Table.NewRow
            row(ValueMember) = ID_TimeLineTyp
            row(DisplayMember) = OrtTimeLineData.TimeLineTyp
            Table.Rows.Add(row)
        End If
        With cboTimeLineTyp
            .IsSorted = True
            .SetDataSource(Table, ValueMember, DisplayMember)
            .Value = ID_TimeLineTyp
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With

        With OrtTimeLineData
            txtBemerkung.Value = .Bemerkung
            txtBeschreibung.Value = .Beschreibung

            ' Three cases: a stored date shows only its date part, an existing entry without a
            ' date shows blank, and a new entry keeps today's date from ClearData.
            If .Datum.Ticks > 0 Then
                txtDatum.EditValue = .Datum.Date
            ElseIf .GUID_GeometrieTimeLine.Trim <> "" Then
                txtDatum.EditValue = Nothing
            End If
            cboTimeLineTyp.Value = .ID_TimeLineTyp

        End With

        Ueberschrift()

        FormFooter.OKButtonEnabled = Not IsReadOnly
        FormFooter.ApplyButtonEnabled = Not IsReadOnly

        KeinRechtAnzeigen(Not IsReadOnly, "", "Sie besitzen keine Berechtigung, diesen Dokumentationseintrag zu bearbeiten.", False)

        Pflichtfelder.Kennzeichnen(txtBeschreibung, Not IsReadOnly)

        txtBemerkung.IsReadOnly = IsReadOnly
        txtBeschreibung.IsReadOnly = IsReadOnly
        txtDatum.Properties.ReadOnly = IsReadOnly
        cboTimeLineTyp.IsReadOnly = IsReadOnly

        ' In read-only mode only adding and selecting files are hidden; the ZIP export button
        ' stays available.
        Kopfschaltflaechen.Zeigen(grpDateien, cKnopf_FileAdd, Not IsReadOnly)
        Kopfschaltflaechen.Zeigen(grpDateien, cKnopf_FileSelect, Not IsReadOnly)

        txtBeschreibung.Focus()

        ' For a new entry the parent GUID is still empty here; SaveData rebinds the viewer once
        ' Store supplies a GUID.
        FileViewer.SetGUIDParent(_GUID_GeometrieTimeLine, Not IsReadOnly)
        FileViewer.RefreshData()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Fall Hauptfenster schließt.
        If _HasSaved AndAlso Me.DialogResult <> DialogResult.OK Then Me.DialogResult = DialogResult.OK
        MyBase.OnFormClosing(e)
    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If Not Speichern() Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        ' The title is refreshed because the description it shows may have changed.
        If Speichern() Then Ueberschrift()
    End Sub

    Private Function Speichern() As Boolean

        ' Checked here as well as in SaveData so the user gets a message and focus moves to the
        ' missing field.
        If txtBeschreibung.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Keine Beschreibung angegeben",
                                       "Bitte geben Sie eine Beschreibung für den Dokumentationseintrag an.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtBeschreibung.Focus()
            Return False
        End If

        If Not SaveData() Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Daten nicht gespeichert",
                                       "Die Daten konnten nicht gespeichert werden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return True

    End Function


    Private Sub FileAdd()

        ' Nur um NEue Datei hinzufügen zu können, muss die Dokumentation geschpeichert werden,
        ' da sonst keine DartenID verfügbar ist.
        If IsReadOnly Then Exit Sub

        ' For a new entry this may save the record first, so the viewer has a parent GUID before
        ' files are attached.
        If Not CheckFileAdd() Then Exit Sub

        FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub FileSelect()

        ' Nur um NEue Datei hinzufügen zu können, muss die Dokumentation geschpeichert werden,
        ' da sonst keine DartenID verfügbar ist.
        If IsReadOnly Then Exit Sub

        If Not CheckFileAdd() Then Exit Sub

        FileViewer.SelectFile()

    End Sub

    Private Sub grpDateien_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpDateien.CustomButtonClick

        ' KennungVon returns the key a button was created with in InitForm; keys that match no
        ' case are ignored.
        Select Case Kopfschaltflaechen.KennungVon(e)

            Case cKnopf_FileAdd
                FileAdd()
            Case cKnopf_FileSelect
                FileSelect()
            Case cKnopf_FileSaveZip
                FileViewer.SaveZip()
        End Select
    End Sub


End Class
End Namespace
