' Runs the buttons, grid events and cell painting of the FFH_Bewertungen control. Its assessment
' rows sit in DataGrid_Bewertungen and its overall ratings in DataGrid_Gesamtbewertung.
' CopyBewertungen asks the database which other years hold assessments for the current ID_Art and
' GUID_Ort, lets the user pick one in an input dialog, copies that year's rows into the current
' year _Jahr and reloads. The aggregation button feeds the grid rows into a clsFFHAggregation and
' shows the resulting ratings in a modal form. The other handlers toggle display flags, send
' double-clicks to editors by column name and draw header icons and group markers.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Controls

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The Ort-based delegates hand over a whole clsOrt, while the others identify the site only by
    ''' its GUID_Ort string.
    ''' </summary>
    Public Delegate Sub EditOrtEventHandler(Ort As clsOrt)
    Public Delegate Sub ShowInMapEventHandler(Ort As clsOrt)
    Public Delegate Sub AddFFHBeobachtungEventHandler(GUID_Ort As String, IsNegativnachweis As Boolean, IsNichtKartiert As Boolean)
    Public Delegate Sub AddBeibeobachtungEventHandler(GUID_Ort As String, ID_Kategorie As Integer)
    Public Delegate Sub BewertungenLoadedEventHandler()

    ''' <summary>
    ''' Store(True) runs before any dialog opens. The destination is always _Jahr and the source
    ''' year comes from the dialog. Nothing is copied if the dialog is not confirmed with OK or if
    ''' the user declines to replace existing data.
    ''' </summary>
    Public Sub CopyBewertungen()
        Dim SQL As New Text.StringBuilder
        Dim Exist As New SortedSet(Of Integer)
        Dim ds As DataSet
        Dim Jahr As Integer
        Store(True)
        Dim _Input As New NORNERIO.Standard.Components.Forms.frmInput
        With _Input
            .IsHeaderVisible = True
            .Text = _App.Version.AppTitle
            .HeaderText = "Bewertungsmerkmale übernehmen"
            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            .ClearItems()
        End With
        ' Years are only found through KBS rows of project 1 that are visible and have a 1 in the
        ' flag column of the current Bundesland. That column name is built from
        ' Application.System.Bundesland, so tblFFHKBS needs a Flag_ column for each value it can
        ' take.
        SQL.Append("SELECT DISTINCT tblFFHBewertung.Jahr AS Jahr FROM tblFFHBewertung ")
        SQL.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        SQL.Append("WHERE ")
        SQL.Append("tblFFHKBS.ID_Art=" & ID_Art & " AND tblFFHBewertung.GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True))
        SQL.Append("AND tblFFHKBS.Flag_" & Application.System.Bundesland & "=1 ")
        SQL.Append("AND tblFFHKBS.Flag_Visible=1 AND tblFFHKBS.ID_Projekt=1 ")
        SQL.Append("ORDER BY tblFFHBewertung.Jahr")
        ds = _App.Database.GetDataset(SQL.ToString)
        For Each DR As DataRow In ds.Tables(0).Rows
            ' A NULL year becomes 0. The current year _Jahr is left out, so it can never be
            ' offered as a source. For example, rows 2015, 2018 and 2020 with _Jahr 2020 leave the
            ' set {2015, 2018}.
            Jahr = NZ(DR("Jahr"), 0)
            If Exist.Contains(Jahr) Then
            ElseIf Jahr = _Jahr Then
            Else
                Exist.Add(Jahr)
            End If
        Next

        ' The SortedSet keeps the years unique and ascending, so the dialog lists them oldest
        ' first.
        For Each Jahr In Exist
            _Input.AddItem(Jahr, "aus Jahr " & Jahr & " übernehmen")
        Next

        ' Preselects the last element of the ascending set, which is the most recent other year
        ' (2018 in the example above).
        _Input.Value = Exist(Exist.Count - 1)

        If _Input.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then _Input.Dispose() : Exit Sub
        ' From here on, Jahr holds the chosen source year and _Jahr stays the destination.
        Jahr = CInt(_Input.Value)
        _Input.Dispose()

        ' The existence check uses the destination year, so the replace question only appears when
        ' the copy would overwrite rows already stored for _Jahr.
        If Functions.Exist_tblFFHBewertung(_App, ID_Art, GUID_Ort, _Jahr) Then
            If MessageBox.Show("Für das angegebene Jahr sind bereits Daten in der Datenbank enthalten." & vbNewLine & vbNewLine & "Möchten Sie diese Daten wirklich ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        End If

        ' Copy_tblFFHBewertungen returns the number of copied rating features. The count then
        ' picks the none, singular or plural message below.
        Dim Count_Changes As Integer = _App.NetObjects.Functions.Copy_tblFFHBewertungen(_App, ID_Art, GUID_Ort, Jahr, _Jahr)
        ReloadData()

        Select Case Count_Changes
            Case 0
                MessageBox.Show("Es konnte kein Bewertungsmerkmal übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 1
                MessageBox.Show("Es wurde 1 Bewertungsmerkmal übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("Es wurden " & Count_Changes & " Bewertungsmerkmale übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

    End Sub

    ''' <summary>
    ''' The padding is changed and then set back, so the panel ends at zero padding. The change in
    ''' between makes WinForms lay the panel out again on every resize of the control.
    ''' </summary>
    Private Sub FFH_Bewertungen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        SplitterGrid.Panel1.Padding = New Padding(0, 0, 1, 0)
        SplitterGrid.Panel1.Padding = New Padding(0, 0, 0, 0)

    End Sub


    ''' <summary>
    ''' Collects every grid row into a clsFFHAggregation. Cells are read with NZ, so an empty
    ''' numeric cell counts as 0.
    ''' </summary>
    Private Sub cmdAggregationBundesland_Click(sender As System.Object, e As System.EventArgs) Handles cmdAggregationBundesland.Click
        Dim _Form As New frmFFHAggregation
        Dim Aggregation As New clsFFHAggregation
        Dim ID_KBS As Integer
        Dim ID_RequiredGroup As Integer
        Dim ID_DataType As Integer
        Dim ID_Mapping As Integer
        Dim Bewertung As Integer
        Dim Bewertung_Gutachterlich As Integer
        Dim IDs_Required As String = ""

        For Each CRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            ID_DataType = NZ(CRow.Cells("ID_DataType").Value, 0)
            ID_KBS = NZ(CRow.Cells("ID_KBS").Value, 0)
            ID_RequiredGroup = NZ(CRow.Cells("ID_KBSGruppe").Value, 0)
            ID_Mapping = NZ(CRow.Cells("ID_Mapping").Value, 0)
            Bewertung = NZ(CRow.Cells("Bewertung_Grid").Value, 0)
            Bewertung_Gutachterlich = NZ(CRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)

            ' An empty IDs_Required falls back to the row's own ID_KBS. For example, a row with
            ' ID_KBS 42 and no requirements is passed on with "42".
            IDs_Required = NZ(CRow.Cells("IDs_Required").Value, "")
            If IDs_Required.Trim = "" Then IDs_Required = ID_KBS.ToString.Trim

            ' Rows with ID_DataType 6 through 21 are skipped before any aggregation.
            Select Case ID_DataType
                Case 6 To 21 : Continue For
            End Select

            ' Each case calls GetIDKBS and the cases are tested in order. The three
            ' overall-assessment rows also store their expert rating in the matching
            ' Gutachterlich_ property and still go on to AddBewertung. Only the overall-year row
            ' is skipped entirely.
            Select Case ID_KBS
                Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population) : Aggregation.Gutachterlich_Pop = Bewertung_Gutachterlich
                Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat) : Aggregation.Gutachterlich_Hab = Bewertung_Gutachterlich
                Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) : Aggregation.Gutachterlich_Beein = Bewertung_Gutachterlich
                Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr) : Continue For
            End Select

            Aggregation.AddBewertung(IDs_Required, ID_RequiredGroup, ID_DataType, Bewertung, Bewertung_Gutachterlich)
        Next

        ' The form receives the four aggregated values and refreshes its grid before it is shown
        ' modally.
        With _Form
            .Application = _App
            .Caption = "Aggregierte Gesamtbewertungen (alle Merkmale)"
            .Bewertung_Population = Aggregation.BewertungPopulation
            .Bewertung_Habitatqualitaet = Aggregation.BewertungHabitat
            .Bewertung_Beeintraechtigung = Aggregation.BewertungBeeintraechtigung
            .Bewertung_Gesamtbewertung = Aggregation.BewertungGesamt
            .RefreshGrid()
            .ShowDialog()
        End With

    End Sub

    Private Sub DataGrid_Bewertungen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid_Bewertungen.MouseDown
        ' Each mouse press creates a new clsControls helper and passes it the grid and the mouse
        ' arguments. The overall-rating grid uses the same handling.
        Dim Controls As New clsControls
        Controls.SetMouseButtonSelection(sender, e)
    End Sub

    Private Sub cmdZusatzinfos_Click(sender As System.Object, e As System.EventArgs) Handles cmdZusatzinfos.Click
        ' Each click inverts the flag, so repeated clicks alternate between the two states of the
        ' display option.
        IsShowZusatzinfos = Not IsShowZusatzinfos
    End Sub

    Private Sub cmdGesamtbewertungen_Click(sender As System.Object, e As System.EventArgs) Handles cmdGesamtbewertungen.Click
        IsShowGesamtbewertungen = Not IsShowGesamtbewertungen
    End Sub

    Private Sub cmdParameterInfos_Click(sender As System.Object, e As System.EventArgs) Handles cmdParameterInfos.Click
        IsShowParameterInfos = Not IsShowParameterInfos
    End Sub

    Private Sub cmdEmptyData_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmptyData.Click
        IsShowEmptyParameters = Not IsShowEmptyParameters
    End Sub


    Private Sub cmdShowPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowPDF.Click
        ShowFFHPDF()
    End Sub

    Private Sub cmdOtherData_Click(sender As System.Object, e As System.EventArgs) Handles cmdOtherData.Click
        Me.ShowOtherData()
    End Sub

    Private Sub DataGrid_Bewertungen_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Bewertungen.CellDoubleClick
        ' RowIndex -1 is the column header row, so double-clicks there are ignored.
        Select Case e.RowIndex
            Case Is < 0 : Exit Sub
        End Select

        ' Column names are trimmed and lower-cased on both sides, so the match ignores case. A
        ' double-click in any other column shows the parameter information for that row.
        Select Case DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
            Case "Img_Gutachterlich_Begruendung".ToLower : EditGutachterlichBegruendung(DataGrid_Bewertungen.Rows(e.RowIndex))
            Case "Img_Bemerkung".ToLower : EditBemerkung(DataGrid_Bewertungen.Rows(e.RowIndex))
            Case Else : ShowParameterBewertungsInfo(DataGrid_Bewertungen.Rows(e.RowIndex))
        End Select
    End Sub

    Private Sub DataGrid_Gesamtbewertung_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Gesamtbewertung.CellDoubleClick
        Select Case e.RowIndex
            Case Is < 0 : Exit Sub
        End Select

        EditGutachterlichBegruendungGesamtbewertung(DataGrid_Gesamtbewertung.Rows(e.RowIndex))
    End Sub


    Private Sub DataGrid_Bewertungen_CellPainting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGrid_Bewertungen.CellPainting
        Select Case e.RowIndex
            ' In header cells of the image columns, background and border are painted (no caption)
            ' and an icon is drawn 12 px right and 4 px down. Handled = True stops the grid from painting the
            ' header text over it.
            Case -1
                Select Case DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
                    Case "Img_Gutachterlich_Begruendung".ToLower
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                        DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.speech_add), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True
                    Case "Img_Bemerkung".ToLower
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                        DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.comments), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True

                End Select
            Case Else
                ' In data rows, only the Img_Bundesland column is custom painted, and only when
                ' ID_RequiredGroup is above 0. The whole cell is drawn first, then a 3 px vertical
                ' line along its left edge. A null or 0 group keeps default painting because
                ' Handled stays False.
                Select Case DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
                    Case "Img_Bundesland".ToLower
                        If NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0) > 0 Then
                            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                            ' The line is grey 160 when IsNumberGerade holds for the group id and
                            ' the darker grey 110 otherwise, so groups differ in shade by that
                            ' test.
                            If IsNumberGerade(NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0)) Then
                                Using P As New Pen(Color.FromArgb(160, 160, 160), 3)
                                    e.Graphics.DrawLine(P, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                                End Using
                            Else
                                Using P As New Pen(Color.FromArgb(110, 110, 110), 3)
                                    e.Graphics.DrawLine(P, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                                End Using
                            End If
                            e.Handled = True
                        End If
                End Select


        End Select
    End Sub

    Private Sub DataGrid_Gesamtbewertung_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid_Gesamtbewertung.CellPainting
        Select Case e.RowIndex
            ' Only the Img_Gutachterlich_Begruendung header gets an icon here, drawn at the same
            ' offsets as in the assessment grid. All other cells paint normally.
            Case -1
                Select Case DataGrid_Gesamtbewertung.Columns(e.ColumnIndex).Name.Trim.ToLower
                    Case "Img_Gutachterlich_Begruendung".ToLower
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                        DataGrid_Gesamtbewertung.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.speech_add), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True


                End Select
        End Select
    End Sub

    Private Sub DataGrid_Gesamtbewertung_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid_Gesamtbewertung.MouseDown
        Dim Controls As New clsControls
        Controls.SetMouseButtonSelection(sender, e)
    End Sub

    Private Sub cmdHasErrors_Click(sender As Object, e As EventArgs) Handles cmdHasErrorsOrt.Click
        ' Nothing is shown when the button is hidden or its ToolTipTitle is blank. Otherwise the
        ' trimmed title text becomes the error message.
        If Not cmdHasErrorsOrt.Visible Then Exit Sub
        If cmdHasErrorsOrt.ToolTipTitle.Trim = "" Then Exit Sub
        _App.ShowMsgBox_Error(cmdHasErrorsOrt.ToolTipTitle.Trim)

    End Sub

    Private Sub cmdHasErrorsBewertungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHasErrorsBewertungen.Click
        If Not cmdHasErrorsBewertungen.Visible Then Exit Sub
        ' The error text for the assessments is kept in the button's Tag rather than its tooltip,
        ' and Trim is called on it late-bound.
        If cmdHasErrorsBewertungen.Tag.Trim = "" Then Exit Sub
        _App.ShowMsgBox_Error(cmdHasErrorsBewertungen.Tag.Trim)

    End Sub

#Region "   Form Sonderbögen"

    Private Sub _FormInfo_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _FormInfo.Closed
        ' After the info form closes, it is disposed and the field is cleared. Assigning Nothing
        ' to the WithEvents field also detaches this handler, and the Nothing check keeps a second
        ' call from disposing again.
        If _FormInfo IsNot Nothing Then
            _FormInfo.Dispose()
            _FormInfo = Nothing
        End If
    End Sub

#End Region

End Class
