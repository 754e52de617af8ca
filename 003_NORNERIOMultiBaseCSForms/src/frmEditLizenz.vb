''' <summary>
''' A dialog that edits one observer licence object: its start date, end date, remark and federal
''' state. Assigning Application binds the state combo, and Lizenz must be set before the form is
''' shown, because Shown copies the licence into the controls. The two date fields open a date
''' picker placed beside the field. OK requires a start date, writes the controls back into the same
''' licence object and closes with DialogResult.OK, while Cancel closes without touching it. Each
''' handler catches its exceptions and writes them to the application's error log instead of
''' rethrowing.
''' </summary>
Public Class frmEditLizenz
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditLizenz"

    ''' <summary>
    ''' Every catch block logs through this object, so it has to be assigned before any handler
    ''' runs.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' The licence is edited in place, so the caller reads its changes from the object it passed in
    ''' once the dialog returns OK.
    ''' </summary>
    Private _Lizenz As MultiBaseCS.BaseClasses.clsBeobachterLizenz
#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

    End Sub

#End Region

#Region "Eigenschaften"
    Public Property Application As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            ' The setter also runs InitForm, so assigning Application fills the state combo, and
            ' assigning it again binds the combo again.
            InitForm()
        End Set
    End Property
    Public Property Lizenz As MultiBaseCS.BaseClasses.clsBeobachterLizenz
        Get
            Return _Lizenz
        End Get
        Set(value As MultiBaseCS.BaseClasses.clsBeobachterLizenz)
            _Lizenz = value
        End Set
    End Property
#End Region

#Region "Initialisierung"
    Private Sub InitForm()
        Try
            With txtBundesland
                ' The table, value member and display member all come from the Bundesland dataset
                ' type, so combo values match the numeric string that Shown and OK convert to and
                ' from the enum.
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bundesland), _App.NetObjects.ComboBoxDatasets.ValueMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bundesland), _App.NetObjects.ComboBoxDatasets.DisplayMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bundesland))

            End With

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "InitForm", 0, 0, "", False)
        End Try
    End Sub
#End Region
#Region "Form Events"
    Private Sub frmEditLizenz_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' A blank or whitespace-only GUID marks a new licence, and the heading and GUID text
            ' change to match.
            If _Lizenz.GUID_BeobachterLizenz.Trim = "" Then
                ClearData()
                Header.Values.Heading = "Lizenz hinzufügen"
                txtGUIDLizenz.Value = "Neuer Eintrag"
            Else
                ' ClearData runs in both branches before the GUID field is written, because
                ' ClearData blanks that field as well.
                ClearData()
                Header.Values.Heading = "Lizenz bearbeiten"
                txtGUIDLizenz.Value = _Lizenz.GUID_BeobachterLizenz
            End If
            With _Lizenz
                txtBemerkung.Value = .Bemerkung
                ' When the nullable date has no value, IsDate returns False and the field stays
                ' empty. Otherwise it shows day, month and four-digit year separated by dots, the
                ' same format the picker and OK use.
                If IsDate(.DatumStart) Then
                    txtDatumStart.Value = .DatumStart.Value.ToString("dd.MM.yyyy")
                Else
                    txtDatumStart.Value = ""
                End If
                If IsDate(.DatumEnde) Then
                    txtDatumEnde.Value = .DatumEnde.Value.ToString("dd.MM.yyyy")
                Else
                    txtDatumEnde.Value = ""
                End If
                ' The state enum is converted to its integer and then to a string to match the
                ' combo's values. This replaces the default that ClearData set.
                txtBundesland.Value = CStr(CInt(.ID_Bundesland))
            End With

            txtDatumStart.Focus()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "frmEditLizenz_Shown", 0, 0, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' The flag selects the start or end field. A new picker is created on each call and disposed
    ''' in Finally, whether the user confirms, cancels or an error occurs.
    ''' </summary>
    Private Sub ShowDatePicker(IsStartDate As Boolean)
        Dim frm As New Standard.Components.Forms.frmDatePicker

        Try
            Dim ptLocation As Point
            If IsStartDate = True Then
                ' PointToScreen turns the field's location into screen coordinates. The offset
                ' then moves right past the label width plus 3 and down by the field height plus
                ' 27.
                ptLocation = PointToScreen(txtDatumStart.Location)
                ptLocation.Offset(txtDatumStart.LabelWidth + 3, txtDatumStart.Height + 27)

                With frm
                    ' Location festlegen
                    .Location = ptLocation
                    ' Datum übernehmen
                    If IsDate(txtDatumStart.Text) = True Then
                        ' The picker is prefilled only when the current text parses as a date.
                        ' Otherwise it keeps its own starting date.
                        .Datum = CDate(txtDatumStart.Text)
                    End If

                    If .ShowDialog(Me) = DialogResult.OK Then
                        ' Anzeigen
                        txtDatumStart.Value = frm.Datum.ToString("dd.MM.yyyy")
                    End If
                End With
            Else

                ptLocation = PointToScreen(txtDatumEnde.Location)
                ptLocation.Offset(txtDatumEnde.LabelWidth + 3, txtDatumEnde.Height + 27)

                With frm
                    ' Location festlegen
                    .Location = ptLocation
                    ' Datum übernehmen
                    If IsDate(txtDatumEnde.Text) = True Then
                        .Datum = CDate(txtDatumEnde.Text)
                    End If

                    If .ShowDialog(Me) = DialogResult.OK Then
                        ' Anzeigen
                        txtDatumEnde.Value = frm.Datum.ToString("dd.MM.yyyy")
                    End If
                End With
            End If

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "ShowDatePicker", 0, 0, "", False)
        Finally
            frm.Dispose()
        End Try

    End Sub
