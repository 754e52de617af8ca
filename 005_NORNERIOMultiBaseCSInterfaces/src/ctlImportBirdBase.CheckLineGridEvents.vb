' Checks one line of an import file, writes what it finds to an error log, and handles the file
' grid and its context menu. DoCheckLine turns the line into a clsBirdBaseBeobachtung with
' Converter and runs CheckBeobachtung on it; every message goes through AddErrorLog to Writer.
' Some state carries over from one line to the next: _Zentrale keeps the first non-blank Zentrale
' found, _HasMainErrorsData stays set once a blocking error appears, and _LogCounter paces
' flushing. The grid handlers format date cells and set context-menu items from _FolderMode and
' the selection. They also open the SDF on double-click, pass selection changes on as events, set
' the cancel flag and reload the file list.
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.DataObjects
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports DatenModul_Interfaces
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Linq
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

#Region "fields and constants"

#End Region

#Region "events"
    ''' <summary>
    ''' Parameterless delegate signatures, so handlers of these refresh notifications get no
    ''' arguments.
    ''' </summary>
    Public Delegate Sub RefreshButtonsEventHandler()
    Public Delegate Sub RefreshStatusBarEventHandler()

#End Region

    ''' <summary>
    ''' Value type that groups a nest GUID, Zentrale, Ringserie, Ringnummer and ID_Verweistyp; being
    ''' a Structure, it is copied on assignment.
    ''' </summary>
    Private Structure udtNestverweisData

        Public GUID_Nest As String
        Public Zentrale As String
        Public Ringserie As String
        Public Ringnummer As String
        Public ID_Verweistyp As clsEnums.eVerweisTyp

    End Structure

    ''' <summary>
    ''' Returns True only if the line is recognised by ReadLine_Verloren, or if it converts and
    ''' checks without producing a single log entry; any hint or error gives False, while blocking
    ''' problems also set _HasMainErrorsData.
    ''' </summary>
    Private Function DoCheckLine(ByVal LineNumber As Integer,
                                 ByVal Line As String,
                                 ByVal ID_Fundtyp As clsEnums.eFundTyp,
                                 ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF,
                                 ByVal Code_Beringer As String) As Boolean

        ' ErrorValue_Warning is never assigned, so each "AllWarnings And Warning" turns
        ' ErrorValue_AllWarnings False as soon as one message has been logged.
        Dim ErrorValue_Warning As Boolean = False
        Dim ErrorValue_AllWarnings As Boolean = True
        Dim ErrorValue_HasErrors As Boolean = False
        Dim FindingCaseID As String
        Dim NewLine As clsBirdBaseBeobachtung
        Dim ZentraleTest As String


        ' Clears correction types disabled while checking an earlier line, so a
        ' BeobachtungVorhanden disable from that line does not carry over.
        CheckBeobachtung.ResetDisabledKorrekturTyp()

        'Neu mit Toolkit:

        If Converter.ReadLine_Verloren(Line, ID_ImportFileType) IsNot Nothing Then
            ' Such a line is accepted before conversion, with no logging and no checks.
            Return True
        End If

        ' Conversion problems are not thrown; they are read from Converter.LastErrors straight
        ' after this call.
        NewLine = Converter.LineToBeobachtung(Line,
                                              ID_ImportFileType, True, LineNumber)

        For Each er In Converter.LastErrors

            ' A non-blank Bemerkung is added in parentheses after the message.
            If er.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, "", er.Message & " (" & er.Bemerkung & ")", er.IsHinweis)
            Else
                AddErrorLog(LineNumber, "", er.Message, er.IsHinweis)
            End If

            ErrorValue_AllWarnings = ErrorValue_AllWarnings And ErrorValue_Warning

            ' Only non-hint errors stop the line, but hints still make the result False through
            ' ErrorValue_AllWarnings.
            If er.IsHinweis = False Then
                ErrorValue_HasErrors = True
                _HasMainErrorsData = True
            End If
        Next


        ' A failed conversion returns False even when LastErrors held nothing to log.
        If NewLine Is Nothing Then
            Return False
        End If

        If ErrorValue_HasErrors = True Then
            Return False
        End If

        ZentraleTest = ""

        ' For these file types ZentraleTest stays "", so the Zentrale comparison below is skipped.
        Select Case ID_ImportFileType
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen,
                 clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde,
                 clsEnums.eTypeBirdBaseSDF.ICora_CSV,
                 clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX,
                 clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV,
                 clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                'Zentralencode nicht holen

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen,
                 clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen

                'Aber Zentralencode holen, wenn es sich um Beringungen handelt
                If NewLine.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                    ' BeriHidd files are looked up only for ringings; for their recoveries the
                    ' comparison below is skipped.
                    ZentraleTest = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(NewLine.Zentrale).Zentrale_Valid
                End If

            Case Else
                'Allgemeiner Fall
                ZentraleTest = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(NewLine.Zentrale).Zentrale_Valid

        End Select

        'Check Zentrale in the file and the SDF
        If ZentraleTest.Trim <> "" Then
            ' The first line with a valid Zentrale sets _Zentrale for the whole run. If that line
            ' gives A and a later line gives B, the later line gets a hint and returns False, but
            ' it is not counted as a blocking error.
            If _Zentrale.Trim = "" Then
                _Zentrale = ZentraleTest
            Else
                If _Zentrale <> ZentraleTest Then
                    AddErrorLog(LineNumber, "",
                                "Die angegebene Zentrale weicht von der zuvor angegebenen Zentrale ab.", True)
                    ErrorValue_AllWarnings = ErrorValue_AllWarnings And ErrorValue_Warning
                End If
            End If
        End If

        ' A non-blank Aktenzeichen means the finding is already stored in the database.
        FindingCaseID = GetAktenzeichen(NewLine, ID_ImportFileType)

        If FindingCaseID.Trim <> "" Then

            ' This branches on the ID_Fundtyp parameter, not on the converted line's own
            ' ID_FundTyp.
            Select Case ID_Fundtyp

                Case clsEnums.eFundTyp.Beringung
                    AddErrorLog(LineNumber, "",
                        "Die Beringung ist bereits in der Datenbank vorhanden und wird aktualisiert. (Aktenzeichen: " & FindingCaseID & ")",
                        True)

                Case Else

                    AddErrorLog(LineNumber, "",
                        "Der Wiederfund ist bereits in der Datenbank vorhanden und wird überprungen. (Aktenzeichen: " & FindingCaseID & ")",
                        True)

                    ' Existing recoveries leave before any check runs, so no correction messages
                    ' are logged for them.
                    Return False
            End Select

            ErrorValue_AllWarnings = ErrorValue_AllWarnings And ErrorValue_Warning

            ' Disables BeobachtungVorhanden for the check below; the reset at the top of the
            ' method clears it again for the next line.
            CheckBeobachtung.DisabledKorrekturTyp(clsEnums.eKorrekturTyp.BeobachtungVorhanden, True)

        End If

        'Check
        CheckBeobachtung.Reset()
        ' Reset comes first so KorrekturData holds only this line's results.
        CheckBeobachtung.CheckBirdBaseBeobachtung(NewLine, False)

        Select Case ID_ImportFileType
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen,
                 clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde

                'Keine Prüfung 

            Case Else

                ' Runs only when the SDF gives a non-blank ringer code that differs from
                ' Code_Beringer. For example, a passed code "A1" against an SDF code "A2" leads to
                ' a re-check if a ringer correction was reported; an empty SDF code never does.
                ' And evaluates both operands.
                If Code_Beringer.Trim <> NewLine.Code_Beringer_SDF.Trim And NewLine.Code_Beringer_SDF.Trim <> "" Then

                    'der Code Beringer steht in der SDF, wird aber wegen Zwertachen und C40 usw bei der Konvertierung geändert.

                    For Each Key In CheckBeobachtung.KorrekturData

                        Select Case Key.ID_KorrekturTyp
                            Case clsEnums.eKorrekturTyp.FehlerhaftesBeringer_Feld,
                                 clsEnums.eKorrekturTyp.Beringer_in_Beringererweiterung,
                                 clsEnums.eKorrekturTyp.Beringer_nicht_im_NDB_vorhanden

                                ' Takes the observer from the SDF ringer code and checks the line
                                ' again with it.
                                NewLine.GUID_Beobachter = Mapping.Get_GUID_Beobachter(NewLine.Code_Beringer_SDF)

                                'Check
                                CheckBeobachtung.Reset()
                                CheckBeobachtung.CheckBirdBaseBeobachtung(NewLine, False)

                                ' The re-check resets and refills KorrekturData, which this loop
                                ' is walking, so it stops after the first match.
                                Exit For

                        End Select

                    Next

                End If

        End Select

        ' CanImport is passed as the hint flag, so importable corrections are logged as "Hinweis"
        ' and the others as "Fehler".
        For Each Key In CheckBeobachtung.KorrekturData

            If Key.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, "",
                    clsEnums.GetEnumDescription(Key.ID_KorrekturTyp) & " (" & Key.Bemerkung.Trim & ")", Key.CanImport)
            Else
                AddErrorLog(LineNumber, "",
                    clsEnums.GetEnumDescription(Key.ID_KorrekturTyp), Key.CanImport)
            End If

            ErrorValue_AllWarnings = ErrorValue_AllWarnings And ErrorValue_Warning

            ' _HasMainErrorsData is only ever set here, never cleared, so it stays set for every
            ' later line.
            If Key.CanImport = False Then
                _HasMainErrorsData = True
            End If

        Next

        ' Reaches True only if no converter error, Zentrale mismatch, existing finding or
        ' correction was logged.
        Return ErrorValue_AllWarnings

    End Function


#Region "Error Log"

    ''' <summary>
    ''' Writes one line to Writer, starting with "Hinweis" or "Fehler". It names the entry by
    ''' LineIdentifier, or by "Zeile: n" when the identifier is blank.
    ''' </summary>
    Private Sub AddErrorLog(ByVal LineNumber As Integer,
                            ByVal LineIdentifier As String,
                            ByVal LogText As String,
                            ByVal IsHinweis As Boolean)

        ' Without a Writer the entry is dropped and _LogCounter does not advance.
        If Writer Is Nothing Then
            Exit Sub
        End If

        If IsHinweis = True Then

            If LineIdentifier.Trim = "" Then
                Writer.WriteLine("Hinweis: Zeile: " & LineNumber & ": " & LogText)
            Else
                Writer.WriteLine("Hinweis: " & LineIdentifier & ": " & LogText)
            End If
        Else
            If LineIdentifier.Trim = "" Then
                Writer.WriteLine("Fehler: Zeile: " & LineNumber & ": " & LogText)

            Else
                Writer.WriteLine("Fehler: " & LineIdentifier & ": " & LogText)
            End If

        End If

        _LogCounter += 1

        ' The counter resets only after passing 500, so a flush happens every 501 entries.
        ' DoEvents then lets pending UI messages, such as a cmdCancel click, be handled during a
        ' long check.
        If _LogCounter > 500 Then
            Writer.Flush()
            System.Windows.Forms.Application.DoEvents()
            _LogCounter = 0
        End If

    End Sub

#End Region


#Region "GridEvents"

    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) _
        Handles GridGroupingControl.QueryCellStyleInfo

        ' Only data cells, plain or alternate rows, are styled; header and other cells keep their
        ' defaults.
        If (e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell) Or (e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell) Then
            'Datum
            If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = System.Type.GetType("System.DateTime") Then
                ' Matches columns whose property type is exactly DateTime; a Nullable(Of DateTime)
                ' type does not compare equal and is left unformatted.
                e.Style.Format = "dd/MM/yyyy HH:mm"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilt on every opening, so items always reflect the current _FolderMode and selection.
    ''' Items are found by the names produced by ToString on the cMenu constants.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening

        _ContextMenu.Items(cMenu_DataGrid_CheckFiles.ToString).Visible = (_FolderMode = eTypeBirdBaseStatus.Ungeprueft)

        _ContextMenu.Items(cMenu_DataGrid_ImportFiles.ToString).Visible = ((_FolderMode = eTypeBirdBaseStatus.Geprueft_Fehlerhaft) Or
                                                                           (_FolderMode = eTypeBirdBaseStatus.Geprueft_OK))

        _ContextMenu.Items(cMenu_DataGrid_OpenKontrollliste.ToString).Visible = (_FolderMode = eTypeBirdBaseStatus.Importiert)
        _ContextMenu.Items(cMenu_DataGrid_OpenRingbestand.ToString).Visible = (_FolderMode = eTypeBirdBaseStatus.Importiert)
        _ContextMenu.Items(cMenu_DataGrid_CreateEMail.ToString).Visible = (_FolderMode = eTypeBirdBaseStatus.Importiert)

        ' Bulk actions need at least one selected record; single-file actions need exactly one.
        _ContextMenu.Items(cMenu_DataGrid_CheckFiles.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu.Items(cMenu_DataGrid_ImportFiles.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu.Items(cMenu_DataGrid_OpenKontrollliste.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_OpenRingbestand.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_CreateEMail.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_OpenFolder.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_OpenSDF.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cMenu_DataGrid_Move_Ungeprueft.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)

        _ContextMenu.Items(cMenu_DataGrid_UpdateSDF.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)

        If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
            ' With one record selected, OpenSDF and OpenErrorLog are also disabled when the path
            ' in "Dateipfad" or "Dateipfad_ErrorFile" does not exist on disk.
            _ContextMenu.Items(cMenu_DataGrid_OpenSDF.ToString).Enabled = (File.Exists(GridGroupingControl.SelectedValues("Dateipfad", "|", False).Trim))
            _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Enabled = (File.Exists(GridGroupingControl.SelectedValues("Dateipfad_ErrorFile", "|", False).Trim))
        Else
            _ContextMenu.Items(cMenu_DataGrid_OpenSDF.ToString).Enabled = False
            _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Enabled = False
        End If

        ' Defaults come first so the Select below can override them for each folder mode; this
        ' order must be kept.
        _ContextMenu.Items(cMenu_DataGrid_UpdateSDF.ToString).Visible = False
        _ContextMenu.Items(cMenu_DataGrid_Move_Ungeprueft.ToString).Visible = True
        _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Visible = False

        Select Case _FolderMode

            Case eTypeBirdBaseStatus.Ungeprueft

                ' Files not yet checked cannot be moved back to Ungeprueft, but their SDF can be
                ' updated.
                _ContextMenu.Items(cMenu_DataGrid_Move_Ungeprueft.ToString).Visible = False

                _ContextMenu.Items(cMenu_DataGrid_UpdateSDF.ToString).Visible = True

            Case eTypeBirdBaseStatus.Geprueft_Fehlerhaft

                _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Visible = True

            Case eTypeBirdBaseStatus.Importiert

                _ContextMenu.Items(cMenu_DataGrid_OpenErrorLog.ToString).Visible = True

        End Select

    End Sub

    ''' <summary>
    ''' Opens the clicked file by passing the OpenSDF menu item to Menu_Clicked.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) _
        Handles GridGroupingControl.TableControlCellDoubleClick

        Dim Row As Integer
        Dim CurrentControlItem As ToolStripItem

        If e.Inner.MouseEventArgs.Button = MouseButtons.Left Then

            'Open File
            Row = e.Inner.RowIndex - 2
            ' Subtracting 2 leaves the first two row indices out: RowIndex 2 gives Row 0 and goes
            ' on, RowIndex 1 gives -1 and does nothing.
            If Row >= 0 Then

                If _ContextMenu IsNot Nothing Then

                    CurrentControlItem = _ContextMenu.Items(cMenu_DataGrid_OpenSDF.ToString)

                    If CurrentControlItem IsNot Nothing Then

                        ' The item's Enabled state is not checked here, because it is only updated
                        ' when the menu opens; the event args are Nothing.
                        Menu_Clicked(CurrentControlItem, Nothing)

                    End If

                End If

            End If

        End If

    End Sub

    Private Sub GridGroupingControl_SelectionChanged() _
        Handles GridGroupingControl.SelectionChanged

        ' Both events are raised on every selection change, so listeners can update buttons and
        ' the status bar together.
        RaiseEvent RefreshButtons()
        RaiseEvent RefreshStatusBar()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            ' This only sets the flag after a Yes answer; nothing in this handler stops running
            ' work.
            _IsCanceled = True

        End If

    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid

        ' A grid refresh request reloads the file list.
        RefreshFilesList()

    End Sub
#End Region


End Class
