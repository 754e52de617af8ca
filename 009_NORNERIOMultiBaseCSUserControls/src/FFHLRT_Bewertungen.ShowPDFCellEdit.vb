' Handles editing and report display for a user control with two grids, DataGrid_Bewertungen and
' DataGrid_Gesamtbewertung. The CellBeginEdit handlers decide, by column, cell type and
' ID_DataType, whether an edit may start, and before an edit they strip "%" or the unit text from
' Wert_Grid. The CellEndEdit handler turns a letter grade into its number, then restyles rows and
' refreshes the status bar and totals. RefreshRowStyle resets row formats and then reapplies them
' using the ID_KBSLRT list from GetFilledIDKBSLRT. The edit paths check CanEdit first, and the
' window and PDF methods return silently unless ID_LRT is set and GUID_Ort_UG is non-empty (the
' PDF methods also need Jahr).
Option Explicit On

Imports NORNERIO.Standard.RessourcenFiles.PublicFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

#Region "Private Methods"
    ''' <summary>
    ''' Opens a modal input dialog prefilled with the row's Bemerkung_Grid text and writes the
    ''' result back only when the user confirms with OK. A confirmed edit restyles the Bewertungen
    ''' grid and refreshes the status bar. On Cancel the cell is left as it was.
    ''' </summary>
    Private Sub EditBemerkung(oRow As DataGridViewRow)
        If Not CanEdit Then
            Exit Sub
        End If

        ' The cell value goes through NZ with an empty-string default before CStr, so an empty
        ' cell opens the dialog with blank text.
        Dim oForm As New frmInputExt(_App.Version.AppTitle, "Bemerkung:", CStr(clsGlobalFunctions.NZ(oRow.Cells("Bemerkung_Grid").Value, "")))

        With oForm
            .IsShowHeader = True
            .HeaderText = "Bemerkung bearbeiten"
            .Height = 250
        End With

        If oForm.ShowDialog = DialogResult.OK Then
            oRow.Cells("Bemerkung_Grid").Value = oForm.Value

            RefreshRowStyle(False)
            RefreshStatusBar()
        End If

        ' A form shown with ShowDialog is only hidden when it closes, so it is disposed here on
        ' both the OK and Cancel paths.
        oForm.Dispose()
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Returns without any message when ID_LRT is 0 or GUID_Ort_UG is empty. Otherwise it opens the
    ''' frmShowFFHLRTBewertungen window, passing Application, its Bundesland, GUID_Ort and ID_LRT.
    ''' </summary>
    Public Sub ShowOtherData()
        If ID_LRT = 0 Then
            Exit Sub
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim oForm As New frmShowFFHLRTBewertungen()

        With oForm
            .Application = Application
            .Bundesland = Application.System.Bundesland
            .GUID_Ort = GUID_Ort
            .ID_LRT = ID_LRT

            ' The window is shown modelessly and owned by the main window, so this method returns
            ' at once and does not dispose it.
            .Show(_App.System.MainWindow)
        End With
    End Sub
    ''' <summary>
    ''' Needs ID_LRT, Jahr and a non-empty GUID_Ort_UG. The PDF code below is compiled only in the
    ''' SyncfusionAssemblies configuration. In other builds the method does nothing after the
    ''' guards.
    ''' </summary>
    Public Sub ShowRegistrationForm()
        If ID_LRT = 0 Then
            Exit Sub
        End If

        If Jahr = 0 Then
            Exit Sub
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then
            Exit Sub
        End If

