' A modal dialog that lets the user pick either an Excel workbook or an Access database file, then
' one sheet or table inside it. It hands the choice back through the read-only Filename, TableName
' and CreateOrtszuordnung properties. The import mode decides the captions, icon, file filter,
' registry key and help topic, and every change of mode re-applies the design. Picking a file
' through the text box button starts a chain of steps. A file dialog opens, seeded with the folder
' of the last file saved in the registry. The new path is stored, and the table combo is refilled
' from the file's sheet or table names. Finish is checked so that a file and a table are both set
' before the form closes with OK.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class frmAssiImportXLSX

#Region "Konstanten und interne Variable"

    ''' <summary>
    ''' Registry section under which the last chosen file path is saved, with a separate value name
    ''' for each import mode.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportXLSX"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Defaults to Excel, so a form whose ImportMode is never set shows the Excel texts, filter and
    ''' help topic.
    ''' </summary>
    Private _ImportMode As eImportMode = eImportMode.Excel

#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter calls RefreshDesign at once, so captions and icon follow the mode even after the
    ''' form has been shown.
    ''' </summary>
    Public Property ImportMode As eImportMode
        Get
            Return _ImportMode
        End Get

        Set(value As eImportMode)
            _ImportMode = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Stays empty until RefreshTables has filled the combo from an existing file, which is what
    ''' BeforeFinish checks.
    ''' </summary>
    Public ReadOnly Property TableName As String
        Get
            Return cboDataTable.Value
        End Get
    End Property

    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property

    ''' <summary>
    ''' The reference option is tested first and the base-location option second; if neither is
    ''' checked the result is Keine.
    ''' </summary>
    Public ReadOnly Property CreateOrtszuordnung As clsEnums.eCreateOrtszuordnung
        Get
            If optOrtszuordnung_Referenz.Checked Then
                Return clsEnums.eCreateOrtszuordnung.Fest
            ElseIf optOrtszuordnung_Basisort.Checked Then
                Return clsEnums.eCreateOrtszuordnung.Basisort
            Else
                Return clsEnums.eCreateOrtszuordnung.Keine
            End If
        End Get
    End Property

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' _App must be assigned before RefreshDesign runs, because RefreshDesign loads the icon
    ''' through _App.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        _App = Application

        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Only the Excel and MDB members are handled; any other value leaves labels, title and icon
    ''' unchanged.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case _ImportMode
            Case eImportMode.Excel
                cboDataTable.Label = "Tabellenblatt"

                GroupBox1.ValuesPrimary.Heading = "Microsoft Excel-Datei auswählen"
                WizardControlPage1.Description = "Wählen Sie eine Microsoft Excel-Datei für Ihren Import aus."
                WizardControlPage1.Title = "Microsoft Excel-Datei auswählen"
                Me.Text = "Microsoft Excel-Datei importieren"
                PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.MicrosoftExcel_32x32)
                PictureBox.BorderStyle = BorderStyle.None
                PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
                PictureBox.Visible = True

            Case eImportMode.MDB
                cboDataTable.Label = "Tabellenname"

                GroupBox1.ValuesPrimary.Heading = "Microsoft Access-Datenbank auswählen"
                WizardControlPage1.Description = "Wählen Sie eine Microsoft Access-Datenbank für Ihren Import aus."
                WizardControlPage1.Title = "Microsoft Access-Datenbank auswählen"
                Me.Text = "Microsoft Access-Datenbank importieren"
                PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.MicrosoftAccess_32x32)
                PictureBox.BorderStyle = BorderStyle.None
                PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
                PictureBox.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' The wizard is used as a single page: Next and Back are hidden and Finish is enabled from the
    ''' start, so all validation happens in BeforeFinish.
    ''' </summary>
    Private Sub frmAssiImportXLSX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"

            .NextButton.Visible = False
            .BackButton.Visible = False
            .FinishButton.Enabled = True

            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
        End With
    End Sub

    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles WizardControlPage1.CancelClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles WizardControlPage1.FinishClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Dim DSRDialog As New OpenFileDialog
        Dim LastFolder As String = ""

        With DSRDialog
            Select Case _ImportMode
                Case eImportMode.Excel
                    .Filter = "Microsoft Excel-Dateien|*.xlsx"
                    .Title = "Microsoft Excel-Datei importieren"
                    .DefaultExt = "*.xlsx"
                    ' The saved setting is the full path of the last picked file, not a folder;
                    ' the lines below reduce it to its directory.
                    LastFolder = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelFile", "")

                Case eImportMode.MDB
                    .Filter = "Microsoft Access-Datenbanken|*.mdb"
                    .Title = "Microsoft Access-Datenbank importieren"
                    .DefaultExt = "*.mdb"
                    LastFolder = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportAccessDatabase", "")
            End Select

            .FilterIndex = 1
            If LastFolder <> "" Then
                ' For example, a saved path of D:\Import\obs.xlsx gives D:\Import as the starting
                ' folder.
                Dim F As New IO.FileInfo(LastFolder)
                LastFolder = F.DirectoryName
            End If

            .InitialDirectory = LastFolder
            .CheckPathExists = True
            ' RestoreDirectory makes the dialog put the process's current directory back after it
            ' closes.
            .RestoreDirectory = True

            ' Cancelling the dialog leaves the previous file name and table list untouched and
            ' writes nothing to the registry.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            LastFolder = .FileName
            If LastFolder = "" Then Exit Sub
        End With

        Select Case _ImportMode
            Case eImportMode.Excel
                ' The full file path is stored, so the next call can both derive the folder and
                ' remain tied to the last file.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelFile", LastFolder)

            Case eImportMode.MDB
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportAccessDatabase", LastFolder)
        End Select

        DSRDialog = Nothing
        txtFileName.Value = LastFolder

        ' The table list is rebuilt for the new file, which discards any earlier table selection.
        RefreshTables()

    End Sub
    Private Sub RefreshTables()
        Dim Coll As Collection
        Dim MDBCon As OleDbConnection = Nothing

        ' The combo is cleared first, so a path that no longer exists leaves an empty list, and
        ' BeforeFinish then rejects an empty table name.
        cboDataTable.Clear()

        If IO.File.Exists(Filename) = False Then Exit Sub

        Select Case _ImportMode
            Case eImportMode.MDB
                ' A connection is opened only in MDB mode; in Excel mode MDBCon stays Nothing and
                ' is still passed to CloseConnection at the end.
                MDBCon = _App.NetObjects.Access.ConnectDataBase_File(Filename, "", False, False)
                If MDBCon Is Nothing Then
                    MessageBox.Show("Die angegebene Datenbank konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Coll = _App.NetObjects.Access.GetAllTables(MDBCon, Nothing, False)
                For Each strTable As String In Coll
                    cboDataTable.AddItem(strTable, strTable, "", Nothing)
                Next
                cboDataTable.SetFirstValue()
            Case eImportMode.Excel
                Dim Tables As List(Of String)
                ' The extension is trimmed and lower-cased, so ".ODS" also uses the ODS reader;
                ' every other extension goes to the XLSX reader.
                Dim strExte As String = System.IO.Path.GetExtension(Filename).Trim.ToLower
                Select Case strExte
                    Case ".ods"
                        Dim ODS As New NORNERIO.Standard.Controls.clsODS
                        Tables = ODS.GetTableNames(Filename)

                    Case Else
                        Dim XLSX As New NORNERIO.Standard.Controls.clsXLSX
                        Tables = XLSX.GetExcelSheetNames(Filename)
                End Select
                For Each strTable As String In Tables
                    cboDataTable.AddItem(strTable, strTable, "", Nothing)
                Next
                cboDataTable.SetFirstValue()
        End Select

        ' Reached in both modes after the list is filled; the early exit for a failed Access
        ' connection returns before this point.
        _App.NetObjects.Access.CloseConnection(MDBCon, True)

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the dialog open. The file is checked before the table, so the user
    ''' sees only one message at a time.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        If Filename.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie eine Importdatei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

        If TableName.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie eine Importtabelle aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' Help needs _App for ShowHelp, so nothing happens without it.
        If _App Is Nothing Then Exit Sub

        Select Case _ImportMode
            Case eImportMode.Excel
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_Excel_Beobachtungen, "")

            Case eImportMode.MDB
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_Access, "")
        End Select
    End Sub

    ''' <summary>
    ''' The title-bar help button is routed to the same help topic, and e.Cancel suppresses the
    ''' form's default help-cursor mode.
    ''' </summary>
    Private Sub frmAssiImportXLSX_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub
#End Region

#Region "Enumerationen"

    ''' <summary>
    ''' Members start at 1, so the default value 0 matches no Case in RefreshDesign, the file dialog
    ''' setup, RefreshTables or Help.
    ''' </summary>
    Public Enum eImportMode
        Excel = 1
        MDB = 2
    End Enum

#End Region

End Class
