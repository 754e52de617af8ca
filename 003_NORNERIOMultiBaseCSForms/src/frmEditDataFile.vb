''' <summary>
''' Klasse: frmEditDataFile
''' </summary>
Partial Public Class frmEditDataFile


#Region "Declarations"

    ''' <summary>
    ''' Both constants are passed to _App.AddErrorLog as source and module identifiers by the catch
    ''' blocks of FillValues and SaveData.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditDataFile"

    ''' <summary>
    ''' Raised by SaveData once its update loop has finished, both when the save is started from
    ''' this dialog and when another form calls SaveData with its own field and value.
    ''' </summary>
    Public Event DataSaved()


    ''' <summary>
    ''' Verweis auf Klasse clsApplication
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Liste mit einzelnen Datei-ID's
    ''' </summary>
    Private _GUIDs_File As New List(Of String)

    ''' <summary>
    ''' Gibt an, ob Daten gespeichert worden sind
    ''' </summary>
    Private _HasSaved As Boolean = False

    ''' <summary>
    ''' Gibt an, ob der Benutzer die Werte des Feldes bearbeiten darf
    ''' </summary>
    Private _EditFieldsLocked As Boolean = False

    ''' <summary>
    ''' Field that is preselected in the combo box when FillFields runs. FillFields is called from
    ''' the Shown handler, so a caller has to set Init_EditDataField before showing the form.
    ''' </summary>
    Private _Init_EditDataField As BaseClasses.clsEnums.eEditDataFieldFile = BaseClasses.clsEnums.eEditDataFieldFile.None

#End Region


#Region "Properties"

    ''' <summary>
    ''' Gibt an, ob der Benutzer die Werte des Feldes bearbeiten darf
    ''' </summary>
    Public Property EditFieldsLocked() As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(value As Boolean)
            _EditFieldsLocked = value
            ' Keeps the combo box in step with the flag. FillFields applies the same flag again
            ' after refilling the list, so setting it before or after the form is shown both take
            ' effect.
            cboField.IsReadOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Verweis auf Klasse clsApplication
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            ' Must be assigned before the form is shown. The Shown handler, AllowEditField,
            ' FillValues and SaveData all read _App without a null check.
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die ausgewählten Datei-ID's zur Verwendung in einer SQL-Where-Bedingung zurück
    ''' </summary>
    Private ReadOnly Property GUID_File_SQL() As String
        Get
            ' Builds a comma-separated list of the stored IDs, each formatted by FormatGUID for
            ' the current OLE DB connection. For example, two IDs give "<formatted id
            ' 1>,<formatted id 2>". FillValues uses this only to test whether any records are
            ' selected.
            Dim strTemp As New System.Text.StringBuilder

            ' An empty list yields "", which FillValues treats as nothing to edit.
            If _GUIDs_File.Count = 0 Then Return ""

            ' If formatting throws, the exception is dropped and the IDs appended so far are
            ' returned.
            Try
                For Each strID As String In _GUIDs_File
                    ' Only the first element is appended without a leading comma, so the list
                    ' never starts or ends with a separator.
                    If strTemp.ToString = "" Then
                        strTemp.Append(Standard.Components.clsGlobalFunctions.FormatGUID(strID, _App.Database.OLEDBConnection, ",", True))
                    Else
                        strTemp.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(strID, _App.Database.OLEDBConnection, ",", True))
                    End If
                Next
            Catch ex As Exception
            End Try

            Return strTemp.ToString
        End Get
    End Property

    ''' <summary>
    ''' Liste mit einzelnen Datei-ID's
    ''' </summary>
    Public Property GUIDs_File() As List(Of String)
        Get
            ' Returns the live list, so a caller that modifies it changes which records SaveData
            ' updates.
            Return _GUIDs_File
        End Get
        Set(ByVal Value As List(Of String))
            ' Replacing the list changes the set of records SaveData writes to. Add_GUID_File and
            ' Clear_GUID_File then act on the new list.
            _GUIDs_File = Value
        End Set
    End Property

    Public Property Init_EditDataField() As BaseClasses.clsEnums.eEditDataFieldFile
        Get
            Return _Init_EditDataField
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eEditDataFieldFile)
            _Init_EditDataField = value
        End Set
    End Property

    ''' <summary>
    ''' Das zu bearbeitende Feld
    ''' </summary>
    Public ReadOnly Property EditDataField() As BaseClasses.clsEnums.eEditDataFieldFile
        Get
            ' Converts the combo box value to the enum. A value that is not a number, such as
            ' before FillFields has run, falls back to None. SaveData and SaveDataEx have no case
            ' for None, so that value writes nothing.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then
                Return BaseClasses.clsEnums.eEditDataFieldFile.None
            Else
                ' CInt yields an Integer, and VB converts it implicitly to the enum return type.
                Return CInt(cboField.Value)
            End If
        End Get
    End Property

#End Region


#Region "Methods"

    ''' <summary>
    ''' New
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' The progress bar stays hidden until SaveData shows it for selections of more than five
        ' records.
        FormFooter.ProgressVisible = False
        cboField.TextReadOnlyColor = Color.Black

        ' Sets the characters accepted by the free-text value box that is used for the text
        ' fields.
        txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:?!#+*/ $§%&"


        KryptonHeader.Values.Heading = "Einträge bearbeiten"

    End Sub

    ''' <summary>
    ''' Fügt der Liste GUIDs_File eine GUID hinzu
    ''' </summary>
    ''' <param name="GUID_File">GUID_File</param>
    Public Sub Add_GUID_File(ByVal GUID_File As String)

        ' Each ID passes through FormatGUID_Std before it is stored. Duplicates are not filtered,
        ' so adding the same ID twice puts it twice into the WHERE list.
        _GUIDs_File.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File))

    End Sub

    ''' <summary>
    ''' Löscht die GUID-Liste
    ''' </summary>
    Public Sub Clear_GUID_File()

        _GUIDs_File.Clear()

    End Sub

    ''' <summary>
    ''' Gibt an, ob der Benutzer berechtigt ist, das Feld zu bearbeiten
    ''' </summary>
    ''' <param name="Field">zu bearbeitendes Feld</param>
    ''' <returns>Boolean</returns>
    Public Function AllowEditField(ByVal Field As BaseClasses.clsEnums.eEditDataFieldFile) As Boolean

        ' The result depends only on the user's group, and the Field argument is not read. Admin_3
        ' and DatenbankAdmin_4 return True and every other group returns False. Because FillFields
        ' calls this for each field, either all editable fields appear or none do.
        If _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.DatenbankAdmin_4 Then

            Return True

        ElseIf _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.Admin_3 Then

            Return True

        ElseIf _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.DatenbankAdmin_4 Then

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Gibt die Beschriftung des Feldes zurück
    ''' </summary>
    ''' <param name="Field">zu bearbeitendes Feld</param>
    ''' <returns>String</returns>
    Public Function EditDataFieldCaption(ByVal Field As BaseClasses.clsEnums.eEditDataFieldFile) As String

        ' Supplies the combo box captions. Any enum value not listed here gets an empty caption.
        Select Case Field
            Case BaseClasses.clsEnums.eEditDataFieldFile.Autor
                Return "Autor"

            Case BaseClasses.clsEnums.eEditDataFieldFile.AutorOeffentlich
                Return "Autor (Öffentlich)"

            Case BaseClasses.clsEnums.eEditDataFieldFile.Freigabe
                Return "Freigabe"

            Case BaseClasses.clsEnums.eEditDataFieldFile.Auftragnehmer
                Return "Auftragnehmer"

            Case BaseClasses.clsEnums.eEditDataFieldFile.MotivInfo
                Return "Motivbeschreibung"

            Case BaseClasses.clsEnums.eEditDataFieldFile.Motiv
                Return "Motiv"

            Case BaseClasses.clsEnums.eEditDataFieldFile.Copyright
                Return "Copyright"

            Case BaseClasses.clsEnums.eEditDataFieldFile.None
                Return "- Feld auswählen -"

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Füllt die Combobox mit den bearbeitbaren Feldern. Zunächst wird geprüft, ob der Benutzer für das Feld berechtigt ist.
    ''' </summary>
    Private Sub FillFields()

        ' Layout is suspended on both the combo box and the form so the batch of item and size
        ' changes is laid out once.
        cboField.SuspendLayout()
        Me.SuspendLayout()

        ' The dialog is reset to a fixed 500 by 174 size each time the fields are refilled.
        Me.Size = New Size(500, 174)

        txtWertText.IsMultiLine = False

        With cboField
            .Clear()

            'Combobox füllen
            For Each intField As Integer In [Enum].GetValues(GetType(BaseClasses.clsEnums.eEditDataFieldFile))

                ' None is skipped here because a placeholder with value 0 is appended after the
                ' loop. Fields the user may not edit are skipped as well. Enum.GetValues returns
                ' the values sorted by their numeric value, so the entries appear in that order.
                If intField = BaseClasses.clsEnums.eEditDataFieldFile.None OrElse Not AllowEditField(intField) Then Continue For

                .AddItem(intField, EditDataFieldCaption(intField), "", Nothing)
            Next

            ' The placeholder value 0 means "no field chosen". FillValues treats any value below 1
            ' as nothing selected, and CheckDataForApply rejects "0".
            .AddItem(0, "- Feld auswählen -", "", Nothing)

            ' Preselects the field given through Init_EditDataField and applies the lock flag
            ' again to the newly filled control.
            .Value = _Init_EditDataField
            .IsReadOnly = EditFieldsLocked
        End With

        cboField.ResumeLayout()
        Me.ResumeLayout()

        'Werte füllen
        txtWert.IsReadOnly = True
        ' Both value inputs start read-only. FillValues unlocks only the one that matches the
        ' chosen field.
        txtWertText.IsReadOnly = True

        ' Loads the input for the preselected field after layout has resumed.
        FillValues()

    End Sub

    ''' <summary>
    ''' Die Werte einer Eigenschaft aus den Daten ermitteln, zunächst Standardwert einsetzen, damit der Wert gesetzt und getrimmt werden kann
    ''' </summary>
    Private Sub FillValues()

        ' Reused as the column list for AddDataTable. Each dropdown branch fills it with that
        ' dataset's display member name only.
        Dim col_IDs_File As New List(Of String)
        ' strValue begins empty. The dropdown branches turn an empty value into "0" before
        ' assigning it.
        Dim strValue As String = ""

        Try

            ' The wait cursor is set and DoEvents is called so the cursor change is painted before
            ' the work begins.
            UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            System.Windows.Forms.Application.DoEvents()

            Me.SuspendLayout()

            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True

            ' Stops early when no real field is chosen (a value below 1, which includes
            ' placeholder 0), when there is no connection object, or when no IDs are selected. An
            ' empty text box is then shown and the dropdown hidden. The Finally block still runs
            ' after Exit Sub, so layout and cursor are restored.
            If cboField.Value < 1 OrElse _App.Database.OLEDBConnection Is Nothing OrElse GUID_File_SQL = "" Then
                ' Wenn noch kein Feld ausgewählt worden ist, alles ausblenden...

                txtWertText.Value = ""

                txtWertText.Type = Standard.Controls.Eingabe.eType.Textbox

                txtWertText.Value = ""
                txtWertText.Visible = True

                txtWert.Visible = False
                Exit Sub
            End If

            ' Apply and OK are enabled only once a real field and records are present.
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True

            ' This first Select chooses the input control. The five text fields get the free-text
            ' box, cleared and editable. Freigabe and Motiv get the dropdown, and any other value
            ' also falls back to the editable dropdown.
            Select Case CInt(cboField.Value)
                Case BaseClasses.clsEnums.eEditDataFieldFile.Copyright, BaseClasses.clsEnums.eEditDataFieldFile.Autor, _
                    BaseClasses.clsEnums.eEditDataFieldFile.AutorOeffentlich, BaseClasses.clsEnums.eEditDataFieldFile.Auftragnehmer, _
                    BaseClasses.clsEnums.eEditDataFieldFile.MotivInfo

                    txtWertText.Visible = True
                    txtWertText.IsButtonVisible = False
                    txtWert.Visible = False

                    txtWertText.IsReadOnly = False

                    txtWertText.Type = Standard.Controls.Eingabe.eType.Textbox

                    ' The old text is cleared so the box starts empty rather than showing the
                    ' previous field's value.
                    txtWertText.Clear()

                Case BaseClasses.clsEnums.eEditDataFieldFile.Freigabe, BaseClasses.clsEnums.eEditDataFieldFile.Motiv

                    txtWertText.Visible = False
                    txtWert.Visible = True

                    txtWert.IsReadOnly = False

                    ' The dropdown keeps the row order of the data table instead of sorting it.
                    txtWert.IsSorted = False

                Case Else
                    txtWertText.Visible = False
                    txtWert.Visible = True

                    txtWert.IsReadOnly = False

            End Select


            'Daten aus Access abrufen
            Select Case CInt(cboField.Value)
                ' This second Select loads list data only for the two dropdown fields. The text
                ' fields need no lookup table.
                Case BaseClasses.clsEnums.eEditDataFieldFile.Motiv

                    ' Because strValue is still empty here, the dropdown always starts on "0".
                    ' CheckDeleteData treats "0" as a request to clear a select field.
                    If strValue.Trim = "" Then strValue = "0"

                    col_IDs_File.Clear()

                    ' The dataset's display member is passed to AddDataTable as the single column.
                    col_IDs_File.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv))

                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList

                        ' OwnerForm is set to this form's parent form.
                        .OwnerForm = Me.ParentForm

                        ' Binds the Motiv lookup table together with its display and value
                        ' members. The Freigabe branch below repeats the same steps with its own
                        ' dataset type.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv), col_IDs_File)

                        .IsShowAllIfOnlyOneLeft = True
                    End With

                    ' The control is refreshed after binding and before the initial value is set.
                    txtWert.Refresh()

                    txtWert.Value = strValue

                ' Same steps as the Motiv branch, using the Freigabe dataset.
                Case BaseClasses.clsEnums.eEditDataFieldFile.Freigabe
                    If strValue.Trim = "" Then strValue = "0"

                    col_IDs_File.Clear()

                    col_IDs_File.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe))

                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList

                        .OwnerForm = Me.ParentForm

                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe), col_IDs_File)

                        .IsShowAllIfOnlyOneLeft = True
                    End With

                    txtWert.Refresh()

                    txtWert.Value = strValue

            End Select

        Catch ex As Exception
            ' After logging, the form falls back to an empty text box, and both inputs are made
            ' read-only.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues", 0, 0, "", False)

            txtWertText.Visible = True
            txtWert.Visible = False
            txtWertText.Value = ""

            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True
        Finally

            ' Runs on every path, including the early Exit Sub, so layout resumes and the normal
            ' cursor returns.
            Me.ResumeLayout(True)

            UseWaitCursor = False
            Me.Cursor = Cursors.Default

            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Daten werden neu geladen, wenn ein Feld ausgewählt worden ist
    ''' </summary>
    Private Sub cboDetailField_ValueChanged() Handles cboField.ValueChanged

        ' Value changes reported while the field list is open are ignored, so the input is not
        ' rebuilt during that time.
        If cboField.IsDroppedDown Then Exit Sub

        FillValues()

    End Sub

    ''' <summary>
    ''' Prüft, ob die Daten korrekt sind und gespeichert werden können
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function CheckDataForApply() As Boolean

        ' Saving is refused while the value popup is open. The PopupOpened handler also disables
        ' Apply and OK during that time.
        If txtWert.IsPopupOpen Then
            Return False
        End If

        ' "0" is the placeholder entry that FillFields adds, meaning no field has been chosen.
        If cboField.Value = "0" Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Bitte wählen Sie ein Feld aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The popup is closed before the dropdown text is checked.
        txtWert.ClosePopup(False)

        ' Only the dropdown is validated here. Free text is accepted as typed, and an empty value
        ' is handled later by CheckDeleteData inside SaveData.
        If txtWert.Visible Then
            If Not txtWert.IsTextValid Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Bitte wählen Sie einen Wert aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Speichert die Daten der Eigenschaft nach dem Klick auf den Übernehmen-Button
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        ' Apply saves but keeps the dialog open. SaveData sets _HasSaved, so a later Cancel
        ' reports OK.
        If Not CheckDataForApply() Then Exit Sub

        SaveData()

    End Sub

    ''' <summary>
    ''' Fenster beim Klick auf den Abbrechen-Button schließen
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        ' After at least one save, Cancel still returns OK so the caller knows that data has
        ' changed.
        If _HasSaved Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Prüft, ob Daten gelöscht werden sollen und gibt die entsprechende Prüfungsvariable zurück
    ''' </summary>
    ''' <param name="Value">Wert des Feldes</param>
    ''' <param name="IsFieldNumeric">Gibt an, ob das Feld numerisch ist</param>
    ''' <param name="IsFieldSelect">Gibt an, ob das Feld ein Select-Feld ist</param>
    ''' <returns>Boolean</returns>
    Private Function CheckDeleteData(ByVal Value As String, ByVal IsFieldNumeric As Boolean, ByVal IsFieldSelect As Boolean) As Boolean

        ' Returns True to go on saving and False to stop. A confirmation is asked only when the
        ' value means "clear": a numeric field with a non-number, a select field with "0", or a
        ' text field that is empty or holds the empty GUID. For example, a select value of " 0 "
        ' trims to "0", the user is asked, and Yes lets SaveDataEx write 0.
        If IsFieldNumeric Then
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then

                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Return True
                End If

                Return False
            End If
        ElseIf IsFieldSelect Then
            If Value.Trim = "0" Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Return True
                End If
                Return False
            End If
        Else
            If Value.Trim = "" Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Return True
                End If
                Return False
            ElseIf Standard.Components.clsGlobalFunctions.IsGUID(Value.Trim) Then
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, Guid.Empty.ToString) Then
                    If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                        Return True
                    End If
                    Return False
                End If
            End If
        End If

        ' Values that do not mean "clear" are saved without asking.
        Return True
    End Function

    ''' <summary>
    ''' Speichert die Daten in der Datenbank
    ''' </summary>
    ''' <param name="nEditDataField">Feld, dessen Daten bearbeitet werden</param>
    ''' <param name="Value">Wert des Feldes</param>
    ''' <param name="GUIDs">Kommagetrennte Liste der IDs der Datendateien</param>
    ''' <param name="DateChanged">Änderungsdatum der Datensätze</param>
    Private Sub SaveDataEx(ByVal nEditDataField As BaseClasses.clsEnums.eEditDataFieldFile, ByVal Value As String, ByVal GUIDs As String, ByVal DateChanged As String)

        ' The placeholder "- keine Auswahl -" is matched without regard to case and becomes "".
        ' For text fields that writes NULL. For Freigabe and Motiv it fails the IsNumber check,
        ' and nothing is written.
        If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

        Dim strSQL As String
        Select Case nEditDataField
            Case BaseClasses.clsEnums.eEditDataFieldFile.Freigabe
                ' Freigabe accepts only numeric values, and anything else returns without an
                ' update. "0" is written as a literal 0, and other numbers are formatted for
                ' Access by FormatValue.
                If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Exit Sub

                If Value.Trim = "0" Then
                    strSQL = "UPDATE tblFiles SET ID_Freigabe=0, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET ID_Freigabe=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, False, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                ' Each batch runs through the shared Access helper using the database's command
                ' timeout and its current OLEDBTransaction.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldFile.Motiv
                If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Exit Sub

                If Value.Trim = "0" Then
                    strSQL = "UPDATE tblFiles SET ID_Motiv=0, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET ID_Motiv=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, False, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' For the text fields, an empty or whitespace value sets the column to NULL. Otherwise
            ' the value goes through FormatValue with its second argument True, unlike the numeric
            ' cases. Every update also stamps Date_Changed with the timestamp shared across all
            ' batches.
            Case BaseClasses.clsEnums.eEditDataFieldFile.Copyright
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Copyright=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Copyright=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldFile.Autor
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Autor=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Autor=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldFile.AutorOeffentlich
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET AutorOeffentlich=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET AutorOeffentlich=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldFile.Auftragnehmer
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Auftragnehmer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Auftragnehmer=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' The MotivInfo field writes the Motiv column, while the Motiv field writes ID_Motiv.
            Case BaseClasses.clsEnums.eEditDataFieldFile.MotivInfo
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Motiv=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Motiv=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If

                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        End Select

    End Sub

    ''' <summary>
    ''' Daten speichern
    ''' </summary>
    ''' <param name="DataField">Feld, dessen Daten gespeichert werden</param>
    ''' <param name="NewValue">neuer Wert des Feldes</param>
    ''' <param name="IsIntern">gibt an, ob die Methode intern (d. h. von einem anderen Formular aus) aufgerufen wird</param>
    Public Function SaveData(Optional ByVal DataField As BaseClasses.clsEnums.eEditDataFieldFile = BaseClasses.clsEnums.eEditDataFieldFile.None, Optional ByVal NewValue As String = "", Optional ByVal IsIntern As Boolean = False) As Boolean

        ' SaveData has two modes. Called with its defaults, it takes the field from the combo box
        ' and the value from the visible input, after confirmation. Called with a DataField above
        ' 0 and IsIntern False, it uses the given field and NewValue, skips the checks, leaves the
        ' footer buttons alone and shows a separate progress window.
        Dim blnIsExternSaving As Boolean = False
        Dim HasErrors As Boolean = False
        Dim X1 As Standard.Components.Forms.frmProgress = Nothing
        Dim nEditDataField As BaseClasses.clsEnums.eEditDataFieldFile = BaseClasses.clsEnums.eEditDataFieldFile.None
        Dim strTemp As New System.Text.StringBuilder
        Dim strDateChanged As String = ""
        Dim strValue As String = ""

        Try

            nEditDataField = EditDataField
            ' SaveData(Freigabe, "3") runs in external mode. SaveData(Freigabe, "3", True) stays
            ' in dialog mode, where the combo box selection and the input controls decide the
            ' field and value, and NewValue is not used.
            If DataField > 0 AndAlso IsIntern = False Then
                nEditDataField = DataField
                blnIsExternSaving = True
            End If

            If blnIsExternSaving = False Then
                FormFooter.ApplyButtonEnabled = False
                FormFooter.OKButtonEnabled = False
                FormFooter.CancelButtonEnabled = False
            Else
                strValue = NewValue
            End If

            ' One timestamp is computed before the loop, so every batch writes the same
            ' Date_Changed value.
            strDateChanged = Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)

            'Daten prüfen
            If blnIsExternSaving = False Then
                Select Case nEditDataField
                    Case BaseClasses.clsEnums.eEditDataFieldFile.Copyright, BaseClasses.clsEnums.eEditDataFieldFile.Autor, _
                        BaseClasses.clsEnums.eEditDataFieldFile.AutorOeffentlich, BaseClasses.clsEnums.eEditDataFieldFile.Auftragnehmer, _
                        BaseClasses.clsEnums.eEditDataFieldFile.MotivInfo
                        strValue = txtWertText.Value
                        ' Exit Function returns False when the user declines, and the Finally
                        ' block re-enables the footer buttons. The OK handler then keeps the
                        ' dialog open.
                        If Not CheckDeleteData(strValue, False, False) Then Exit Function

                    Case BaseClasses.clsEnums.eEditDataFieldFile.Freigabe, BaseClasses.clsEnums.eEditDataFieldFile.Motiv
                        strValue = txtWert.Value
                        If Not CheckDeleteData(strValue, False, True) Then Exit Function

                End Select
            Else
                strValue = NewValue
            End If

            'Daten speichern
            If _GUIDs_File.Count > 5 Then

                If blnIsExternSaving = True Then
                    X1 = New Standard.Components.Forms.frmProgress(False, _App.Version.AppTitle)
                    With X1
                        .Value = 0
                        .MinValue = 0
                        .MaxValue = _GUIDs_File.Count
                        .Increment = 1
                        .Title = _App.Version.AppTitle

                        .InfoText = "Die Daten werden gespeichert... Bitte warten..."

                        .AllowCancel = False

                        .Show(_App.System.MainWindow)
                    End With
                Else
                    With FormFooter
                        .ProgressValue = 0
                        .ProgressMinimum = 0
                        .ProgressMaximum = _GUIDs_File.Count
                        .ProgressStep = 1
                        .ProgressVisible = True
                    End With
                End If
            End If

            ' IDs are collected until the text is longer than MaxQueryLength or the last ID is
            ' reached, and then one UPDATE runs for that batch. Because the length is checked
            ' after appending, a batch can exceed the limit by one ID. With a limit of 100 and
            ' about 40 characters per ID, the batch flushes after 3 IDs, at about 122 characters.
            ' With no IDs the loop does not run, yet True is returned and DataSaved is raised.
            For intCount As Integer = 0 To _GUIDs_File.Count - 1
                ' After a flush the builder is empty, so the next ID starts a new list without a
                ' leading comma.
                If strTemp.ToString.Trim = "" Then
                    strTemp.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_File.Item(intCount), _App.Database.OLEDBConnection, ",", True))
                Else
                    strTemp.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_File.Item(intCount), _App.Database.OLEDBConnection, ",", True))
                End If

                'Wenn die Liste die maximale Abfragelänge überschreitet
                'oder wenn Schleife beendet ist, dann Sätze aktualisieren und Listenvariable leeren
                If strTemp.Length > _App.Database.MaxQueryLength Or intCount = _GUIDs_File.Count - 1 Then
                    SaveDataEx(nEditDataField, strValue, strTemp.ToString, strDateChanged)

                    strTemp.Clear()
                End If

                If blnIsExternSaving = True Then
                    ' Progress advances once per ID, not once per batch.
                    If Not X1 Is Nothing Then X1.PerformStep()
                Else
                    If FormFooter.ProgressVisible = True Then
                        FormFooter.ProgressPerformStep()
                    End If
                End If
            Next

            ' The progress window is closed in external mode. Otherwise the footer progress bar is
            ' hidden.
            If Not X1 Is Nothing Then
                X1?.CloseProgress()
                X1 = Nothing
            Else
                FormFooter.ProgressVisible = False
            End If

            ' Both branches raise DataSaved, set _HasSaved so that Cancel later returns OK, and
            ' return True.
            If HasErrors = True Then
                MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                RaiseEvent DataSaved()
                _HasSaved = True

                Return True
            Else
                RaiseEvent DataSaved()
                _HasSaved = True

                Return True
            End If

        Catch ex As Exception
            ' The error is logged and the progress bar hidden. The exception is then rethrown with
            ' a generic message, keeping the original as the inner exception.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData", 0, 0, "", False)

            FormFooter.ProgressVisible = False

            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            ' Also runs after the early return for a declined confirmation. It closes any open
            ' progress window and, in dialog mode, re-enables all three footer buttons.
            If Not X1 Is Nothing Then X1.CloseProgress()
            If blnIsExternSaving = False Then
                FormFooter.ApplyButtonEnabled = True
                FormFooter.OKButtonEnabled = True
                FormFooter.CancelButtonEnabled = True
            End If
        End Try

    End Function

    ''' <summary>
    ''' Daten speichern und Fenster bei Klick auf OK-Button schließen
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If Not CheckDataForApply() Then Exit Sub

        ' The dialog closes only when SaveData returns True. A declined confirmation returns False
        ' and leaves it open.
        If SaveData() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Wenn das Formular angezeigt wird, prüfen, ob der Benutzer ausreichende Berechtigungen besitzt und dann ggf. fortfahren oder das Formular mit einem kurzen Hinweis wieder schließen
    ''' </summary>
    Private Sub frmEditData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Compares the group numerically against DatenbankAdmin_4 and closes the form for any
        ' lower group. Because this runs on Shown, FillFields loads the fields only for permitted
        ' users.
        If _App.User.UserGroup < BaseClasses.clsEnums.eUserGroup.DatenbankAdmin_4 Then
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        ' Builds the field list and, through FillValues, the matching input.
        FillFields()

        cboField.Focus()

    End Sub

    ''' <summary>
    ''' FormFooter bei geschlossener PopupListe aktivieren
    ''' </summary>
    Private Sub txtWert_PopupClosed() Handles txtWert.PopupClosed

        ' Paired with PopupOpened: Apply and OK are enabled again once the value list closes.
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True

    End Sub

    ''' <summary>
    ''' FormFooter bei geöffneter PopupListe deaktivieren
    ''' </summary>
    Private Sub txtWert_PopupOpened() Handles txtWert.PopupOpened

        ' Disables Apply and OK while the value list is open, matching the IsPopupOpen check in
        ' CheckDataForApply.
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False

    End Sub

#End Region

End Class