#If CONFIG = "SyncfusionAssemblies" Then ' clsFFHLRTRegistrationFormPDF (002) is built only in this configuration
        Cursor.Current = Cursors.WaitCursor

        Dim oPDF As New BaseClasses.clsFFHLRTRegistrationFormPDF(Application)
        Dim oDocument As Syncfusion.Pdf.PdfDocument

        With oPDF
            .ID_LRT = ID_LRT
            .Jahr = Jahr
            .BioGeoReg = Ort.BioGeoReg_ID_Ort_FFH_BfN
            .Bundesland = _App.System.Bundesland
            .GUID_Ort = GUID_Ort_UG

            ' A result of Nothing means the document could not be built, and the branch below
            ' reports that to the user.
            oDocument = .GetPDFDocumentEx
        End With

        If IsNothing(oDocument) Then
            ' The wait cursor is reset before the message box, so the message is not shown under a
            ' busy cursor.
            Cursor.Current = Cursors.Default

            MessageBox.Show("Der Erfassungsbogen konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Dim oForm As New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)

            With oForm
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.eIcon16_Report)
                .ShowIcon = False
                .Owner = _App.System.MainWindow
                .ShowInTaskbar = False
                ' The viewer window is shown first and the document is loaded into it afterwards.
                ' The wait cursor stays on until loading has finished.
                .Show()
                .LoadDocument(oDocument)

                Cursor.Current = Cursors.Default
            End With

            Cursor.Current = Cursors.Default

        End If
#End If
    End Sub
    ''' <summary>
    ''' Follows the same guard-build-show sequence as ShowRegistrationForm, but builds
    ''' clsFFHLRTSummaryPDF. That class gets Application through a property instead of the
    ''' constructor. This code is not inside the conditional block, so the Syncfusion types are
    ''' needed in every build.
    ''' </summary>
    Public Sub ShowFFHPDF()


        If ID_LRT = 0 Then
            Exit Sub
        End If

        If Jahr = 0 Then
            Exit Sub
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim oPDF As New BaseClasses.clsFFHLRTSummaryPDF()
        Dim oDocument As Syncfusion.Pdf.PdfDocument

        With oPDF
            .Application = Application
            .ID_LRT = ID_LRT
            .Jahr = Jahr
            .BioGeoReg = Ort.BioGeoReg_ID_Ort_FFH_BfN
            .Bundesland = _App.System.Bundesland
            .GUID_Ort = GUID_Ort_UG

            oDocument = .GetPDFDocumentEx
        End With

        ' A result of Nothing means the summary could not be built, and the user sees a warning
        ' instead of a viewer.
        If IsNothing(oDocument) Then
            Cursor.Current = Cursors.Default

            MessageBox.Show("Die Zusammenfassung konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Dim oForm As New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)

            With oForm
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.eIcon16_Report)
                .ShowIcon = False
                .ShowInTaskbar = False
                .Owner = Application.System.MainWindow
                .Show()
                .LoadDocument(oDocument)

                Cursor.Current = Cursors.Default
            End With

            Cursor.Current = Cursors.Default

        End If

    End Sub
