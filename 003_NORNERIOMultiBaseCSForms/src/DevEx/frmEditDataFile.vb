' Lets the user choose one file data field and set a single shared value for it on every file
' whose GUID was handed in, writing the value to tblFiles with UPDATE statements. A caller sets
' Application, fills the GUID list through Add_GUID_File or GUIDs_File, and can preselect or lock
' the field through Init_EditDataField and EditFieldsLocked before the form is shown. On Shown the
' user group is checked, then FillFields builds the field list and FillValues switches between a
' free text editor and a lookup list editor for the chosen field. Apply and OK validate with
' CheckDataForApply, then SaveData reads the value, asks before clearing, splits the GUIDs into
' batches and hands each batch to SaveDataEx. SaveData can also be called from outside with a
' field and a value, which bypasses the form's editors and confirmation.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmEditDataFile
    ''' <summary>
    ''' Source and module names are passed to AddErrorLog in every catch block of this form,
    ''' together with the failing member's name.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditDataFile"

    ''' <summary>
    ''' Raised at the end of every SaveData run that finishes its batch loop, whether started by
    ''' Apply, OK or a direct call.
    ''' </summary>
    Public Event DataSaved()

    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Entries added through Add_GUID_File are stored in FormatGUID_Std form; a list assigned
    ''' through GUIDs_File is used as given.
    ''' </summary>
    Private _GUIDs_File As New List(Of String)
    ''' <summary>
    ''' Set by SaveData after a completed save and read by the Cancel handler, so a dialog closed by
    ''' Cancel after an Apply still reports OK.
    ''' </summary>
    Private _HasSaved As Boolean = False
    Private _EditFieldsLocked As Boolean = False
    ''' <summary>
    ''' Value placed into cboField by FillFields; BlankValue leaves the placeholder entry selected.
    ''' </summary>
    Private _Init_EditDataField As eEditDataFieldFile = eEditDataFieldFile.BlankValue

#Region "Eigenschaften"
    ''' <summary>
    ''' The setter pushes the lock to cboField at once, and FillFields applies it again when the
    ''' form is shown, after the combobox has been rebuilt.
    ''' </summary>
    Public Property EditFieldsLocked As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(value As Boolean)
            _EditFieldsLocked = value
            cboField.IsReadOnly = value
        End Set
    End Property

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Formats every stored GUID into one comma separated list without batching; FillValues only
    ''' tests whether the result is empty. An empty list returns "" before _App is touched, and an
    ''' exception is logged and the part built so far is returned.
    ''' </summary>
    Private ReadOnly Property GUID_File_SQL As String
        Get
            Dim sb As New System.Text.StringBuilder

            If _GUIDs_File.Count = 0 Then Return ""
            Try
                For Each Value As String In _GUIDs_File
                    ' Testing for an empty builder keeps a leading comma off, so three GUIDs a, b
                    ' and c give "a,b,c" in their formatted form.
                    If sb.ToString = "" Then
                        sb.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True))
                    Else
                        sb.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True))
                    End If
                Next
            Catch ex As Exception
                _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "GUID_File_SQL", 0, 0, "", False)
            End Try

            Return sb.ToString
        End Get
    End Property
    ''' <summary>
    ''' Replaces the list reference itself, so later Add_GUID_File and Clear_GUID_File calls act on
    ''' the caller's list.
    ''' </summary>
    Public Property GUIDs_File As List(Of String)
        Get
            Return _GUIDs_File
        End Get
        Set(value As List(Of String))
            _GUIDs_File = value
        End Set
    End Property

    Public Property Init_EditDataField As eEditDataFieldFile
        Get
            Return _Init_EditDataField
        End Get
        Set(value As eEditDataFieldFile)
            _Init_EditDataField = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the current combobox selection; a non-numeric value yields BlankValue, a numeric one
    ''' is converted to the enum as it stands.
    ''' </summary>
    Public ReadOnly Property EditDataField As eEditDataFieldFile
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then Return eEditDataFieldFile.BlankValue
            Return cboField.Value
        End Get
    End Property

#End Region

#Region "Konstruktor"

    Public Sub New()
        InitializeComponent()
        FormFooter.ProgressVisible = False
        ' Restricts what can be typed into the free text editor used for the text fields.
        txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:?!#+*/ $§%&"

        ' Default caption; the Shown handler replaces it with the file count when more than one
        ' GUID is present.
        Root.Text = "Gemeinsamen Wert setzen"
    End Sub

#End Region

#Region "GUID_File hinzufügen/entfernen"

    ''' <summary>
    ''' Duplicates are not filtered, so a GUID added twice appears twice in each UPDATE's IN list.
    ''' </summary>
    Public Sub Add_GUID_File(ByVal GUID_File As String)
        _GUIDs_File.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_File))
    End Sub

    Public Sub Clear_GUID_File()
        _GUIDs_File.Clear()
    End Sub

