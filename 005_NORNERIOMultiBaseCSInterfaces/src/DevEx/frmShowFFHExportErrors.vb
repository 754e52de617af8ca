' Shows a list of FFH export error items in a read-only grid and can save that list to a
' spreadsheet file. Assigning ErrorItems builds a one-table DataSet that the form owns. When the
' form is shown, RefreshDesign binds this table to the grid, sorts it and shows either the
' Art-Code column, the LRT-Code column or neither, depending on the two flags. The Help button
' exports the same table through clsAccess and stores the chosen path in the registry settings.
' The flags, Heading and ErrorItems must all be set before the form is shown, because the grid is
' set up only in the Shown handler.
Option Explicit On

Imports System.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class frmShowFFHExportErrors

#Region "Declarations"
    ' Registry
    Private Const cRegistryName As String = "Interfaces.frmShowFFHExportErrors"


    ''' <summary>
    ''' Stays Nothing until the Access property first needs it; that happens only when exporting.
    ''' </summary>
    Private _Acc As clsAccess = Nothing
    Private _AppTitle As String = ""
    Private _Heading As String = "Exportfehler"

    ''' <summary>
    ''' Defaults to an empty list, but the DataSet is built only when this property is assigned.
    ''' </summary>
    Private _ErrorItems As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems)
    ''' <summary>
    ''' Stays Nothing until ErrorItems is assigned. RefreshDesign and the export both exit early
    ''' while it is Nothing, so such a form shows only its heading and cannot export.
    ''' </summary>
    Private _ErrorDataset As DataSet = Nothing
    Private _FileName As String
#End Region ' Declarations

