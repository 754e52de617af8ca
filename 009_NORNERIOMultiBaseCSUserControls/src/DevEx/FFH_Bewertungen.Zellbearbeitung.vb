' Controls cell editing on two grids of an FFH assessment control: the per-criterion grid
' DataGrid_Bewertungen and the overall grid DataGrid_Gesamtbewertung. It also opens a PDF summary.
' Whether a cell can be edited depends on CanEdit, the column, the row's ID_DataType, the cell's
' editor setting and a user right. IstZelleBearbeitbar repeats the rules of
' DataGrid_Bewertungen_BearbeitungBeginnt for the grid's ZelleAnlaufbarGesucht query. For values
' shown with a percent sign or unit, the suffix is stripped when editing starts and appended again
' when it ends; EinheitZumWert selects the unit types. After an overall-grid edit the letter grade
' is turned into a number, and row styles, status bar and totals are refreshed.
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Deklarationen"
#End Region

    ''' <summary>
    ''' Builds an FFH summary PDF for the current species, year and location and shows it in a
    ''' non-modal viewer owned by the main window. It does nothing if any of the three keys is zero
    ''' or an empty GUID, and it shows a warning instead when no document comes back.
    ''' </summary>
    Public Sub ShowFFHPDF()
        If ID_Art = 0 Then Exit Sub
        If Jahr = 0 Then Exit Sub
        If GUID_Empty(GUID_Ort_UG) Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim PDF As MemoryStream = (New BaseClasses.clsFFHSummaryPDF() With {.Application = Application, _
                                               .ID_Art = ID_Art, _
                                               .Jahr = Jahr, _
                                               .GUID_Ort = GUID_Ort_UG}).GetPDFDocumentEx()
        ' The wait cursor has to be reset before the message, because Exit Sub skips the reset at
        ' the end of the method.
        If PDF Is Nothing Then
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Zusammenfassung nicht erstellt", "Die Zusammenfassung konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        With New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle) With {.Text = "Zusammenfassung", _
                                                                            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.PDF), _
                                                                            .ShowIcon = True, _
                                                                            .ShowInTaskbar = False, _
                                                                            .Owner = CType(Application.System.MainWindow, Form)}
            ' Show does not block, so the viewer stays open after this method returns; it is shown
            ' first and then given the stream.
            .Show()
            .LoadDocument(PDF)
            Cursor.Current = Cursors.Default
        End With
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Restyles every row of one grid, the per-criterion grid when Gesamtbewertungen is False and
    ''' otherwise the overall grid, then refreshes the status bar.
    ''' </summary>
    Private Sub RefreshRowStyle(ByVal Gesamtbewertungen As Boolean)
        If Not Gesamtbewertungen Then
            ' Two passes are made: the first styles rows without a list of filled KBS IDs, then
            ' GetFilledIDKBS reads the row status, and the second pass restyles every row with
            ' that list.
            For iZeile As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, DataGrid_Bewertungen, iZeile, Nothing, True)
            Next
            Dim FilledIDKBS As List(Of Integer) = GetFilledIDKBS()
            For iZeile As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, DataGrid_Bewertungen, iZeile, FilledIDKBS, True)
            Next
        Else
            Dim FilledIDKBS As List(Of Integer) = New List(Of Integer)
            ' The overall grid gets a single pass with no filled list.
            For iZeile As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, DataGrid_Gesamtbewertung, iZeile, Nothing, True)
            Next
        End If
        RefreshStatusBar()
    End Sub
    ''' <summary>
    ''' Assigns the FFH image list to the three image columns and header icons to the justification
    ''' and remark columns of whichever grid is passed in.
    ''' </summary>
    Private Sub SymboleSetzen(ByVal Gitter As GridEx)
        Gitter.SpalteBildliste("Img_Status") = BaseClasses.clsFunctions.FFHBilder()
        Gitter.SpalteBildliste("Img_Gutachterlich_Begruendung") = BaseClasses.clsFunctions.FFHBilder()
        Gitter.SpalteBildliste("Img_Bemerkung") = BaseClasses.clsFunctions.FFHBilder()
        Gitter.SpalteKopfbild("Img_Gutachterlich_Begruendung") = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zusammenfassung)
        Gitter.SpalteKopfbild("Img_Bemerkung") = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Bemerkung)
    End Sub
    ''' <summary>
    ''' Returns the ID_KBS of each per-criterion row whose status counts as filled. Rows with a null
    ''' or zero ID_KBS are skipped, and an ID is added once per matching row, so shared IDs repeat.
    ''' Example: rows with IDs 5 (filled), 0 and 7 (not filled) give {5}.
    ''' </summary>
    Private Function GetFilledIDKBS() As List(Of Integer)
        Dim list As List(Of Integer) = New List(Of Integer)
        For iZeile As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            Dim ID_KBS As Integer = CInt(NZ(DataGrid_Bewertungen.Wert(iZeile, "ID_KBS"), 0))
            If ID_KBS = 0 Then Continue For
            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(DataGrid_Bewertungen.Zeile(iZeile).Row) Then
                list.Add(ID_KBS)
            End If
        Next
        Return list
    End Function
    ''' <summary>
    ''' In the overall grid only Bewertung_Gutachterlich_Text can be edited, and only when CanEdit
    ''' is set and that cell has a non-empty editor setting; every other cell is read-only.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_BearbeitungBeginnt(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Gesamtbewertung.BearbeitungBeginnt
        If Not CanEdit Then
            e.Schreibgeschuetzt = True
        Else
            Select Case e.Spaltenname
                Case "Bewertung_Gutachterlich_Text"
                    e.Schreibgeschuetzt = DataGrid_Gesamtbewertung.ZellEditor(e.Zeilennummer, "Bewertung_Gutachterlich_Text") = ""
                Case Else
                    e.Schreibgeschuetzt = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Both methods have to be changed together, or navigation and editing will disagree.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_ZelleAnlaufbarGesucht(e As ZellEditorEventArgs) Handles DataGrid_Bewertungen.ZelleAnlaufbarGesucht
        e.Schreibgeschuetzt = Not IstZelleBearbeitbar(e)
    End Sub
    Private Function IstZelleBearbeitbar(e As ZellEditorEventArgs) As Boolean
        With DataGrid_Bewertungen
            If Not CanEdit Then Return False
            ' Rows without a data type, null or 0, are never editable.
            If CInt(NZ(e.Wert("ID_DataType"), 0)) = 0 Then Return False
            Select Case e.Spaltenname
                Case "Wert_Grid"
                    Dim DT As eFFHDataType = CInt(NZ(e.Wert("ID_DataType"), 0))
                    Select Case DT
                        Case = eFFHDataType.Laenge, eFFHDataType.Flaeche, eFFHDataType.Naturraum
                            ' The user-right check applies only to cells with no editor or a text
                            ' editor (setting starting with "Text|"). When the database already
                            ' holds a grade above 0 but both the stored and the grid value are
                            ' blank, only users with AllowEditFFHOrte may edit. Example:
                            ' Bewertung_DB 2, Wert_DB and Wert_Grid empty and the right missing
                            ' gives False.
                            If .ZellEditor(e.Zeilennummer, "Wert_Grid") = "" OrElse .ZellEditor(e.Zeilennummer, "Wert_Grid").StartsWith("Text|") Then
                                If CInt(NZ(e.Wert("Bewertung_DB"), 0)) > 0 AndAlso NZ(e.Wert("Wert_DB"), "").ToString().Trim() = "" AndAlso NZ(e.Wert("Wert_Grid"), "").ToString().Trim() = "" Then
                                    If Not _App.UserRights.AllowEditFFHOrte Then
                                        Return False
                                    End If
                                End If
                            End If
                        ' Wertung values are never editable.
                        Case eFFHDataType.Wertung
                            Return False
                        Case Else

                    End Select
                    ' Reached by every data type except Wertung, including Laenge, Flaeche and
                    ' Naturraum rows that passed the check above.
                    Return True
                Case "Bewertung_Text", "Bewertung_Gutachterlich_Text"
                    ' Text columns are editable only if the row has an editor setting for that
                    ' column.
                    Return .ZellEditor(e.Zeilennummer, e.Spaltenname) <> ""
                Case Else
                    Return False
            End Select
        End With
    End Function
    ''' <summary>
    ''' Makes the same decision as IstZelleBearbeitbar, but readonly starts True and is cleared only
    ''' for Wert_Grid. If the cell stays editable, the value loses its percent sign or unit first,
    ''' so the editor shows the bare number.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_BearbeitungBeginnt(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Bewertungen.BearbeitungBeginnt
        Dim [readonly] As Boolean = True
        With DataGrid_Bewertungen
            If Not CanEdit Then
                e.Schreibgeschuetzt = True
            Else
                If CInt(NZ(e.Wert("ID_DataType"), 0)) = 0 Then
                    e.Schreibgeschuetzt = True
                Else
                    Select Case e.Spaltenname
                        Case "Wert_Grid"
                            [readonly] = False
                            ' Wertung is let in regardless of its editor so the inner Select can
                            ' make it read-only. Other editor types stay editable without any
                            ' stripping.
                            If .ZellEditor(e.Zeilennummer, "Wert_Grid") = "" OrElse .ZellEditor(e.Zeilennummer, "Wert_Grid").StartsWith("Text|") OrElse CInt(NZ(e.Wert("ID_DataType"), 0)) = eFFHDataType.Wertung Then
                                Dim DT As eFFHDataType = CInt(NZ(e.Wert("ID_DataType"), 0))
                                Select Case DT
                                    Case = eFFHDataType.Laenge, eFFHDataType.Flaeche, eFFHDataType.Naturraum
                                        If CInt(NZ(e.Wert("Bewertung_DB"), 0)) > 0 AndAlso NZ(e.Wert("Wert_DB"), "").ToString().Trim() = "" AndAlso NZ(e.Wert("Wert_Grid"), "").ToString().Trim() = "" Then
                                            If Not _App.UserRights.AllowEditFFHOrte Then
                                                [readonly] = True
                                            End If
                                        End If
                                    Case eFFHDataType.Wertung
                                        [readonly] = True
                                    Case Else
                                End Select
                                If Not [readonly] Then
                                    Select Case CInt(NZ(e.Wert("ID_DataType"), 0))
                                        Case eFFHDataType.Naturraum, eFFHDataType.Schadstufe, eFFHDataType.Populationsklasse, eFFHDataType.Zaehlung, eFFHDataType.Wiedervorkommen, eFFHDataType.Nahrungsgrundlage
                                            ' Percent types: every % is removed and the rest
                                            ' trimmed, so "40 %" becomes "40".
                                            .Wert(e.Zeilennummer, "Wert_Grid") = NZ(e.Wert("Wert_Grid"), "").ToString().Replace("%", "").Trim()
                                        Case Else
                                            If EinheitZumWert(CInt(NZ(e.Wert("ID_DataType"), 0))) Then
                                                ' The blank check is needed because String.Replace
                                                ' rejects an empty search string.
                                                If NZ(e.Wert("Einheit"), "").ToString().Trim() <> "" Then
                                                    ' The Einheit text is removed wherever it occurs,
                                                    ' matching case, so "12,5 ha" with Einheit "ha"
                                                    ' becomes "12,5".
                                                    .Wert(e.Zeilennummer, "Wert_Grid") = NZ(e.Wert("Wert_Grid"), "").ToString().Replace(NZ(e.Wert("Einheit"), "").ToString().Trim(), "").Trim()
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                            e.Schreibgeschuetzt = [readonly]
                        Case "Bewertung_Text", "Bewertung_Gutachterlich_Text"
                            e.Schreibgeschuetzt = .ZellEditor(e.Zeilennummer, e.Spaltenname) = ""
                        Case Else
                            e.Schreibgeschuetzt = True
                    End Select
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' True for the data types whose value carries a unit from the Einheit column. Naturraum and
    ''' the other percent types are not listed here and are handled by their own Case.
    ''' </summary>
    Private Shared Function EinheitZumWert(ByVal DataType As eFFHDataType) As Boolean
        Select Case DataType
            Case = eFFHDataType.Laenge, eFFHDataType.Flaeche, eFFHDataType.Entfernung, eFFHDataType.OffeneFlaeche, eFFHDataType.Hoehe, eFFHDataType.Breite, eFFHDataType.Tiefe, eFFHDataType.Umfang, eFFHDataType.Wassertiefe, eFFHDataType.Volumen, eFFHDataType.Dauer, eFFHDataType.Hoehenlage
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Reverses the stripping after a Wert_Grid edit by appending the suffix again after one space;
    ''' an empty value stays empty.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_BearbeitungBeendet(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGrid_Bewertungen.BearbeitungBeendet
        If e.Spaltenname <> "Wert_Grid" Then Exit Sub
        With DataGrid_Bewertungen
            Dim Wert As String = NZ(.Wert(e.Zeilennummer, "Wert_Grid"), "").ToString().Trim()
            If Wert = "" Then Exit Sub
            Select Case CInt(NZ(e.Wert("ID_DataType"), 0))
                Case eFFHDataType.Naturraum, eFFHDataType.Schadstufe, eFFHDataType.Populationsklasse, eFFHDataType.Zaehlung, eFFHDataType.Wiedervorkommen, eFFHDataType.Nahrungsgrundlage
                    ' "40" becomes "40 %", and a value already ending in % is left unchanged.
                    If Not Wert.EndsWith("%") Then
                        .Wert(e.Zeilennummer, "Wert_Grid") = Wert & " " & "%"
                    End If
                Case Else
                    If EinheitZumWert(CInt(NZ(e.Wert("ID_DataType"), 0))) Then
                        Dim Einheit As String = NZ(e.Wert("Einheit"), "").ToString().Trim()
                        If Einheit = "" Then Exit Sub
                        ' This check ignores case, so "12,5 HA" with Einheit "ha" is not given a
                        ' second unit.
                        If Wert.EndsWith(Einheit, StringComparison.OrdinalIgnoreCase) Then Exit Sub
                        .Wert(e.Zeilennummer, "Wert_Grid") = Wert & " " & Einheit
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' After an edit of the expert grade text, stores its number in Bewertung_Gutachterlich_Grid:
    ''' A=1, B=2, C=3, and any other text, including empty, gives 0. The overall totals are
    ''' recomputed after an edit in any column.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_ZelleBearbeitet(e As ZelleBearbeitetEventArgs) Handles DataGrid_Gesamtbewertung.ZelleBearbeitet
        Select Case e.Spaltenname
            Case "Bewertung_Gutachterlich_Text"
                Select Case CStr(NZ(DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Text"), ""))
                    Case "A"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 1
                    Case "B"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 2
                    Case "C"
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 3
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 0
                End Select
                ' RefreshRowStyle(True) restyles the overall grid and already refreshes the status
                ' bar, which is refreshed once more on the next line.
                RefreshRowStyle(True)
                RefreshStatusBar()
        End Select
        RefreshGesamtbewertungen()
    End Sub
End Class
End Namespace
