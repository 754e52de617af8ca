' Handles cell editing and report display for two grids of FFH habitat-type assessments: the
' detail grid DataGrid_Bewertungen and the overall grid DataGrid_Gesamtbewertung. The editing
' events share one set of rules for which cells are writable, based on CanEdit, the row's
' ID_DataType, the cell editor text and user rights. When editing of Wert_Grid begins, the unit or
' percent sign is stripped so the user types a bare number. When editing ends, the unit or percent
' sign is appended again. Dialog edits write back into the grid and then call RefreshRowStyle,
' which restyles rows and refreshes the status bar. Two methods build a PDF, either a registration
' form or a summary, and open it in a modeless viewer.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx.GridEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


    ''' <summary>
    ''' Edits the free-text justification of an overall-assessment row in a dialog prefilled with
    ''' the current grid value. Editing is only offered once an expert rating has been recorded for
    ''' that row.
    ''' </summary>
    Private Sub EditGutachterlichBegruendungGesamtbewertung(Zeilennummer As Integer)

        If Not CanEdit Then
            Exit Sub
        End If

        ' A null or zero Bewertung_Gutachterlich_Grid means no expert rating exists, so the user
        ' gets an info box and nothing is edited.
        If CInt(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Bewertung_Gutachterlich_Grid"), 0)) = 0 Then
            _App.ShowMsgBox_Info("Keine gutachterliche Abweichung", "Es wurde bisher keine gutachterliche Abweichung für diese Gesamtbewertung erfasst.")
            Exit Sub
        End If

        ' The dialog limits the justification to 4000 characters. A null cell value opens the
        ' dialog with empty text.
        Using frmI As New Standard.Components.Forms.DevEx.frmInputExt(_App.Version.AppTitle, "Begründung:", clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid"), ""))
            With frmI
                .IsShowHeader = True
                .HeaderText = "Begründung für gutachterliche Bewertung bearbeiten"
                .Height = 250
                .MaxLength = 4000

            End With
            ' Cancelling leaves the cell untouched and skips the row restyling below.
            If frmI.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid") = frmI.Value
        End Using

        ' Passing True restyles only the overall-assessment grid.
        RefreshRowStyle(True)
        RefreshStatusBar()


    End Sub

    ''' <summary>
    ''' Edits the remark of a detail-assessment row through the same dialog. Unlike the
    ''' justification, no rating is required and no MaxLength is set here.
    ''' </summary>
    Private Sub EditBemerkung(Zeilennummer As Integer)

        If Not CanEdit Then
            Exit Sub
        End If

        Using frmI As New Standard.Components.Forms.DevEx.frmInputExt(_App.Version.AppTitle, "Bemerkung:", clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "Bemerkung_Grid"), ""))
            With frmI
                .IsShowHeader = True
                .HeaderText = "Bemerkung bearbeiten"
                .Height = 250
            End With
            If frmI.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            DataGrid_Bewertungen.Wert(Zeilennummer, "Bemerkung_Grid") = frmI.Value
        End Using

        ' Passing False restyles the detail grid, including the marking based on fill status.
        RefreshRowStyle(False)
        RefreshStatusBar()

    End Sub

    ''' <summary>
    ''' Opens a modeless form owned by the main window that shows assessments for the same habitat
    ''' type. It does nothing unless ID_LRT is non-zero and GUID_Ort_UG is non-empty.
    ''' </summary>
    Public Sub ShowOtherData()
        If ID_LRT = 0 Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim myForm As New frmShowFFHLRTBewertungen
        With myForm
            .Application = Application
            .Bundesland = Application.System.Bundesland
            .GUID_Ort = GUID_Ort
            .ID_LRT = ID_LRT
            .Show(_App.System.MainWindow)
        End With

    End Sub

    ''' <summary>
    ''' Builds the registration-form PDF for the current habitat type, year and site, then shows it.
    ''' It returns silently when ID_LRT, Jahr or GUID_Ort_UG is unset, and shows a warning when no
    ''' PDF comes back.
    ''' </summary>
    Public Sub ShowRegistrationForm()
        If ID_LRT = 0 Then Exit Sub
        If Jahr = 0 Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim PDF As New clsFFHLRTRegistrationFormPDF(Application)
        With PDF
            .ID_LRT = ID_LRT
            .Jahr = Jahr
            .BioGeoReg = Ort.BioGeoReg_ID_Ort_FFH_BfN
            .Bundesland = _App.System.Bundesland
            .GUID_Ort = GUID_Ort_UG

            ' A result of Nothing is treated as failure to build the document. Otherwise the
            ' stream is handed to the viewer.
            Dim PDFbytes As IO.MemoryStream = .GetPDFDocumentEx

            If PDFbytes Is Nothing Then
                ' The wait cursor is reset before the message dialog, so the dialog is not shown
                ' with a busy cursor.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Erfassungsbogen nicht erstellt",
                                           "Der Erfassungsbogen konnte nicht erstellt werden.",
                                           _App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK,
                                           Windows.Forms.MessageBoxIcon.Warning,
                                           Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim pdfForm As New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With pdfForm
                .Text = "Erfassungsbogen"
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.PDF)
                .ShowIcon = True
                .Owner = _App.System.MainWindow
                .ShowInTaskbar = False
                ' The viewer is shown modeless before the document is loaded into it. Control
                ' returns to the caller while the form stays open.
                .Show()
                .LoadDocument(PDFbytes)
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End With

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Builds and shows the summary PDF with the same checks and failure handling as
    ''' ShowRegistrationForm. Here the application object is assigned through a property rather than
    ''' passed to the constructor.
    ''' </summary>
    Public Sub ShowFFHPDF()
        If ID_LRT = 0 Then Exit Sub
        If Jahr = 0 Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim PDF As New clsFFHLRTSummaryPDF()
        With PDF
            .Application = Application
            .ID_LRT = ID_LRT
            .Jahr = Jahr
            .BioGeoReg = Ort.BioGeoReg_ID_Ort_FFH_BfN
            .Bundesland = _App.System.Bundesland
            .GUID_Ort = GUID_Ort_UG

            ' As with the registration form, a result of Nothing leads to the warning below
            ' instead of opening the viewer.
            Dim PDFbytes As IO.MemoryStream = .GetPDFDocumentEx

            If PDFbytes Is Nothing Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Zusammenfassung nicht erstellt",
                                           "Die Zusammenfassung konnte nicht erstellt werden.",
                                           _App.Version.AppTitle,
                                           Windows.Forms.MessageBoxButtons.OK,
                                           Windows.Forms.MessageBoxIcon.Warning,
                                           Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim pdfForm As New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With pdfForm
                .Text = "Zusammenfassung"
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.PDF)
                .ShowIcon = True
                .ShowInTaskbar = False
                .Owner = Application.System.MainWindow
                .Show()
                .LoadDocument(PDFbytes)
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End With

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Restyles every row of one grid through RefreshFFHLRTRowStyle, then refreshes the status bar.
    ''' For the detail grid it runs two passes, as the existing comment describes. The first pass
    ''' passes no fill status and no species IDs. The second pass passes the list of filled
    ''' ID_KBSLRT values and IDs_LRTArten.
    ''' </summary>
    Private Sub RefreshRowStyle(Gesamtbewertungen As Boolean)
        If Not Gesamtbewertungen Then
            'erst erfasste KBS-LRT ausgrauen und dann nicht erfasste KBS-LRT mit der XXX-Arten markieren
            For i As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, DataGrid_Bewertungen, i, Nothing, Nothing, True)
            Next i

            ' The fill status is collected once, between the two passes. That same list is then
            ' passed for every row in the second pass.
            Dim Fuellstatus = GetFilledIDKBSLRT()
            For i As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, DataGrid_Bewertungen, i, Fuellstatus, IDs_LRTArten, True)
            Next i
        Else
            ' The overall grid needs only the single pass without fill status or species IDs.
            For i As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, DataGrid_Gesamtbewertung, i, Nothing, Nothing, True)
            Next i
        End If

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Assigns the shared FFHBilder image list to the three image columns. Header images are set
    ''' only for the justification and remark columns, so Img_Status keeps its default header.
    ''' </summary>
    Private Sub SymboleSetzen(Gitter As Standard.Controls.DevEx.GridEx)
        Gitter.SpalteBildliste("Img_Status") = FFHBilder()
        Gitter.SpalteBildliste("Img_Gutachterlich_Begruendung") = FFHBilder()
        Gitter.SpalteBildliste("Img_Bemerkung") = FFHBilder()

        Gitter.SpalteKopfbild("Img_Gutachterlich_Begruendung") = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Erfassungsbogen_24x24)
        Gitter.SpalteKopfbild("Img_Bemerkung") = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Remark)
    End Sub

    ''' <summary>
    ''' Collects the ID_KBSLRT of every detail row that GetFFHRowStatusIsFilled reports as filled,
    ''' skipping rows whose ID is null or 0. For example, rows with IDs 5 (filled), 0 and 7 (not
    ''' filled) give [5]. Duplicates are not removed, so an ID carried by two filled rows appears
    ''' twice.
    ''' </summary>
    Private Function GetFilledIDKBSLRT() As List(Of Integer)
        Dim IDKBSLRT As Integer
        Dim FilledIDKBSLRT As New List(Of Integer)

        For i As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            IDKBSLRT = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_KBSLRT"), 0)
            If IDKBSLRT = 0 Then Continue For
            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(DataGrid_Bewertungen.Zeile(i).Row) Then FilledIDKBSLRT.Add(IDKBSLRT)
        Next i

        Return FilledIDKBSLRT
    End Function

    ''' <summary>
    ''' In the overall grid, only Bewertung_Gutachterlich_Text can be edited. It is editable only
    ''' when the control is editable and ZellEditor returns a non-empty string for that cell. Every
    ''' other column is always read-only.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_BearbeitungBeginnt(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Gesamtbewertung.BearbeitungBeginnt
        If Not CanEdit Then
            e.Schreibgeschuetzt = True
            Exit Sub
        End If

        Select Case e.Spaltenname
            Case ("Bewertung_Gutachterlich_Text")
                e.Schreibgeschuetzt = (DataGrid_Gesamtbewertung.ZellEditor(e.Zeilennummer, "Bewertung_Gutachterlich_Text") = "")
            Case Else
                e.Schreibgeschuetzt = True
        End Select
    End Sub

    ''' <summary>
    ''' Answers the grid's question of whether a cell can be navigated to, by inverting
    ''' IstZelleBearbeitbar.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_ZelleAnlaufbarGesucht(e As ZellEditorEventArgs) Handles DataGrid_Bewertungen.ZelleAnlaufbarGesucht
        e.Schreibgeschuetzt = Not (IstZelleBearbeitbar(e))
    End Sub

    ''' <summary>
    ''' Decides whether a detail-grid cell is editable without changing any values. It applies the
    ''' same checks as DataGrid_Bewertungen_BearbeitungBeginnt, so changes to one usually need
    ''' matching changes in the other.
    ''' </summary>
    Private Function IstZelleBearbeitbar(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) As Boolean

        With DataGrid_Bewertungen

            If Not CanEdit Then Return False

            ' A null or zero ID_DataType makes the whole row read-only.
            If CInt(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0)) = 0 Then
                'KBS-LRT sind nicht mehr als mit vorhanden bewertet
                Return False

            End If

            Select Case e.Spaltenname
                Case "Wert_Grid"

                    'Bei den Strukturbewertungen erfassten Bewertungen sind Werte immer und Bewertungen nur als TAB gesperrt

                    Select Case CType(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0), clsEnums.eFFHDataType)
                        ' For Meter, Quadratmeter and Percent, a special case applies when the
                        ' editor is empty or starts with "Text|". If the database holds a rating
                        ' above 0 but neither the database nor the grid holds a value, editing
                        ' additionally requires AllowEditFFHOrte.
                        Case clsEnums.eFFHDataType.Meter, clsEnums.eFFHDataType.Quadratmeter, clsEnums.eFFHDataType.Percent
                            If .ZellEditor(e.Zeilennummer, "Wert_Grid") = "" OrElse
                               .ZellEditor(e.Zeilennummer, "Wert_Grid").StartsWith("Text|") Then
                                'es kann nur was eingetragen werden, wenn noch gar kein Wert in der Zelle ist
                                'sollten sich nur komplett eingetragenene Werte einer Unterbewertung aus Version2 (HBI) ergeben haben, ist auch keine Eintragung erlaubt

                                If CInt(clsGlobalFunctions.NZ(e.Wert("Bewertung_DB"), 0)) > 0 AndAlso
                                   clsGlobalFunctions.NZ(e.Wert("Wert_DB"), "").ToString.Trim() = "" AndAlso
                                   clsGlobalFunctions.NZ(e.Wert("Wert_Grid"), "").ToString.Trim() = "" Then
                                    'es gibt einen Bewertungswert in der DB, aber keinen Wert, das ist noch im Grid zu editieren
                                    If Not _App.UserRights.AllowEditFFHOrte Then Return False
                                End If
                            End If

                        ' The Text data type is refused here whatever the cell editor holds.
                        Case clsEnums.eFFHDataType.Text
                            Return False

                    End Select
                    ' Every data type not refused above, including types not listed in this Select
                    ' Case, leaves the value cell editable.
                    Return True

                ' The two rating columns are editable exactly when ZellEditor returns a non-empty
                ' string for that cell.
                Case "Bewertung_Text", "Bewertung_Gutachterlich_Text"
                    'Bewertungen über ZellEditor setzen
                    Return (.ZellEditor(e.Zeilennummer, e.Spaltenname) <> "")

                Case Else
                    Return False

            End Select
        End With

    End Function

    ''' <summary>
    ''' Sets Schreibgeschuetzt for a detail cell about to be edited, using the same rules as
    ''' IstZelleBearbeitbar. When the value cell stays writable, it also strips the unit or percent
    ''' sign so the user edits only the number. DataGrid_Bewertungen_BearbeitungBeendet appends it
    ''' again afterwards.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_BearbeitungBeginnt(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Bewertungen.BearbeitungBeginnt
        Dim IsReadonly As Boolean = True

        With DataGrid_Bewertungen

            If Not CanEdit Then
                e.Schreibgeschuetzt = True
                Exit Sub
            End If

            If CInt(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0)) = 0 Then
                'KBS-LRT sind nicht mehr als mit vorhanden bewertet
                e.Schreibgeschuetzt = True
                Exit Sub

            End If

            Select Case e.Spaltenname
                Case "Wert_Grid"

                    ' The value cell starts out writable. Only the branch below, taken when the
                    ' editor is empty or starts with "Text|", can make it read-only or strip the
                    ' unit.
                    IsReadonly = False
                    'Bei den Strukturbewertungen erfassten Bewertungen sind Werte immer und Bewertungen nur als TAB gesperrt

                    If .ZellEditor(e.Zeilennummer, "Wert_Grid") = "" OrElse
                       .ZellEditor(e.Zeilennummer, "Wert_Grid").StartsWith("Text|") Then
                        'es kann nur was eingetragen werden, wenn noch gar kein Wert in der Zelle ist
                        'sollten sich nur komplett eingetragenene Werte einer Unterbewertung aus Version2 (HBI) ergeben haben, ist auch keine Eintragung erlaubt

                        Select Case CType(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0), clsEnums.eFFHDataType)
                            Case clsEnums.eFFHDataType.Meter, clsEnums.eFFHDataType.Quadratmeter, clsEnums.eFFHDataType.Percent
                                If CInt(clsGlobalFunctions.NZ(e.Wert("Bewertung_DB"), 0)) > 0 AndAlso
                                    clsGlobalFunctions.NZ(e.Wert("Wert_DB"), "").ToString.Trim() = "" AndAlso
                                    clsGlobalFunctions.NZ(e.Wert("Wert_Grid"), "").ToString.Trim() = "" Then
                                    'es gibt einen Bewertungswert in der DB, aber keinen Wert, das ist noch im Grid zu editieren
                                    If Not _App.UserRights.AllowEditFFHOrte Then IsReadonly = True
                                End If
                            Case clsEnums.eFFHDataType.Text
                                IsReadonly = True
                        End Select

                        ' Stripping happens only when the cell stays writable, so a read-only cell
                        ' keeps its displayed text unchanged.
                        If Not IsReadonly Then

                            Select Case CType(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0), clsEnums.eFFHDataType)
                                ' Percent-like types lose every "%" and surrounding spaces, for
                                ' example "12,5 %" becomes "12,5".
                                Case clsEnums.eFFHDataType.Percent, clsEnums.eFFHDataType.Percentage, clsEnums.eFFHDataType.Version5, clsEnums.eFFHDataType.Version6, clsEnums.eFFHDataType.ValuePercent, clsEnums.eFFHDataType.PercentRange
                                    'Prozentangaben brauchen statt dem Zahlenwert immer %
                                    .Wert(e.Zeilennummer, "Wert_Grid") = clsGlobalFunctions.NZ(e.Wert("Wert_Grid"), "").ToString.Replace("%", "").Trim

                                Case Else
                                    ' For types that carry a unit and have a non-empty Einheit,
                                    ' every case-sensitive occurrence of the unit text is removed.
                                    ' For example, "250 m" with Einheit "m" becomes "250".
                                    If EinheitZumWert(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0)) AndAlso
                                       clsGlobalFunctions.NZ(e.Wert("Einheit"), "").ToString.Trim <> "" Then
                                        'Strecken und Breiten stets in Meter angeben
                                        'Flächen immer in Quadratmeter angeben
                                        .Wert(e.Zeilennummer, "Wert_Grid") = clsGlobalFunctions.NZ(e.Wert("Wert_Grid"), "").ToString.Replace(clsGlobalFunctions.NZ(e.Wert("Einheit"), "").ToString.Trim, "").Trim

                                    End If
                            End Select
                        End If

                    End If

                    e.Schreibgeschuetzt = IsReadonly

                Case "Bewertung_Text", "Bewertung_Gutachterlich_Text"
                    'Bewertungen über ZellEditor setzen
                    e.Schreibgeschuetzt = (.ZellEditor(e.Zeilennummer, e.Spaltenname) = "")

                Case Else
                    e.Schreibgeschuetzt = True

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Lists the data types whose values are shown with the row's Einheit appended. The percent
    ''' types are handled separately by the callers. Any type not listed, including 0, returns
    ''' False.
    ''' </summary>
    Private Shared Function EinheitZumWert(ByVal DataType As clsEnums.eFFHDataType) As Boolean
        Select Case DataType
            Case clsEnums.eFFHDataType.Meter,
                 clsEnums.eFFHDataType.Quadratmeter,
                 clsEnums.eFFHDataType.Strecke,
                 clsEnums.eFFHDataType.Breite,
                 clsEnums.eFFHDataType.Counted,
                 clsEnums.eFFHDataType.Richtung,
                 clsEnums.eFFHDataType.ShortText,
                 clsEnums.eFFHDataType.Anzahl,
                 clsEnums.eFFHDataType.Hoehe,
                 clsEnums.eFFHDataType.Tiefe,
                 clsEnums.eFFHDataType.Version7,
                 clsEnums.eFFHDataType.Laenge
                Return True
        End Select
        Return False

    End Function

    ''' <summary>
    ''' Only Wert_Grid edits are post-processed. An empty or whitespace-only value is left empty
    ''' rather than receiving a unit.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_BearbeitungBeendet(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Bewertungen.BearbeitungBeendet
        If e.Spaltenname <> "Wert_Grid" Then Exit Sub

        Dim Wert As String

        With DataGrid_Bewertungen

            ' The value is trimmed before the checks, but it is only written back when a unit or
            ' "%" has to be appended.
            Wert = clsGlobalFunctions.NZ(.Wert(e.Zeilennummer, "Wert_Grid"), "").ToString.Trim
            If Wert = "" Then Exit Sub

            Select Case CType(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0), clsEnums.eFFHDataType)
                Case clsEnums.eFFHDataType.Percent,
                     clsEnums.eFFHDataType.Percentage,
                     clsEnums.eFFHDataType.Version5,
                     clsEnums.eFFHDataType.Version6,
                     clsEnums.eFFHDataType.ValuePercent,
                     clsEnums.eFFHDataType.PercentRange
                    'Prozentangaben brauchen statt dem Zahlenwert immer %
                    If Not Wert.EndsWith("%") Then
                        ' For example, "12,5" becomes "12,5 %", while "12,5%" already ends with
                        ' "%" and stays unchanged.
                        .Wert(e.Zeilennummer, "Wert_Grid") = Wert & " %"
                    End If

                Case Else
                    ' Types without a unit keep the value exactly as typed.
                    If Not EinheitZumWert(clsGlobalFunctions.NZ(e.Wert("ID_DataType"), 0)) Then
                        Exit Sub
                    End If

                    Dim Einheit As String = clsGlobalFunctions.NZ(e.Wert("Einheit"), "").ToString.Trim
                    If Einheit = "" Then Exit Sub
                    ' The case-insensitive check keeps a unit from being doubled. For example,
                    ' "250 M" with Einheit "m" stays as it is, while "250" becomes "250 m".
                    If Wert.EndsWith(Einheit, System.StringComparison.OrdinalIgnoreCase) Then Exit Sub

                    'fehlende Einheit ergänzen
                    .Wert(e.Zeilennummer, "Wert_Grid") = Wert & " " & Einheit
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Converts the expert rating letter in the overall grid into its numeric grid value: A gives
    ''' 1, B gives 2 and C gives 3. Any other text, including empty or lowercase letters, gives 0.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_ZelleBearbeitet(ByVal e As NORNERIO.Standard.Controls.DevEx.ZelleBearbeitetEventArgs) Handles DataGrid_Gesamtbewertung.ZelleBearbeitet
        Select Case e.Spaltenname
            Case ("Bewertung_Gutachterlich_Text")
                Select Case clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Text"), "").ToString
                    Case "A"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 1
                    Case "B"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 2
                    Case "C"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 3
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 0
                End Select
                ' Rows are restyled right after the numeric rating changes, so the styling
                ' reflects the new value.
                RefreshRowStyle(True)
                RefreshStatusBar()
        End Select

        ' Runs after an edit in any column of the overall grid, not only the rating column.
        RefreshGesamtbewertungen()
    End Sub

End Class
End Namespace