#Region "Properties"

    ''' <summary>
    ''' When both flags are True, IsShowArtCode wins, because it is checked first in every branch.
    ''' </summary>
    Public Property IsShowArtCode() As Boolean = False
    Public Property IsShowLRTCode() As Boolean = False

    Private ReadOnly Property Access() As clsAccess
        Get
            ' Access instanzieren
            If _Acc Is Nothing Then
                _Acc = New clsAccess()
            End If

            ' Rückgabe des Objekts
            Return _Acc
        End Get
    End Property

    Public Property ErrorItems() As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems)
        Get
            Return _ErrorItems
        End Get
        Set(value As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems))
            ' Each assignment throws away the old table and rebuilds it; the new list must not be
            ' Nothing, because SetErrorDataset enumerates it at once.
            _ErrorItems = value

            ' Fehlertabelle erzeugen
            SetErrorDataset()
        End Set
    End Property

    Public Property Heading() As String
        Get
            Return _Heading
        End Get
        Set(value As String)
            ' Nothing becomes an empty string and surrounding whitespace is removed; AppTitle and
            ' FileName follow the same rule.
            _Heading = If(value?.Trim(), "")
        End Set
    End Property

    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = If(value?.Trim(), "")
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = If(value?.Trim(), "")
        End Set
    End Property

#End Region ' Properties

#Region "Methods"
    ''' <summary>
    ''' Builds the table in the fixed column order Art-Code, LRT-Code, Untersuchungsgebiet, Jahr,
    ''' Kriterium, Fehler. RefreshDesign addresses the columns by these positions 0 to 5, so adding
    ''' or reordering a column here shifts which column is hidden or resized.
    ''' </summary>
    Private Sub SetErrorDataset()
        Dim Tabelle As New DataTable
        Dim Steuerspalte As DataColumn

        ' Vorhandenes Dataset freigeben
        If _ErrorDataset IsNot Nothing Then
            _ErrorDataset.Dispose()
            _ErrorDataset = Nothing
        End If

        ' Instanzieren
        _ErrorDataset = New DataSet

        ' Tabelle erzeugen
        Steuerspalte = New DataColumn("Art-Code", Type.GetType("System.String"))
        Tabelle.Columns.Add(Steuerspalte)

        Steuerspalte = New DataColumn("LRT-Code", Type.GetType("System.String"))
        Tabelle.Columns.Add(Steuerspalte)

        Steuerspalte = New DataColumn("Untersuchungsgebiet", Type.GetType("System.String"))
        Tabelle.Columns.Add(Steuerspalte)

        Steuerspalte = New DataColumn("Jahr", Type.GetType("System.Int32"))
        Tabelle.Columns.Add(Steuerspalte)

        Steuerspalte = New DataColumn("Kriterium", Type.GetType("System.String"))
        Tabelle.Columns.Add(Steuerspalte)

        Steuerspalte = New DataColumn("Fehler", Type.GetType("System.String"))
        Tabelle.Columns.Add(Steuerspalte)

        ' Datentabelle erzeugen
        For Each Fehler In ErrorItems
            Dim NewRow = Tabelle.NewRow
            With NewRow
                ' Appends the upper-case site ID only when it is present and differs from the
                ' place name, ignoring case and outer spaces. For example, "Wald" with ID "x12"
                ' gives "Wald (X12)"; an empty ID or an ID equal to "WALD" gives "Wald".
                If Fehler.Ortsbezeichnung.Trim.ToUpper <> Fehler.ID_Ort_FFH_BfN.Trim.ToUpper AndAlso Fehler.ID_Ort_FFH_BfN.Trim <> "" Then
                    NewRow.Item("Untersuchungsgebiet") = Fehler.Ortsbezeichnung & " (" & Fehler.ID_Ort_FFH_BfN.Trim.ToUpper & ")"
                Else
                    NewRow.Item("Untersuchungsgebiet") = Fehler.Ortsbezeichnung
                End If

                ' A year of 0 or less leaves the cell DBNull, so the grid shows it empty instead
                ' of 0.
                If Fehler.Jahr > 0 Then
                    NewRow.Item("Jahr") = Fehler.Jahr
                End If

                NewRow.Item("Kriterium") = Fehler.Kriterium
                NewRow.Item("Fehler") = Fehler.ErrorMessage

                NewRow.Item("Art-Code") = Fehler.Art_Code
                NewRow.Item("LRT-Code") = Fehler.LRT_Code
            End With

            Tabelle.Rows.Add(NewRow)
        Next
        ' The DataSet holds exactly this one table, which is why every other method reads
        ' Tables(0).
        _ErrorDataset.Tables.Add(Tabelle)
    End Sub

    Private Sub RefreshDesign()

        ' Texte setzen
        Me.Text = "FFH-Datenexport"
        ' The window caption is fixed; only the header text follows the Heading property.
        Header.Text = _Heading.Trim

        ' Without a DataSet, the grid keeps its designer settings and gets no data source.
        If _ErrorDataset Is Nothing Then
            Exit Sub
        End If

        With DataGrid_Errors
            ' Parameter für den Grid setzen
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.BeiEinerSpalte
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = True
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .ShowColumnHeaders = True
            .IsReadOnly = True
            .IsCanEditCell = False

            Dim myView As DataView = _ErrorDataset.Tables(0).DefaultView
            If IsShowArtCode Then
                ' The column names contain hyphens, so they must be bracketed in the sort
                ' expression. The sort is set on the table's DefaultView before the table is
                ' handed to the grid.
                myView.Sort = "[Art-Code] ASC, [Untersuchungsgebiet] ASC, [Jahr] ASC"
            ElseIf IsShowLRTCode Then
                myView.Sort = "[LRT-Code] ASC, [Untersuchungsgebiet] ASC, [Jahr] ASC"
            Else
                myView.Sort = "[Untersuchungsgebiet] ASC, [Jahr] ASC"
            End If
            .SetDataSource(_ErrorDataset.Tables(0), False, False)

            ' Spaltenoptimierung vornehmen
            Dim Spalten = .SpaltenNamenAlle
            ' Runs only when the grid reports at least six columns, and relies on the column order
            ' from SetErrorDataset. The hidden code column's width goes to the text columns, so
            ' the totals stay close: 1060 in Art mode (140+250+40+200+430), 1050 in LRT mode and
            ' 1050 with neither code shown.
            If Spalten.Count >= 6 Then
                If IsShowArtCode Then
                    .SpalteSichtbar(Spalten.Item(0)) = True
                    .SpalteSichtbar(Spalten.Item(1)) = False

                    .SpalteBreite(Spalten.Item(0)) = 140
                    .SpalteBreite(Spalten.Item(2)) = 250
                    .SpalteBreite(Spalten.Item(3)) = 40
                    .SpalteBreite(Spalten.Item(4)) = 200
                    .SpalteBreite(Spalten.Item(5)) = 430
                ElseIf IsShowLRTCode Then
                    .SpalteSichtbar(Spalten.Item(0)) = False
                    .SpalteSichtbar(Spalten.Item(1)) = True

                    .SpalteBreite(Spalten.Item(1)) = 90
                    .SpalteBreite(Spalten.Item(2)) = 250
                    .SpalteBreite(Spalten.Item(3)) = 40
                    .SpalteBreite(Spalten.Item(4)) = 210
                    .SpalteBreite(Spalten.Item(5)) = 460
                Else
                    .SpalteSichtbar(Spalten.Item(0)) = False
                    .SpalteSichtbar(Spalten.Item(1)) = False

                    .SpalteBreite(Spalten.Item(2)) = 250
                    .SpalteBreite(Spalten.Item(3)) = 40
                    .SpalteBreite(Spalten.Item(4)) = 260
                    .SpalteBreite(Spalten.Item(5)) = 500
                End If

            End If
        End With


    End Sub
