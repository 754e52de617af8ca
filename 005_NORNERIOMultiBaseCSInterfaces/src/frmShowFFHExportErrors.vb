' Shows a read-only list of FFH export errors and lets the user save it as a spreadsheet file.
' Assigning ErrorItems rebuilds a one-table DataSet with six columns from the items. When the form
' is shown, RefreshDesign binds a sorted view of that table to the grid, and IsShowArtCode or
' IsShowLRTCode decides which code column is visible. The footer's help button becomes a save
' button: it asks for a path, remembers that path in the registry, removes any existing file and
' writes the table through clsAccess. ErrorItems and the flags must be set before the form is
' shown, because the shown code only builds the grid in the Shown handler.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports System.IO
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDatabaseFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports ComponentFactory.Krypton.Toolkit


Public Class frmShowFFHExportErrors
    ''' <summary>
    ''' Registry key under which the path of the last saved export is remembered.
    ''' </summary>
    Private Const cRegistryName = "Interfaces.frmShowFFHExportErrors"

    ''' <summary>
    ''' Created on first use through the Access property, which only the save handler calls.
    ''' </summary>
    Private _Acc As NORNERIO.Standard.Components.clsAccess = Nothing
    Private _AppTitle As String = ""
    Private _Heading As String = "Exportfehler"
    ''' <summary>
    ''' The dataset stays Nothing until the ErrorItems setter runs, so a form whose items are never
    ''' assigned shows no rows and cannot export.
    ''' </summary>
    Private _ErrorItems As New List(Of udtCheckFFHItems)
    Private _ErrorDataset As DataSet = Nothing
    Private _FileName As String

    Public Property IsShowArtCode As Boolean = False
    Public Property IsShowLRTCode As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FormFooterStyle.CancelButtonText = "Schließen"
        ' The dialog is only meant to be closed, so just the cancel button, relabelled, stays
        ' visible; RefreshDesign later turns the help button into the save button.
        FormFooterStyle.CancelButtonVisible = True
        FormFooterStyle.OKButtonVisible = False
    End Sub


    Private ReadOnly Property Access As NORNERIO.Standard.Components.clsAccess
        Get
            If _Acc Is Nothing Then
                _Acc = New Standard.Components.clsAccess
            End If
            Return _Acc
        End Get
    End Property


    Public Property ErrorItems As List(Of udtCheckFFHItems)
        Get
            Return _ErrorItems
        End Get
        Set(value As List(Of udtCheckFFHItems))
            ' Only assigning a list rebuilds the table. Items added to the returned list
            ' afterwards do not reach the grid or the export.
            _ErrorItems = value
            SetErrorDataset()
        End Set
    End Property


    Private Sub SetErrorDataset()

        Dim DataTable_Errors As DataTable = New DataTable

        ' The old dataset is disposed and replaced, so there is always exactly one table at index
        ' 0, which RefreshDesign and the export both read.
        If _ErrorDataset IsNot Nothing Then
            _ErrorDataset.Dispose()
            _ErrorDataset = Nothing
        End If
        _ErrorDataset = New DataSet

        Dim Col As DataColumn

        ' The column order is fixed because RefreshDesign addresses the columns by index: 0
        ' Art-Code, 1 LRT-Code, 2 Untersuchungsgebiet, 3 Jahr, 4 Kriterium, 5 Fehler.
        Col = New DataColumn("Art-Code", Type.GetType("System.String"))
        DataTable_Errors.Columns.Add(Col)

        Col = New DataColumn("LRT-Code", Type.GetType("System.String"))
        DataTable_Errors.Columns.Add(Col)

        Col = New DataColumn("Untersuchungsgebiet", Type.GetType("System.String"))
        DataTable_Errors.Columns.Add(Col)

        Col = New DataColumn("Jahr", Type.GetType("System.Int32"))
        DataTable_Errors.Columns.Add(Col)

        Col = New DataColumn("Kriterium", Type.GetType("System.String"))
        DataTable_Errors.Columns.Add(Col)

        Col = New DataColumn("Fehler", Type.GetType("System.String"))
        DataTable_Errors.Columns.Add(Col)

        Dim Row As DataRow

        For Each Err As udtCheckFFHItems In ErrorItems
            Row = DataTable_Errors.NewRow
            With Row
                ' The site ID is appended only when it is not blank and differs from the name,
                ' ignoring case and surrounding spaces. For example, name "Elbtal" with ID " de12
                ' " gives "Elbtal (DE12)", while ID "ELBTAL" or "" gives just "Elbtal".
                If Not Err.Ortsbezeichnung.Trim.ToUpper() = Err.ID_Ort_FFH_BfN.Trim.ToUpper() AndAlso Not Err.ID_Ort_FFH_BfN.Trim = "" Then
                    .Item("Untersuchungsgebiet") = Err.Ortsbezeichnung & " (" & Err.ID_Ort_FFH_BfN.Trim.ToUpper() & ")"
                Else
                    .Item("Untersuchungsgebiet") = Err.Ortsbezeichnung
                End If
                ' A year of zero or less leaves the Jahr cell as DBNull, so it shows as blank.
                If Not Err.Jahr <= 0 Then .Item("Jahr") = Err.Jahr
                .Item("Kriterium") = Err.Kriterium
                .Item("Fehler") = Err.ErrorMessage
                .Item("Art-Code") = Err.Art_Code
                .Item("LRT-Code") = Err.LRT_Code
            End With
            DataTable_Errors.Rows.Add(Row)
        Next
        _ErrorDataset.Tables.Add(DataTable_Errors)
    End Sub


    Public Property Heading As String
        Get
            Return _Heading
        End Get
        Set(value As String)
            ' Heading, AppTitle and FileName are all stored trimmed.
            _Heading = value.Trim
        End Set
    End Property

    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = value.Trim
        End Set
    End Property


    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value.Trim
        End Set
    End Property


    Private Sub RefreshDesign()

        ' The designer's window title is kept when AppTitle is blank.
        If AppTitle.Trim <> "" Then Me.Text = AppTitle
        KryptonHeader.Values.Heading = _Heading.Trim

        FormFooterStyle.HelpButtonText = "Als Excel-Datei speichern"
        FormFooterStyle.HelpButtonVisible = True
        FormFooterStyle.HelpButtonEnabled = True

        ' Without a dataset the grid stays unbound and only the header and footer are set up.
        If Not _ErrorDataset Is Nothing Then
            ' das Grid soll nicht durch den benutzer veränderbar sein
            With DataGrid_Errors
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .RowHeadersVisible = False
                .ReadOnly = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ColumnHeadersVisible = True
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                Dim DVO As DataView
                ' IsShowArtCode takes precedence when both flags are set. Each branch sorts by its
                ' code column first, then by site and year, and hides whichever code column is not
                ' wanted.
                If IsShowArtCode Then
                    DVO = _ErrorDataset.Tables(0).DefaultView
                    DVO.Sort = "[Art-Code] ASC, [Untersuchungsgebiet] ASC, [Jahr] ASC"
                    .DataSource = DVO
                    .Columns(0).Visible = True
                    .Columns(1).Visible = False
                    ' Visible columns share the width in proportion to these weights. Here they
                    ' add up to 106, so the error text gets about 43/106 of the grid.
                    .Columns(0).FillWeight = 14
                    .Columns(2).FillWeight = 25
                    .Columns(3).FillWeight = 4
                    .Columns(4).FillWeight = 20
                    .Columns(5).FillWeight = 43
                ElseIf IsShowLRTCode Then
                    DVO = _ErrorDataset.Tables(0).DefaultView
                    DVO.Sort = "[LRT-Code] ASC, [Untersuchungsgebiet] ASC, [Jahr] ASC"
                    .DataSource = DVO
                    .Columns(0).Visible = False
                    .Columns(1).Visible = True
                    .Columns(1).FillWeight = 9
                    .Columns(2).FillWeight = 25
                    .Columns(3).FillWeight = 4
                    .Columns(4).FillWeight = 21
                    .Columns(5).FillWeight = 46
                Else
                    DVO = _ErrorDataset.Tables(0).DefaultView
                    DVO.Sort = "[Untersuchungsgebiet] ASC, [Jahr] ASC"
                    .DataSource = DVO
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(2).FillWeight = 25
                    .Columns(3).FillWeight = 4
                    .Columns(4).FillWeight = 26
                    .Columns(5).FillWeight = 50
                End If
                .Refresh()
            End With 'DataGrid_Errors
        End If
    End Sub

    ''' <summary>
    ''' Apply and OK both close the dialog with OK, and Cancel closes it with Cancel. None of them
    ''' changes any data.
    ''' </summary>
    Private Sub FormFooterStyle_ApplyButtonClick() Handles FormFooterStyle.ApplyButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The grid is built here rather than in the constructor, so the title, heading, flags and
    ''' items assigned after construction are already in place.
    ''' </summary>
    Private Sub frmImportLog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RefreshDesign()
    End Sub

    Private Sub FormFooterStyle_HelpButtonClick() Handles FormFooterStyle.HelpButtonClick

        Dim sFullFilename As String
        Dim SaveFileDialog As New SaveFileDialog()
        Dim sPath As String
        Dim Reg As New Standard.BaseClasses.clsRegistry

        ' Nothing to export. The dialog is disposed here because the Using block below is never
        ' reached.
        If _ErrorDataset Is Nothing Then SaveFileDialog.Dispose() : Exit Sub

        Using SaveFileDialog
        With SaveFileDialog
            .Filter = "Microsoft Excel-Arbeitsmappe (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .DefaultExt = "*.xlsx"

            ' Only the folder of the last saved file is reused as the starting directory. If no
            ' path is stored, the initial directory is empty.
            sPath = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", "")
            If sPath <> "" Then
                Dim FileInf As New FileInfo(sPath)
                sPath = FileInf.DirectoryName
            End If
            .InitialDirectory = sPath
            .Title = "Fehlermeldungen exportieren"
            ' The suggested name carries the current date and time in day-month-year_hour-minute
            ' form, so repeated exports on the same day get different default names.
            .FileName = "ExportErrors_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"
            .CheckPathExists = True
            .RestoreDirectory = True

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                sFullFilename = .FileName

                ' An empty path, or cancelling the dialog, leaves through the Using block, so the
                ' dialog is still disposed.
                If sFullFilename = "" Then Exit Sub

            Else
                Exit Sub
            End If
        End With
        End Using

        With Reg
            ' The path is remembered before writing, so the next save starts in this folder even
            ' if this export fails.
            .Save34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", sFullFilename)
        End With 'Reg

        ' An existing file is removed first. An IOException is swallowed here, and the existence
        ' check that follows decides whether to give up.
        If File.Exists(sFullFilename) Then
            Try
                File.Delete(sFullFilename)
            Catch ex As IOException
            End Try
        End If
        If File.Exists(sFullFilename) Then
            MessageBox.Show("Die Excel-Datei konnte nicht gespeichert werden, da die bereits vorhandene Excel-Datei nicht gelöscht werden konnte.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The error table is written to a sheet named "Fehlermeldungen". Success is judged only by
        ' whether the file exists afterwards, because the call's result is not checked.
        Access.DataTableToExcelFile(_ErrorDataset.Tables(0), sFullFilename, "Fehlermeldungen", Nothing)

        If File.Exists(sFullFilename) Then
            MessageBox.Show("Die Excel-Datei wurde erfolgreich gespeichert.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            MessageBox.Show("Die Excel-Datei konnte nicht gespeichert werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub
End Class