#End Region
#Region "Methods"
    Private Sub ClearData()
        Try
            txtBemerkung.Value = ""
            txtDatumStart.Value = ""
            txtGUIDLizenz.Value = ""
            txtDatumEnde.Value = ""
            ' Shown overwrites this default straight away with the licence's own state.
            txtBundesland.Value = CStr(20016) 'Deutschland

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "ClearData", 0, 0, "", False)
        End Try
    End Sub
#End Region

#Region "Events Formularendefooter"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_CancelButtonClick", 0, 0, "", False)
        End Try
    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' Only the start date is required. Exiting here keeps the dialog open and leaves the
            ' licence unchanged.
            If IsDate(txtDatumStart.Value.ToString.Trim) = False Then
                MessageBox.Show("Bitte geben Sie ein Startdatum für die Gültigkeit der Lizenz an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            With _Lizenz
                ' If the combo value is not numeric, CInt throws before any property is assigned.
                ' The error is logged and the dialog stays open with the licence untouched.
                .ID_Bundesland = CType(CInt(txtBundesland.Value), Standard.BaseClasses.Enums.eBundeslaender)

                If IsDate(txtDatumStart.Value.ToString.Trim) = True Then
                    .DatumStart = CDate(txtDatumStart.Value.ToString.Trim)
                Else
                    .DatumStart = Nothing
                End If
                If IsDate(txtDatumEnde.Value.ToString.Trim) = True Then
                    .DatumEnde = CDate(txtDatumEnde.Value.ToString.Trim)
                Else
                    ' An empty or unparsable end date clears the licence's end date rather than
                    ' keeping its old value.
                    .DatumEnde = Nothing
                End If
                .Bemerkung = txtBemerkung.Value
            End With
            ' Callers check for DialogResult.OK to know that the licence was updated.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Both date buttons use ShowDatePicker, and the flag chooses which field it reads and writes.
    ''' </summary>
    Private Sub txtDatumStart_ButtonClick(Sender As Object) Handles txtDatumStart.ButtonClick
        Try
            ShowDatePicker(True)
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "txtDatumStart_ButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub txtDatumEnde_ButtonClick(Sender As Object) Handles txtDatumEnde.ButtonClick
        Try
            ShowDatePicker(False)
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "txtDatumEnde_ButtonClick", 0, 0, "", False)
        End Try
    End Sub
End Class