#End Region ' Methods

#Region "Form-Events"

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' DialogResult is set before Close, so a caller using ShowDialog receives OK; the Cancel
        ' handler does the same with Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub frmShowFFHExportErrors_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call RefreshDesign()
    End Sub

    ''' <summary>
    ''' Releases the form-owned DataSet. The ErrorItems list stays untouched, so the caller can
    ''' still use it.
    ''' </summary>
    Private Sub frmShowFFHExportErrors_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Vorhandenes Dataset freigeben
        If _ErrorDataset IsNot Nothing Then
            _ErrorDataset.Dispose()
            _ErrorDataset = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The Help button of the footer is used here as the export-to-file action.
    ''' </summary>
    Private Sub FormFooterStyle_HelpButtonClick() Handles FormFooterStyle.HelpButtonClick
        Dim FileName As String = ""
        Dim InitialDir As String
        Dim Registry As New clsRegistry

        If _ErrorDataset Is Nothing Then
            Exit Sub
        End If

        Using dlg As New SaveFileDialog
            With dlg
                ' Filter setzen
                .Filter = "Microsoft Excel-Arbeitsmappe (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                ' Standardmäßig beim Start von Excel-Mappen
                .FilterIndex = 1
                ' Standarderweiterung beim Speichern
                .DefaultExt = "*.xlsx"

                ' Vorbelegten Pfad auslesen
                InitialDir = Registry.Get34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", "")
                If InitialDir <> "" Then
                    Dim LastFileInfo = New FileInfo(InitialDir)
                    InitialDir = LastFileInfo.DirectoryName
                End If
                .InitialDirectory = InitialDir

                .Title = "Fehlermeldungen exportieren"
                ' The default name carries the current day-month-year_hour-minute. Characters that
                ' are not allowed in file names, such as ":", are avoided in it.
                .FileName = "ExportErrors_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"

                ' Vorgaben setzen
                .CheckPathExists = True
                ' Restores the process's current directory after the dialog closes, so the export
                ' does not change it.
                .RestoreDirectory = True

                ' Wenn "OK" gewählt, speichern der Datei
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Dateinamen festsetzen
                    FileName = .FileName

                    ' Klasse beenden, wenn kein Dateiname vorhanden
                    If FileName = "" Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End With
        End Using

        ' Pfad merken
        Registry.Save34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", FileName)

        ' Zu speichernde Datei löschen, wenn sie vorhanden ist
        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
            End Try
        End If
        If File.Exists(FileName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei nicht gespeichert", "Die Excel-Datei konnte nicht gespeichert werden, da die bereits vorhandene Excel-Datei nicht gelöscht werden konnte.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Fehler in die Datei eintragen
        Access.DataTableToExcelFile(_ErrorDataset.Tables(0), FileName, "Fehlermeldungen", Nothing)

        ' Prüfen, ob die Excel-Datei erstellt wurde
        If File.Exists(FileName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei gespeichert", "Die Excel-Datei wurde erfolgreich gespeichert.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei nicht gespeichert", "Die Excel-Datei konnte nicht gespeichert werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

    End Sub
#End Region ' Form-Events

End Class
End Namespace
