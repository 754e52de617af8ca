' Dialog for editing one timeline documentation entry of a location and the files attached to it.
' The entry's data object is created lazily for the current GUID and cached until the GUID changes
' or a new application is assigned. When the form is shown, the fields are reset, the type list is
' loaded and the values are copied from the data object. OK copies the values back and stores the
' object. An entry with an empty GUID is new: it is stored under Init_GUID_Ort, and the file
' viewer can only be bound to it once storing has produced a GUID, which is why adding files may
' force a save first.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Public Class frmEditTimeLineItem
#Region "Membervariablen"
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _GUID_GeometrieTimeLine As String = ""
    Private _Init_GUID_Ort As String = ""
    ''' <summary>
    ''' Cached data object; read it through OrtTimeLineData so that it always matches the current
    ''' GUID.
    ''' </summary>
    Private _OrtTimeLineData As NORNERIO.MultiBaseCS.BaseClasses.clsOrtTimeLineData
#End Region

#Region "Properties"
    Private ReadOnly Property OrtTimeLineData As NORNERIO.MultiBaseCS.BaseClasses.clsOrtTimeLineData
        Get
            If _OrtTimeLineData Is Nothing Then
                _OrtTimeLineData = New NORNERIO.MultiBaseCS.BaseClasses.clsOrtTimeLineData(_App, _GUID_GeometrieTimeLine)
            Else
                ' A cached object is reused only while its own GUID equals the requested one.
                ' After a new entry is stored, its GUID is copied into _GUID_GeometrieTimeLine, so
                ' the same object stays cached instead of being rebuilt.
                If BaseClasses.clsGlobalFunctions.GUID_Equal(_OrtTimeLineData.GUID_GeometrieTimeLine, _GUID_GeometrieTimeLine) = False Then
                    _OrtTimeLineData = New NORNERIO.MultiBaseCS.BaseClasses.clsOrtTimeLineData(_App, _GUID_GeometrieTimeLine)
                End If
            End If
            Return _OrtTimeLineData
        End Get
    End Property
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            ' Clearing the cache makes the next read of OrtTimeLineData build the data object
            ' against the new application.
            _OrtTimeLineData = Nothing
            FileViewer.Application = _App

            ' InitForm reads resources from _App, so it runs only once an application is set.
            If _App IsNot Nothing Then InitForm()
        End Set
    End Property

    Public Property GUID_GeometrieTimeLine As String
        Get
            Return _GUID_GeometrieTimeLine
        End Get
        Set(ByVal value As String)
            ' Trimmed so that the empty-GUID checks for a new entry also match a value of only
            ' spaces; assigning Nothing throws at Trim.
            _GUID_GeometrieTimeLine = value.Trim
        End Set
    End Property

    Public Property Init_GUID_Ort As String
        Get
            Return _Init_GUID_Ort
        End Get
        Set(ByVal value As String)
            _Init_GUID_Ort = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form is shown, because Shown reads it to lock the fields, hide OK and
    ''' open the file viewer without edit rights.
    ''' </summary>
    Public Property IsReadOnly As Boolean = False

#End Region