#End Region

#Region "Feldinhalte bearbeiten"

    ''' <summary>
    ''' The result depends only on the user group: Admin, Editor and User get True, every other
    ''' group gets False.
    ''' </summary>
    Public Function AllowEditField(ByVal Field As BaseClasses.clsEnums.eEditDataFieldFile) As Boolean
        If _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.Admin Then Return True
        If _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.Editor Then Return True
        If _App.User.UserGroup = BaseClasses.clsEnums.eUserGroup.User Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Gives the German caption shown in cboField; BlankValue returns the placeholder text, and any
    ''' value not listed returns "".
    ''' </summary>
    Public Function EditDataFieldCaption(ByVal Field As eEditDataFieldFile) As String
        Select Case Field
            Case eEditDataFieldFile.Autor : Return "Autor"
            Case eEditDataFieldFile.AutorOeffentlich : Return "Autor (Öffentlich)"
            Case eEditDataFieldFile.Freigabe : Return "Freigabe"
            Case eEditDataFieldFile.Auftragnehmer : Return "Auftragnehmer"
            Case eEditDataFieldFile.Motivbeschreibung : Return "Motivbeschreibung"
            Case eEditDataFieldFile.Motiv : Return "Motiv"
            Case eEditDataFieldFile.Copyright : Return "Copyright"

            Case eEditDataFieldFile.BlankValue : Return "- Feld auswählen -"
            Case Else : Return ""

        End Select
    End Function

    ''' <summary>
    ''' Shows exactly one of the two value editors: True shows the text editor itemWertText, False
    ''' the list editor itemWert. CheckDataForApply uses itemWert's visibility to decide whether a
    ''' list value must be validated.
    ''' </summary>
    Private Sub WertfeldZeigen(ByVal Textfeld As Boolean)
        itemWertText.Visibility = Sichtbarkeit(Textfeld)
        itemWert.Visibility = Sichtbarkeit(Not Textfeld)
    End Sub

    ''' <summary>
    ''' Maps a flag to the layout visibility, Always for True and Never for False.
    ''' </summary>
    Private Shared Function Sichtbarkeit(ByVal Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar = True Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
        Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Function

    ''' <summary>
    ''' Rebuilds cboField from all enum values the user may edit, appends the placeholder entry with
    ''' value 0, restores the initial selection and lock, and sets both editors read-only until
    ''' FillValues unlocks the one that fits the field.
    ''' </summary>
    Private Sub FillFields()
        txtWertText.IsMultiLine = False
        With cboField
            .Clear()
            For Each Field As Integer In CType([Enum].GetValues(GetType(eEditDataFieldFile)), Integer())
                If AllowEditField(CType(Field, eEditDataFieldFile)) = False Then Continue For
                .AddItem(Field, EditDataFieldCaption(CType(Field, eEditDataFieldFile)), "", Nothing)
            Next
            .AddItem(0, "- Feld auswählen -", "", Nothing)

            .Value = _Init_EditDataField
            .IsReadOnly = EditFieldsLocked
        End With

        txtWert.IsReadOnly = True
        txtWertText.IsReadOnly = True
        ' Called explicitly so the editors match the initial selection without relying on a
        ' ValueChanged event.
        FillValues()
    End Sub

    ''' <summary>
    ''' Prepares the value editor for the selected field. With no field (value below 1), no
    ''' connection or no GUIDs it shows an empty read-only text editor and stops; text fields get an
    ''' editable, cleared text box limited to 255 characters; Freigabe and Motiv get a lookup table
    ''' in txtWert. On error it logs and falls back to the read-only text editor.
    ''' </summary>
    Private Sub FillValues()
        Dim FilterValues As New List(Of String)
        Dim FirstValue As String = ""

        Try
            ' The wait cursor is set and DoEvents is called so the cursor change is painted before
            ' the lookup data is loaded.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True

            ' Example: with cboField at the placeholder value 0 the first test is true, the text
            ' editor stays read-only and the Finally block still restores the cursor; Apply and OK
            ' are enabled only past this point.
            If (cboField.Value < 1 OrElse _App.Database.OLEDBConnection Is Nothing) OrElse GUID_File_SQL = "" Then
                txtWertText.Type = Eingabe.eType.Textfeld
                txtWertText.Value = ""

                WertfeldZeigen(True)
                Exit Sub
            End If

            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True

            Select Case CType(cboField.Value, eEditDataFieldFile)
                ' The five free-text fields share one text editor configuration; SaveDataEx writes
                ' an empty value as NULL for each of them.
                Case eEditDataFieldFile.Copyright, eEditDataFieldFile.Autor, eEditDataFieldFile.AutorOeffentlich,
                eEditDataFieldFile.Auftragnehmer, eEditDataFieldFile.Motivbeschreibung
                    WertfeldZeigen(True)
                    txtWertText.IsButtonVisible = False
                    txtWertText.IsReadOnly = False
                    txtWertText.Type = Eingabe.eType.Textfeld
                    txtWertText.MaxLength = 255
                    txtWertText.Clear()
                ' Freigabe and Motiv store an ID, so they use the list editor with the lookup's
                ' own order.
                Case eEditDataFieldFile.Freigabe, eEditDataFieldFile.Motiv
                    WertfeldZeigen(False)
                    txtWert.IsReadOnly = False
                    txtWert.IsSorted = False
                ' Other values show the list editor but load no table in the second Select.
                Case Else
                    WertfeldZeigen(False)
                    txtWert.IsReadOnly = False
            End Select

            ' Loads the lookup data for the two list fields, using DisplayMember as the filter
            ' column and ValueMember as the stored ID.
            Select Case CType(cboField.Value, eEditDataFieldFile)
                Case eEditDataFieldFile.Motiv

                    ' FirstValue is still empty here, so the list starts at "0", which
                    ' CheckDeleteData treats as a request to clear the field.
                    If FirstValue.Trim = "" Then FirstValue = "0"

                    FilterValues.Clear()
                    FilterValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motive))
                    With txtWert
                        .Type = FilterTextBox.eType.DataTable
                        .OwnerForm = ParentForm
                        ' The display and value members come from the same dataset type as the
                        ' table, so the shown text maps to the ID that SaveDataEx writes to
                        ' ID_Motiv.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motive, True, 0, eAddInType.None, "", ""),
                                      _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motive),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motive),
                                      FilterValues)
                    End With
                    txtWert.Refresh()
                    txtWert.Value = FirstValue

                Case eEditDataFieldFile.Freigabe

                    If FirstValue.Trim = "" Then FirstValue = "0"

                    FilterValues.Clear()
                    FilterValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe))
                    With txtWert
                        .Type = FilterTextBox.eType.DataTable
                        .OwnerForm = ParentForm
                        ' Same setup as for Motiv, but with the Freigabe dataset, whose ID
                        ' SaveDataEx writes to ID_Freigabe.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe, True, 0, eAddInType.None, "", ""),
                                      _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe),
                                      FilterValues)
                    End With
                    txtWert.Refresh()
                    txtWert.Value = FirstValue

            End Select

        Catch ex As Exception
            ' The error path logs and leaves both editors read-only, so nothing can be saved until
            ' a new field is chosen.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues", 0, 0, "", False)

            WertfeldZeigen(True)
            txtWertText.Value = ""
            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True
        Finally
            ' Runs on every path, including the early Exit Sub, so the wait cursor is never left
            ' on.
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub
#End Region

#Region "Speichern und Ereignisse"

    Private Sub cboField_ValueChanged(ByVal Sender As Object) Handles cboField.ValueChanged
        ' Value changes while the list is dropped down are ignored, so FillValues runs once the
        ' choice is committed instead of for each browsed item.
        If cboField.IsDroppedDown Then Exit Sub
        FillValues()
    End Sub

    ''' <summary>
    ''' Returns False while the list popup is open or no field is chosen, closes the popup, and,
    ''' when the list editor is visible, requires a valid list entry. Text values are not checked
    ''' here; empty ones are handled by CheckDeleteData inside SaveData.
    ''' </summary>
    Private Function CheckDataForApply() As Boolean
        If txtWert.IsPopupOpen = True Then Return False

        If CInt(cboField.Value) = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & ControlChars.CrLf & ControlChars.CrLf &
                          "Bitte wählen Sie ein Feld aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If

        ' The popup is closed before IsTextValid is read, so validation sees the committed entry.
        txtWert.ClosePopup(False)

        If itemWert.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
            If txtWert.IsTextValid = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & ControlChars.CrLf & ControlChars.CrLf &
                              "Bitte wählen Sie einen Wert aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the value means clearing the field and the user answers No; every
    ''' other case returns True. Clearing means a non-number for numeric fields, "0" for list
    ''' fields, and blank text or an all-zero GUID for text fields. Example: Motiv with "0" asks,
    ''' and Yes lets SaveDataEx write ID_Motiv=0.
    ''' </summary>
    Private Function CheckDeleteData(ByVal Value As String, ByVal IsFieldNumeric As Boolean, ByVal IsFieldSelect As Boolean) As Boolean
        If IsFieldNumeric Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
        ElseIf IsFieldSelect Then   'Auswahlfelder
            If Value.Trim = "0" Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
        Else  'Textfelder
            If Value.Trim = "" Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
            ' A text value that parses as a GUID equal to Guid.Empty also counts as clearing and
            ' triggers the same question.
            If Standard.Components.clsGlobalFunctions.IsGUID(Value.Trim) Then
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds and runs one UPDATE for one batch of formatted GUIDs, setting the chosen column and
    ''' Date_Changed to the shared timestamp. It runs on the application's connection and
    ''' OLEDBTransaction with its CommandTimeOut. Motivbeschreibung writes the Motiv column, while
    ''' Motiv writes ID_Motiv.
    ''' </summary>
    Private Sub SaveDataEx(ByVal nEditDataField As eEditDataFieldFile, ByVal Value As String, ByVal GUIDs As String, ByVal DateChanged As String)
        Dim strSQL As String
        ' The list's no-selection text is matched case-insensitively after trimming, so "- Keine
        ' Auswahl -" becomes "" and a text field is then set to NULL.
        If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""
        Select Case nEditDataField
            Case eEditDataFieldFile.Freigabe
                ' A value that is not a number produces no statement, and this batch is left
                ' unchanged without any message.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                ' "0" is written as a literal 0 rather than NULL, so the row keeps a zero ID.
                If Value.Trim = "0" Then
                    strSQL = "UPDATE tblFiles SET ID_Freigabe=0, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET ID_Freigabe=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, False, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Case eEditDataFieldFile.Motiv
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    strSQL = "UPDATE tblFiles SET ID_Motiv=0, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET ID_Motiv=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, False, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case eEditDataFieldFile.Copyright
                ' Blank text is stored as NULL; otherwise FormatValue produces the SQL literal,
                ' with its second argument True for text columns and False for the ID columns
                ' above.
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Copyright=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Copyright=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case eEditDataFieldFile.Autor
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Autor=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Autor=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case eEditDataFieldFile.AutorOeffentlich
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET AutorOeffentlich=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET AutorOeffentlich=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case eEditDataFieldFile.Auftragnehmer
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Auftragnehmer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Auftragnehmer=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case eEditDataFieldFile.Motivbeschreibung
                If Value.Trim = "" Then
                    strSQL = "UPDATE tblFiles SET Motiv=NULL, Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                Else
                    strSQL = "UPDATE tblFiles SET Motiv=" & Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.None, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_File IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        End Select
    End Sub

    ''' <summary>
    ''' In form mode (no DataField, or IsIntern True) the field comes from cboField, the value from
    ''' the visible editor, the user confirms any clearing and the footer buttons are disabled. In
    ''' direct mode NewValue is used without confirmation and a separate progress window is used.
    ''' Returns False only when the user declines clearing; exceptions are logged and rethrown
    ''' wrapped.
    ''' </summary>
    Public Function SaveData(Optional ByVal DataField As eEditDataFieldFile = eEditDataFieldFile.BlankValue, Optional ByVal NewValue As String = "", Optional ByVal IsIntern As Boolean = False) As Boolean
        Dim IsOnlyOneEditField As Boolean = False
        Dim HasError As Boolean = False
        Dim wait As Standard.BaseClasses.IProgressTask = Nothing

        Dim EditDataField As eEditDataFieldFile = eEditDataFieldFile.BlankValue
        Dim GUIDs As New StringBuilder
        Dim DateChanged As String = ""
        Dim Value As String = ""

        Try
            ' Defaults to the combobox selection; a positive DataField replaces it below unless
            ' IsIntern is True.
            EditDataField = Me.EditDataField

            If DataField > 0 AndAlso IsIntern = False Then
                EditDataField = DataField
                IsOnlyOneEditField = True
            End If

            If IsOnlyOneEditField = False Then
                ' Buttons auf dem Formular deaktivieren
                FormFooter.ApplyButtonEnabled = False
                FormFooter.OKButtonEnabled = False
                FormFooter.CancelButtonEnabled = False
            Else
                Value = NewValue
            End If

            ' Computed once, so every batch and every updated row gets the same Date_Changed.
            DateChanged = Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)

            If IsOnlyOneEditField = False Then
                Select Case EditDataField
                    Case eEditDataFieldFile.Copyright, eEditDataFieldFile.Autor, eEditDataFieldFile.AutorOeffentlich, eEditDataFieldFile.Auftragnehmer, eEditDataFieldFile.Motivbeschreibung
                        Value = txtWertText.Value
                        If CheckDeleteData(Value, False, False) = False Then Return False
                    Case eEditDataFieldFile.Motiv, eEditDataFieldFile.Freigabe
                        ' A null list value becomes "", which CheckDeleteData handles like any
                        ' other non-"0" value.
                        Value = If(txtWert.Value?.ToString(), "")
                        If CheckDeleteData(Value, False, True) = False Then Return False
                End Select
            Else
                Value = NewValue
            End If

            ' Progress is shown only for more than five files: six GUIDs show a bar, five show
            ' none.
            If _GUIDs_File.Count > 5 Then
                If IsOnlyOneEditField Then
                    wait = Standard.BaseClasses.ProgressService.Start(New Standard.BaseClasses.clsProgressInfo With {.Value = 0, .MinValue = 0, .MaxValue = _GUIDs_File.Count, .Increment = 1, .Title = _App.Version.AppTitle, .InfoText = "Die Daten werden gespeichert... Bitte warten...", .AllowCancel = False, .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})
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

            ' Each formatted GUID is appended, and the batch is flushed when its length exceeds
            ' MaxQueryLength or at the last index. With a limit of 100 and entries of about 40
            ' characters, the third entry crosses the limit and three GUIDs go into one UPDATE; a
            ' batch can overshoot by one entry. An empty list runs no UPDATE and still reports
            ' success.
            For i As Integer = 0 To _GUIDs_File.Count - 1
                ' After GUIDs.Clear the builder is empty again, so the first entry of each new
                ' batch gets no leading comma.
                If GUIDs.ToString.Trim = "" Then
                    GUIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_File(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    GUIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs_File(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If GUIDs.Length > _App.Database.MaxQueryLength Or i = _GUIDs_File.Count - 1 Then
                    SaveDataEx(EditDataField, Value, GUIDs.ToString, DateChanged)
                    GUIDs.Clear()
                End If

                If IsOnlyOneEditField Then
                    If wait IsNot Nothing Then
                        wait.PerformStep()
                    End If
                Else
                    If FormFooter.ProgressVisible Then
                        FormFooter.ProgressPerformStep()
                    End If
                End If
            Next
            ' The progress window is finished and the variable cleared so the Finally block does
            ' not finish it a second time; in form mode the footer bar is hidden instead.
            If wait IsNot Nothing Then
                If wait Is Nothing Then
                Else
                    wait.Finish()
                End If
                wait = Nothing
            Else
                FormFooter.ProgressVisible = False
            End If

            If HasError = True Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht vollständig gespeichert",
                                  "Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                  MessageBoxDefaultButton.Button1)
                RaiseEvent DataSaved()
                _HasSaved = True
                Return True
            Else
                RaiseEvent DataSaved()
                _HasSaved = True
                Return True
            End If
        Catch ex As Exception
            ' The original exception is kept as the inner exception of the rethrown one.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData", 0, 0, "", False)
            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            ' Finishes a progress window still open after an exception, and in form mode
            ' re-enables the footer buttons on every exit, including a declined confirmation.
            If wait IsNot Nothing Then wait.Finish()
            If IsOnlyOneEditField = False Then
                ' Buttons auf dem Formular aktivieren
                FormFooter.ApplyButtonEnabled = True
                FormFooter.OKButtonEnabled = True
                FormFooter.CancelButtonEnabled = True
            End If
        End Try

    End Function

    ''' <summary>
    ''' Apply saves but keeps the form open, so further fields can be set for the same files; the
    ''' result of SaveData is not used here.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If CheckDataForApply() = False Then Exit Sub
        SaveData()
    End Sub

    ''' <summary>
    ''' Reports OK when any earlier Apply saved data, so the caller can reload even though the user
    ''' pressed Cancel.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        If _HasSaved = True Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Closes with OK only after validation passes and SaveData returns True; a declined clearing
    ''' keeps the form open.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If CheckDataForApply() = False Then Exit Sub
        If SaveData() = False Then Exit Sub
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Users below the User group get a message and the form closes before any field is loaded.
    ''' </summary>
    Private Sub frmEditDataFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _App.User.UserGroup < BaseClasses.clsEnums.eUserGroup.User Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.",
                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End If

        If GUIDs_File IsNot Nothing AndAlso GUIDs_File.Count > 1 Then
            ' The format groups thousands with the current culture's separator, so 1234 files show
            ' as "1,234" or "1.234".
            Root.Text = "Gemeinsamen Wert für " & GUIDs_File.Count.ToString("#,###0") & " Dateien setzen"
        End If

        FillFields()
        cboField.Focus()
    End Sub

    ''' <summary>
    ''' Closing the popup re-enables Apply and OK, which were disabled while it was open.
    ''' </summary>
    Private Sub txtWert_PopupClosed(ByVal Sender As Object) Handles txtWert.PopupClosed
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
    End Sub

    ''' <summary>
    ''' Apply and OK are disabled while the list is open, matching CheckDataForApply's refusal
    ''' during an open popup.
    ''' </summary>
    Private Sub txtWert_PopupOpened(ByVal Sender As Object) Handles txtWert.PopupOpened
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
    End Sub

#End Region

End Class
End Namespace
