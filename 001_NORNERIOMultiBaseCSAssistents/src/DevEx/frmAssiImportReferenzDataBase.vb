' A wizard dialog loads a species table named tblArten from an Access, Excel or ODS file and lists
' its recognised columns for the user to tick. It then hands the loaded rows, the chosen fields
' and the options to the caller once the dialog closes with OK. The file is read when the file
' dialog finishes or, for a typed path, when leaving the first page. The result stays in _Dataset
' together with the path it came from, so it is reloaded only when the path changes. The species
' group choice is editable only when the table has an ID_Gruppe column, and DataTable needs a
' loaded dataset.
Namespace DevEx
Public Class frmAssiImportReferenzDataBase

#Region "Konstruktor / Initialisierung"

    Private Const cRegistryName As String = "Assistents.frmAssiImportReferenzDataBase"

    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Holds the loaded file; it is disposed and replaced on each load and stays Nothing after a
    ''' failed load.
    ''' </summary>
    Private _Dataset As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Path of the last load attempt, which BeforeNext compares with the text box to spot a path
    ''' typed without using the file dialog.
    ''' </summary>
    Private _DatasetDatei As String = ""

    Public Sub New(Application As BaseClasses.clsApplication)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _App = Application

        ' Stored value 1 means yes, and CheckData tests only for "1"; preselecting "1" makes
        ' checking the default.
        cboCheckData.AddItem(1, "Ja")
        cboCheckData.AddItem(0, "Nein")
        cboCheckData.Value = "1"

        ' Group value "0" means no restriction, because ID_Artengruppe must be above 0 before
        ' DataTable filters.
        CheckCombo(txtArtengruppe, "0")

    End Sub

    ''' <summary>
    ''' Acts only on txtArtengruppe and does nothing for any other control; a blank value is treated
    ''' as "0".
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim FieldNames As New List(Of String)

        If Control Is txtArtengruppe Then
            If sValue.Trim = "" Then sValue = "0"

            ' The list is rebuilt when the control has no table yet or the shared combo data
            ' changed since the Ticks stored on it; otherwise the existing table is only cleared.
            ' Or evaluates both sides.
            If txtArtengruppe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe, txtArtengruppe.Ticks) Then
                FieldNames.Clear()
                FieldNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe))
                With txtArtengruppe
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", "- keine Einschränkung -"),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe),
                                  FieldNames)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArtengruppe.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe)
            End If

            If txtArtengruppe.MustRefresh Then
                txtArtengruppe.Refresh()
            End If

            txtArtengruppe.Value = sValue

            ' Storing the current ticks lets the next call detect whether the shared data changed
            ' in between.
            txtArtengruppe.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe)

        End If

    End Sub

#End Region

#Region "Eigenschaften"

    Public Property Application As BaseClasses.clsApplication
        Get
            Application = _App
        End Get
        Set
            _App = Value
        End Set
    End Property

    Public ReadOnly Property DataTable As System.Data.DataTable
        Get
            ' Filters only when the column exists and a group above 0 is chosen. For group 5 the
            ' RowFilter is the file's own spelling of the column name plus "=5", and ToTable
            ' returns a new table. Otherwise the loaded table itself is returned.
            If NORNERIO.Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Gruppe") AndAlso ID_Artengruppe > 0 Then
                Dim dtView As New System.Data.DataView(_Dataset.Tables(0))
                dtView.RowFilter = NORNERIO.Standard.Components.clsGlobalFunctions.ColumnName(_Dataset.Tables(0), "ID_Gruppe") & "=" & ID_Artengruppe
                DataTable = dtView.ToTable
            Else
                DataTable = _Dataset.Tables(0)
            End If

        End Get
    End Property

    Public ReadOnly Property ImportFields As List(Of String)
        Get
            Dim lFields As New List(Of String)

            ' Only ticked items count, in list order, which follows the column order of the file.
            For I = 0 To lstFields.Items.Count - 1
                If lstFields.Items(I).CheckState <> CheckState.Checked Then Continue For

                lFields.Add(CStr(lstFields.Items(I).Value).Trim.ToUpper)
            Next

            ImportFields = lFields

        End Get
    End Property

    Public ReadOnly Property CheckData As Boolean
        Get
            CheckData = CStr(cboCheckData.Value) = "1"
        End Get
    End Property

    Public ReadOnly Property RoteListeStand As Integer
        Get
            ' An empty or non-numeric entry yields 0.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRoteListeStand.Value) Then
                RoteListeStand = CInt(txtRoteListeStand.Value)
            Else
                RoteListeStand = 0
            End If
        End Get

    End Property

    Public ReadOnly Property ID_Artengruppe As Integer
        Get
            ' A non-numeric or empty selection gives 0, which DataTable treats as no group filter.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArtengruppe.Value)) Then
                ID_Artengruppe = CInt(txtArtengruppe.Value)
            Else
                ID_Artengruppe = 0
            End If
        End Get

    End Property

#End Region

#Region "Ereignisse des Formulars"

#Region "Assistent"

    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim sPage As String

        ' With no selected page the step is allowed.
        If WizardControl.SelectedPage Is Nothing Then Exit Sub

        sPage = WizardControl.SelectedPage.Name

        'Eingaben auf der ersten Seite kontrollieren
        If sPage = Page_ImportFile.Name Then
            ' Reloads only for a non-blank path when nothing is loaded yet or the path differs
            ' from the one last loaded, so a path typed by hand is still read. An invalid path
            ' cancels the step.
            If txtImportFile.Value.Trim <> "" AndAlso (_Dataset Is Nothing OrElse _DatasetDatei <> txtImportFile.Value) Then
                If txtImportFile.PfadGueltig("", "", "") Then
                    ' The handler is called directly. On failure it shows an error, clears the
                    ' path and leaves _Dataset Nothing, so the step is cancelled.
                    txtImportFile_FileDialogFinished()
                    If _Dataset Is Nothing Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Reached with a blank path and nothing loaded; the user stays on the page after a
            ' warning.
            If _Dataset Is Nothing Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Importdatei angegeben", "Bitte geben Sie eine Import-Datei an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        ' The caller should only read the properties when the result is OK, as set in the Finish
        ' handler.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "Seite Importdateien"

    Private Sub txtImportFile_FileDialogFinished() Handles txtImportFile.FileDialogFinished
        Dim lstFieldNames As New List(Of String)
        Dim lstItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem
        Dim sBez As String = ""

        ' The previous load is released first, so a failed load never leaves old data behind.
        If _Dataset IsNot Nothing Then
            _Dataset.Dispose()
            _Dataset = Nothing
        End If

        _DatasetDatei = txtImportFile.Value

        ' The extension check ignores case, so "Arten.XLSX" gives ".xlsx". Any extension not
        ' listed leaves _Dataset Nothing and leads to the error below.
        Select Case System.IO.Path.GetExtension(txtImportFile.Value).Trim().ToLower()
            Case ".mdb", ".accdb"
                _Dataset = Application.NetObjects.Access.AccessFileToDataset(txtImportFile.Value, "tblArten", Nothing)
            Case ".xlsx", ".ods"
                _Dataset = Application.NetObjects.Access.ExcelFileToDataset(txtImportFile.Value, "tblArten", False)
        End Select

        If _Dataset Is Nothing Then
            Application.ShowMsgBox_Error("Datei nicht verwendbar", "Die angegebene Datei kann nicht verwendet werden:" & vbNewLine & "Bitte prüfen Sie ob die Tabelle [tblArten] enthalten ist.")
            txtImportFile.Value = ""
            Exit Sub
        End If

        ' A dataset without tables is rejected with the same message as a file that could not be
        ' read.
        If _Dataset.Tables.Count = 0 Then
            Application.ShowMsgBox_Error("Datei nicht verwendbar", "Die angegebene Datei kann nicht verwendet werden:" & vbNewLine & "Bitte prüfen Sie ob die Tabelle [tblArten] enthalten ist.")
            txtImportFile.Value = ""
            Exit Sub
        End If

        ' Known column names are upper-cased so they match the trimmed, upper-cased column names
        ' below.
        lstFieldNames.Add("Art_Deutsch".ToUpper)
        lstFieldNames.Add("Art_Wissenschaftlich".ToUpper)
        lstFieldNames.Add("Art_Kuerzel".ToUpper)
        lstFieldNames.Add("Art_Subgenus".ToUpper)
        lstFieldNames.Add("Autor".ToUpper)
        lstFieldNames.Add("Art_BirdBase".ToUpper)
        lstFieldNames.Add("Art_Kuerzel_BirdBase".ToUpper)
        lstFieldNames.Add("Art_German".ToUpper)
        lstFieldNames.Add("Art_English".ToUpper)
        lstFieldNames.Add("Art_French".ToUpper)
        lstFieldNames.Add("Art_Spanish".ToUpper)
        lstFieldNames.Add("EUNomen".ToUpper)
        lstFieldNames.Add("Code_EU".ToUpper)
        lstFieldNames.Add("Euring".ToUpper)
        lstFieldNames.Add("SysCode".ToUpper)
        lstFieldNames.Add("wwSysCode".ToUpper)
        lstFieldNames.Add("BfN_Code".ToUpper)
        lstFieldNames.Add("FFH".ToUpper)
        lstFieldNames.Add("BNatSchG".ToUpper)
        lstFieldNames.Add("ID_Gruppe".ToUpper)
        lstFieldNames.Add("ID_Kategorie".ToUpper)
        lstFieldNames.Add("ID_Parent".ToUpper)
        lstFieldNames.Add("ID_ArtenTyp".ToUpper)
        lstFieldNames.Add("ID_Secundum".ToUpper)
        lstFieldNames.Add("ID_TaxaStatus".ToUpper)
        lstFieldNames.Add("RefID".ToUpper)

        ' Adds RL20001 to RL20017 and BL20001 to BL20017, 34 names in all, already upper case.
        For I = 20001 To 20017
            lstFieldNames.Add("RL" & I)
            lstFieldNames.Add("BL" & I)
        Next

        lstFieldNames.Add("Synonyme".ToUpper)
        lstFieldNames.Add("Bemerkung".ToUpper)

        lstFields.Items.Clear()

        For Each dc As System.Data.DataColumn In _Dataset.Tables(0).Columns
            ' Columns whose names start with "Mapping_" in any case are always offered, besides
            ' those on the known list.
            If dc.ColumnName.ToUpper.StartsWith("Mapping_".ToUpper) OrElse lstFieldNames.Contains(dc.ColumnName.Trim.ToUpper) Then
                sBez = dc.ColumnName

                ' For "RL20005", Substring(2) gives "20005", which is numeric, so the description
                ' becomes "Rote Liste: " plus the name returned for that enum value. The prefix
                ' test is case-sensitive, so "rl20005" keeps its raw name as the description.
                If sBez.StartsWith("RL200") And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sBez.Substring(2)) Then sBez = "Rote Liste: " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(CInt(sBez.Substring(2)), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))
                If sBez.StartsWith("BL200") And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sBez.Substring(2)) Then sBez = "Bundeslandvorkommen: " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(CInt(sBez.Substring(2)), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))

                ' The item value is the column name exactly as it appears in the file, untrimmed.
                ' ImportFields returns these values trimmed and in upper case, as the import looks for them.
                lstItem = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(dc.ColumnName)
                lstItem.Description = sBez
                lstFields.Items.Add(lstItem)
            End If
        Next

        ' Both branches reset the group to "0"; without ID_Gruppe the choice is locked because
        ' DataTable could not filter on it.
        If NORNERIO.Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Gruppe") Then
            txtArtengruppe.Value = "0"
            txtArtengruppe.IsReadOnly = False
        Else
            txtArtengruppe.Value = "0"
            txtArtengruppe.IsReadOnly = True
        End If

    End Sub

#End Region

#Region "Seite Feldauswahl"

    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

        ' Finishing is blocked until at least one field is ticked.
        If ImportFields.Count = 0 Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Feld ausgewählt", "Bitte wählen Sie mindestens ein Feld für den Import aus.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            e.Cancel = True
        End If

    End Sub

#End Region

#End Region

End Class
End Namespace