#Region "Konstruktoren"
    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication, ByVal GUID_GeometrieTimeLine As String)
        MyBase.New()
        Try
            InitializeComponent()

            ' Application is assigned first because its setter discards the cached data object;
            ' the GUID then picks which entry Shown loads.
            Me.Application = Application
            Me.GUID_GeometrieTimeLine = GUID_GeometrieTimeLine
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With this constructor, callers must set Application and GUID_GeometrieTimeLine before
    ''' showing the form, since Shown reads _App.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region "Methoden"
    Private Sub InitForm()
        cmdFiles_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icons16_Add)
        cmdFiles_SaveZip.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icons16_FloppyDisk)
        cmdFiles_Select.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icons16_Binoculars)
    End Sub

    Private Sub frmEditTimeLineItem_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim FilterTextBox As NORNERIO.Standard.Controls.FilterTextBox
        ' Only FilterTextBox controls placed directly in KryptonPanel are reached; for each one
        ' the popup is closed and its data table cleared.
        For Each objControl As Object In KryptonPanel.Controls
            If TypeOf objControl Is NORNERIO.Standard.Controls.FilterTextBox Then
                FilterTextBox = CType(objControl, NORNERIO.Standard.Controls.FilterTextBox)
                FilterTextBox.ClosePopup(False)
                FilterTextBox.ClearDataTable()
            End If
        Next
    End Sub

    Private Sub frmEditTimeLine_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intID_TimeLineTyp As Integer = 0

        ' Resetting first leaves the date at today whenever the stored date is skipped below.
        ClearData()

        intID_TimeLineTyp = OrtTimeLineData.ID_TimeLineTyp

        With cboTimeLineTyp
            .IsSorted = True
            .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.TimeLineTypen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.TimeLineTypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TimeLineTypen))
            .Value = intID_TimeLineTyp
            .AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        End With

        With OrtTimeLineData
            txtBemerkung.Value = .Bemerkung
            txtBeschreibung.Value = .Beschreibung
            ' A date with zero ticks is the default value, which SaveData stores when the date box
            ' held no valid date. It is not shown, so the field keeps today's date from ClearData.
            If .Datum.Ticks > 0 Then txtDatum.Value = .Datum.ToString("dd.MM.yyyy")
            cboTimeLineTyp.Value = .ID_TimeLineTyp
        End With

        If IsReadOnly = False Then
            FormFooter.OKButtonVisible = True
            ' An empty GUID on the loaded object means a new entry, which gets the "add" heading.
            If OrtTimeLineData.GUID_GeometrieTimeLine.Trim = "" Then
                KryptonHeaderMain.Values.Heading = "Dokumentation hinzufügen"
            Else
                KryptonHeaderMain.Values.Heading = "Dokumentation bearbeiten"
            End If

            txtBeschreibung.Focus()
        Else
            FormFooter.OKButtonVisible = False
            txtBeschreibung.Focus()
            KryptonHeaderMain.Values.Heading = "Dokumentation"
        End If
        txtBemerkung.IsReadOnly = IsReadOnly
        txtBeschreibung.IsReadOnly = IsReadOnly
        txtDatum.Enabled = Not IsReadOnly
        cboTimeLineTyp.IsReadOnly = IsReadOnly

        ' The second argument grants editing of the file list only when the form is not read-only.
        ' For a new entry the GUID is still empty here, and SaveData rebinds the viewer after the
        ' first store.
        FileViewer.SetGUIDParent(_GUID_GeometrieTimeLine, Not IsReadOnly)
        FileViewer.RefreshData()
    End Sub

    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtBeschreibung.Value = ""
        txtDatum.Value = Now
        cboTimeLineTyp.Value = 0
    End Sub

#Region "Methoden für die Toolbar"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If SaveData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            System.Windows.Forms.MessageBox.Show("Die Daten konnten nicht gespeichert werden", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Returns False without storing when the description is empty or Store fails. It works on the
    ''' _OrtTimeLineData field that OrtTimeLineData filled during Shown, so it relies on the form
    ''' having been shown.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim bolNew As Boolean = False

        SaveData = False

        If txtBeschreibung.Value.Trim = "" Then Exit Function

        With _OrtTimeLineData
            ' An empty GUID marks a new entry, which takes its location from Init_GUID_Ort.
            If _GUID_GeometrieTimeLine.Trim = "" Then
                .GUID_Ort = _Init_GUID_Ort
                bolNew = True
            End If

            .Bemerkung = txtBemerkung.Value.Trim
            .Beschreibung = txtBeschreibung.Value.Trim
            .ID_TimeLineTyp = cboTimeLineTyp.Value
            If IsDate(txtDatum.Value) Then
                .Datum = CDate(txtDatum.Value)
            Else
                ' Nothing yields the default date with zero ticks, which Shown treats as no date.
                .Datum = Nothing
            End If

            If .Store(True) Then
                ' For a new entry, the GUID read back from the stored object becomes the form's
                ' GUID, and the file viewer is bound to it, since it had no parent before.
                If bolNew Then
                    _GUID_GeometrieTimeLine = .GUID_GeometrieTimeLine
                    FileViewer.SetGUIDParent(_GUID_GeometrieTimeLine, Not IsReadOnly)
                    FileViewer.RefreshData()
                End If
                Return True
            Else
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Returns True at once for an entry that is already stored. For a new entry the user must
    ''' agree to save and must supply a description. The description is checked here so the user
    ''' gets a specific message, because SaveData would only return False.
    ''' </summary>
    Private Function CheckFileAdd() As Boolean
        If _GUID_GeometrieTimeLine.Trim = "" Then
            If System.Windows.Forms.MessageBox.Show("Der Dokumentationseintrag muss zunächst gespeichert werden, um Dateien zuordnen zu können." & vbNewLine & vbNewLine & _
                                                    "Möchten Sie den Dokumentationseintrag jetzt speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Return False
            End If

            If txtBeschreibung.Value.Trim = "" Then
                System.Windows.Forms.MessageBox.Show("Sie müssen eine Beschreibung für den Dokumentationseintrag angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtBeschreibung.Focus()

                Return False
            End If

            If SaveData() = False Then
                System.Windows.Forms.MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub FilesList_FileAdd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiles_Add.Click
        ' The read-only check is repeated here because this form does not disable the button.
        If IsReadOnly Then Exit Sub

        If CheckFileAdd() = False Then Exit Sub

        FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        If IsReadOnly Then Exit Sub

        If CheckFileAdd() = False Then Exit Sub

        FileViewer.SelectFile()
    End Sub
    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_SaveZip.Click
        ' Unlike the add and select buttons, this runs without the read-only check or the
        ' saved-entry check.
        FileViewer.SaveZip()
    End Sub

#End Region

#End Region
End Class