#End Region
    ''' <summary>
    ''' The Boolean picks the grid: False restyles DataGrid_Bewertungen and True restyles
    ''' DataGrid_Gesamtbewertung. For Bewertungen, every row is first reset with Nothing lists. The
    ''' filled-ID list is then gathered once, and each row is restyled with it and IDs_LRTArten. The
    ''' Gesamtbewertung grid only gets the reset pass. Both cases end by capping Bewertung_Text and
    ''' refreshing the status bar.
    ''' </summary>
    Private Sub RefreshRowStyle(Gesamtbewertungen As Boolean)
        If Not Gesamtbewertungen Then
            Dim IDs_RowFilled As List(Of Integer)

            ' Formate zurücksetzen
            For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, Row, Nothing, Nothing, True)
            Next

            ' Arten farblich hervorheben, die mehrmals auf dem Ort registriert sind
            IDs_RowFilled = GetFilledIDKBSLRT()

            For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, Row, IDs_RowFilled, IDs_LRTArten, True)
            Next
        Else
            ' Formate zurücksetzen
            For Each Row As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, Row, Nothing, Nothing, True)
            Next
        End If

        '++ Sicherstellen, dass die Eingabe nicht zu lang ist
        If Not IsNothing(DataGrid_Bewertungen.Columns("Bewertung_Text")) Then
            ' This caps what can be typed into the column's text editor at 255 characters. It is
            ' skipped when the column does not exist.
            DirectCast(DataGrid_Bewertungen.Columns("Bewertung_Text"), DataGridViewTextBoxColumn).MaxInputLength = 255
        End If

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Collects the ID_KBSLRT of each Bewertungen row that GetFFHRowStatusIsFilled reports as
    ''' filled. Rows with an empty or 0 ID are skipped. Duplicates are kept, so two filled rows with
    ''' ID 17 give the list [17, 17]. An empty grid returns an empty list, not Nothing.
    ''' </summary>
    Private Function GetFilledIDKBSLRT() As List(Of Integer)
        Dim ID_KBSLRT As Integer
        Dim oList As New List(Of Integer)

        For Each oRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            ID_KBSLRT = CInt(clsGlobalFunctions.NZ(oRow.Cells.Item("ID_KBSLRT").Value, 0))

            If ID_KBSLRT = 0 Then
                Continue For
            End If

            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(oRow) Then
                oList.Add(ID_KBSLRT)
            End If
        Next

        Return oList
    End Function


    ' -------------------------------------------------------------------------
    '
    ' Edit
    '
    ' -------------------------------------------------------------------------

    Private Sub DataGrid_Gesamtbewertung_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGrid_Gesamtbewertung.CellBeginEdit
        ' Edits are cancelled by default. Only Bewertung_Gutachterlich_Text may be edited, and
        ' only when that cell is a combo box cell. When CanEdit is False, every column is blocked.
        Dim ColumnName As String = DataGrid_Gesamtbewertung.Columns.Item(e.ColumnIndex).Name
        Dim CancelEvent As Boolean = True
        Dim oRow As DataGridViewRow

        If Not CanEdit Then
            e.Cancel = True
            Exit Sub
        End If

        Select Case ColumnName
            Case "Bewertung_Gutachterlich_Text"
                oRow = DataGrid_Gesamtbewertung.Rows(e.RowIndex)

                If TypeOf oRow.Cells.Item("Bewertung_Gutachterlich_Text") Is DataGridViewComboBoxCell Then
                    CancelEvent = False
                End If

                e.Cancel = CancelEvent

            Case Else
                e.Cancel = True

        End Select
    End Sub
    Private Sub DataGrid_Bewertungen_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGrid_Bewertungen.CellBeginEdit
        Dim ColumnName As String = DataGrid_Bewertungen.Columns.Item(e.ColumnIndex).Name
        Dim CancelEvent As Boolean = True
        Dim oRow As DataGridViewRow

        If Not CanEdit Then
            e.Cancel = True
            Exit Sub
        End If

        oRow = DataGrid_Bewertungen.Rows.Item(e.RowIndex)
        ' A row whose ID_DataType is empty or 0 cannot be edited in any column.
        Select Case clsGlobalFunctions.NZ(oRow.Cells("ID_DataType").Value, 0)
            Case 0
                e.Cancel = True
                Exit Sub
        End Select

        Select Case ColumnName
            ' Wert_Grid starts out editable. Only text box cells are checked further, so a
            ' Wert_Grid cell of another type stays editable here.
            Case "Wert_Grid"
                CancelEvent = False

                'In Auswahlkästchen (numerisch) nichts schreiben
                If TypeOf oRow.Cells.Item("Wert_Grid") Is DataGridViewTextBoxCell Then
                    Select Case CType(clsGlobalFunctions.NZ(oRow.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                        Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung

                            ' For these types, the edit is blocked when Bewertung_DB is above 0
                            ' and both Wert_DB and Wert_Grid are blank. The exception is a user
                            ' with AllowEditFFHOrte, who may still edit.
                            If oRow.Cells.Item("Bewertung_DB").Value > 0 AndAlso
                                oRow.Cells.Item("Wert_DB").Value.ToString.Trim = "" AndAlso
                                oRow.Cells.Item("Wert_Grid").Value.ToString.Trim = "" Then
                                '++
                                'Nur bei nicht bewertbaren Parametern das Eingabefeld für "leer" lassen!
                                If Not _App.UserRights.AllowEditFFHOrte Then
                                    CancelEvent = True

                                End If

                            End If

                        ' A choice-type parameter shown as a text box cell can never be typed
                        ' into.
                        Case BaseClasses.clsEnums.eFFHDataType.DT_Auswahl
                            CancelEvent = True

                    End Select

                    ' Before the editor opens, display formatting is removed from the value.
                    ' Percent, double and text-without-rating types lose "%", so "45 %" becomes
                    ' "45". Other types lose their Einheit text, so "12,5 m" with Einheit "m"
                    ' becomes "12,5".
                    If Not CancelEvent Then
                        Select Case CType(clsGlobalFunctions.NZ(oRow.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                            Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent, BaseClasses.clsEnums.eFFHDataType.DT_Double, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                                oRow.Cells("Wert_Grid").Value = clsGlobalFunctions.NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Replace("%", "").Trim

                            Case Else
                                If clsGlobalFunctions.NZ(oRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                    oRow.Cells("Wert_Grid").Value = clsGlobalFunctions.NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Replace(clsGlobalFunctions.NZ(oRow.Cells("Einheit").Value, "").ToString.Trim, "").Trim
                                End If

                        End Select

                    End If
                End If

                e.Cancel = CancelEvent

            ' Both rating columns can be edited only when the cell is a combo box cell. Otherwise
            ' CancelEvent stays True.
            Case "Bewertung_Text"
                oRow = DataGrid_Bewertungen.Rows.Item(e.RowIndex)

                If TypeOf oRow.Cells.Item("Bewertung_Text") Is DataGridViewComboBoxCell Then
                    CancelEvent = False
                End If

                e.Cancel = CancelEvent

            Case "Bewertung_Gutachterlich_Text"
                oRow = DataGrid_Bewertungen.Rows.Item(e.RowIndex)

                If TypeOf oRow.Cells.Item("Bewertung_Gutachterlich_Text") Is DataGridViewComboBoxCell Then
                    CancelEvent = False
                End If

                e.Cancel = CancelEvent

            Case Else
                e.Cancel = True

        End Select
    End Sub
    ''' <summary>
    ''' Maps the chosen letter to a number in Bewertung_Gutachterlich_Grid: A gives 1, B gives 2, C
    ''' gives 3. Any other value, including an empty one, gives 0. It then restyles the
    ''' Gesamtbewertung rows and refreshes the status bar. RefreshGesamtbewertungen runs after every
    ''' end-edit, whatever the column.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Gesamtbewertung.CellEndEdit
        Dim ColumnName As String = DataGrid_Gesamtbewertung.Columns.Item(e.ColumnIndex).Name
        Dim oRow As DataGridViewRow

        Select Case ColumnName
            Case "Bewertung_Gutachterlich_Text"
                oRow = DataGrid_Gesamtbewertung.Rows.Item(e.RowIndex)
                Select Case oRow.Cells("Bewertung_Gutachterlich_Text").Value
                    Case "A"
                        oRow.Cells.Item("Bewertung_Gutachterlich_Grid").Value = 1

                    Case "B"
                        oRow.Cells.Item("Bewertung_Gutachterlich_Grid").Value = 2

                    Case "C"
                        oRow.Cells.Item("Bewertung_Gutachterlich_Grid").Value = 3

                    Case Else
                        oRow.Cells.Item("Bewertung_Gutachterlich_Grid").Value = 0

                End Select

                RefreshRowStyle(True)

                RefreshStatusBar()
        End Select

        RefreshGesamtbewertungen()
    End Sub

End Class
