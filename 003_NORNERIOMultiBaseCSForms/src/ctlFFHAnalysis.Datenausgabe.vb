' Builds three grid reports for the selected species and study area: the raw observations, the
' assessments per criterion, and a data-completeness check per place. Each public routine follows
' the same path. It returns early on the busy flag `_DoWork`, a missing OLE DB connection or
' missing input, then calls `Analysis_Start`, hides the Sankey diagram and shows the grid. It then
' fills a result table, binds it inside `BeginUpdate`/`EndUpdate` and finishes with
' `Analysis_Stop`. `_IsFirstLoad` is shared, so the one-time master-data binding runs only for
' whichever report runs first. The long routines step the progress bar, pump messages and poll
' `CancelRequested`.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components

Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

#Region " Private vars "

#End Region

#Region " Methods "

#Region "Analysen"

#Region "Datenausgabe"

    ''' <summary>
    ''' Loads the observation rows for `Jahr` and the selected place into the grid, optionally
    ''' including every child place. The query result is bound unchanged, without building a table
    ''' of its own.
    ''' </summary>
    Public Sub DoTool_Datenausgabe_Beobachtungen()

        Dim Art As BaseClasses.clsArt
        Dim Beob As BaseClasses.clsBeobachtungen = Nothing
        Dim ds As DataSet = Nothing
        Dim FormattedGUIDs As String = ""
        Dim allChildOrte As String = ""

        ' Returns silently while another analysis runs; only `DoTool_Datenqualitaet` tells the
        ' user about this.
        If _DoWork = True Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Comparing with `Nothing` treats the type's default value as "no species selected".
        If ID_Art = Nothing Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If GUID_Ort.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' There is no early exit after this point, so the routine always reaches the closing
        ' `Analysis_Stop`.
        Analysis_Start()

        ' The Sankey diagram and the grid are toggled as alternatives; these reports always show
        ' the grid.
        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        Art = New BaseClasses.clsArt(_App, ID_Art)

        ' With part places on, the IN list holds the selected GUID first, followed by all child
        ' GUIDs, formatted the same way with comma separators.
        If IsUsePartPlaces Then

            allChildOrte = _App.NetObjects.Functions.GetAllChildOrte(GUID_Ort, _App, False, False)

            ' When no children are returned, only the selected GUID is used, which avoids a
            ' trailing comma that would break the IN list.
            If allChildOrte.Trim <> "" Then
                FormattedGUIDs = clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(allChildOrte, _App.Database.OLEDBConnection, ",", True)
            Else
                FormattedGUIDs = clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
            End If
        Else
            FormattedGUIDs = clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        'Get observations
        Beob = New BaseClasses.clsBeobachtungen(_App)

        With Beob
            .DatasetTyp = BaseClasses.clsBeobachtungen.eDatasetTyp.tblDatenFFHAnalysisBeobachtungen
            ' The filter is plain string concatenation. For `Jahr` 2020 it becomes
            ' `tblDaten.Jahr=2020 AND tblDaten.GUID_Ort IN (<formatted GUIDs>)`. It restricts by
            ' year and place only.
            .WhereClause = "tblDaten.Jahr=" & Jahr & " AND tblDaten.GUID_Ort IN (" & FormattedGUIDs & ")"
            ' The dataset type and where clause must be set before `Dataset` is read, because
            ' reading it is what yields the filtered rows.
            ds = .Dataset
        End With

        ' Painting is suspended from here until `EndUpdate(True)`, so restyling and rebinding
        ' happen in one refresh.
        Me.GridControl.BeginUpdate()

        ' On the first report run of this control, the grid is bound once to the master-data table
        ' of type FFHKBS and immediately unbound. The flag is then cleared, so every later run of
        ' any of the three reports skips this step.
        If _IsFirstLoad = True Then

            Dim MasterDataGroupings As New BaseClasses.clsMasterData(_App, BaseClasses.clsEnums.eMasterData.FFHKBS)
            Me.GridControl.DataSource = MasterDataGroupings.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing

            _IsFirstLoad = False
        End If

        ' The grid style is applied before the new source is bound, in the same order as in the
        ' other two reports.
        SetGridStyle()

        ' Only the first table of the returned dataset is shown.
        Me.GridControl.SetDataSource(ds.Tables(0), False, True)

        Me.GridControl.EndUpdate(True)

        Me.GridControl.Refresh()

        Analysis_Stop()

    End Sub

    ''' <summary>
    ''' Builds a six-column text table for one place and year. It has one row per assessment item,
    ''' followed by four overall-assessment rows, and is bound to the grid.
    ''' </summary>
    Public Sub DoTool_Datenausgabe_Bewertungen()

        Dim Art As BaseClasses.clsArt
        Dim Ort As BaseClasses.clsFFHMonitoringOrt
        Dim Ausgabetabelle As DataTable
        Dim Column As DataColumn
        Dim Row As DataRow
        Dim ChildOrte As BaseClasses.clsFFHMonitoringOrte = Nothing
        Dim FFHKBSItems As BaseClasses.clsFFHKBSItems
        ' This local `Jahr` shadows the property and holds its text for the output cells.
        ' `Me.Jahr` is still what gets passed to `FFHKBSItems` and `Standardbewertung`.
        Dim Jahr As String

        If _DoWork = True Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If ID_Art = Nothing Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If GUID_Ort.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Unlike the observation export, this report requires a year because all assessments are
        ' looked up per year.
        If Me.Jahr = Nothing Then
            MessageBox.Show("Bitte geben Sie ein Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Jahr = Me.Jahr

        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        'Init
        Art = New BaseClasses.clsArt(_App, ID_Art)

        'Tabelle definieren
        Ausgabetabelle = New DataTable
        ' All columns are typed `String`, so rating texts, value texts and the year fit the same
        ' columns.
        Column = New DataColumn("Artbezeichnung")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Jahr")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Name Untersuchungsgebiet")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Bewertungsmerkmal")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Bewertung")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Wert")
        Column.DataType = System.Type.GetType("System.String")
        Ausgabetabelle.Columns.Add(Column)

        ' The place object is built from the species, `Mode` and the selected GUID; every output
        ' row takes its display name from `Ort.Ort.Ortsbezeichnung`.
        Ort = New BaseClasses.clsFFHMonitoringOrt(_App, ID_Art, Mode, GUID_Ort)

        'Tochter-Orte bestimmen
        If IsUsePartPlaces = True Then
            ChildOrte = Ort.ChildOrte
        End If

        ' The rows of the first table returned for this year drive the loop below.
        FFHKBSItems = Ort.FFHKBSItems(Me.Jahr)

        With Me.ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' There is one step per item plus four for the overall rows. With 12 items the maximum
            ' is 16, reached after the last overall step.
            .Maximum = FFHKBSItems.Dataset.Tables(0).Rows.Count + 4
        End With

        'Bewertungen speichern
        For Each rowItem As DataRow In FFHKBSItems.Dataset.Tables(0).Rows

            ' Cancelling stops before the next item, and the grid keeps whatever it showed before
            ' this run.
            If Me.CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If

            Me.ProgressBar.PerformStep()
            Me.ProgressBar.Refresh()
            ' Processing pending window messages keeps the bar painted and lets `CancelRequested`
            ' change between items.
            System.Windows.Forms.Application.DoEvents()

            ' Nulls count as 0. If both ratings are 0, the row reads "- keine Angabe -" with an
            ' empty value. If the expert rating is 0 or equals the computed one, the computed text
            ' is shown. Otherwise the computed text is followed by the expert text in parentheses.
            ' For example, `Bewertung` 0 with `Bewertung_Gutachterlich` 2 falls into that last
            ' case.
            If clsGlobalFunctions.NZ(rowItem("Bewertung"), 0) = 0 AndAlso clsGlobalFunctions.NZ(rowItem("Bewertung_Gutachterlich"), 0) = 0 Then

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(rowItem("Kriterium"), "")
                    .Item("Bewertung") = "- keine Angabe -"
                    .Item("Wert") = ""
                End With

            ElseIf clsGlobalFunctions.NZ(rowItem("Bewertung_Gutachterlich"), 0) = 0 OrElse clsGlobalFunctions.NZ(rowItem("Bewertung_Gutachterlich"), 0) = clsGlobalFunctions.NZ(rowItem("Bewertung"), 0) Then

                Row = Ausgabetabelle.Rows.Add()
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(rowItem("Kriterium"), "")
                    .Item("Bewertung") = clsGlobalFunctions.NZ(rowItem("Bewertung_Text"), "")
                    .Item("Wert") = clsGlobalFunctions.NZ(rowItem("Wert_Text"), "")
                End With
            Else

                ' This branch is reached when the expert rating is set and differs from the
                ' computed one. It yields `<Bewertung_Text> (<Bewertung_Gutachterlich_Text>)`.
                Row = Ausgabetabelle.Rows.Add()
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(rowItem("Kriterium"), "")
                    .Item("Bewertung") = clsGlobalFunctions.NZ(rowItem("Bewertung_Text"), "") & " (" & clsGlobalFunctions.NZ(rowItem("Bewertung_Gutachterlich_Text"), "") & ")"
                    .Item("Wert") = clsGlobalFunctions.NZ(rowItem("Wert_Text"), "")
                End With

            End If

        Next

        'Gesamtbewertung
        Me.ProgressBar.PerformStep()
        Me.ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' The four closing rows take their text from `Standardbewertung` for one group each and
        ' leave `Wert` empty. Each is preceded by one progress step, which matches the +4 in the
        ' maximum.
        Row = Ausgabetabelle.Rows.Add()
        With Row
            .Item("Artbezeichnung") = Art.DisplayText
            .Item("Jahr") = Jahr
            .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Zustand der Population"
            .Item("Bewertung") = Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Text
            .Item("Wert") = ""
        End With

        Me.ProgressBar.PerformStep()
        Me.ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        Row = Ausgabetabelle.Rows.Add()
        With Row
            .Item("Artbezeichnung") = Art.DisplayText
            .Item("Jahr") = Jahr
            .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Zustand der Habitatqualität"
            .Item("Bewertung") = Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Text
            .Item("Wert") = ""
        End With

        Me.ProgressBar.PerformStep()
        Me.ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        Row = Ausgabetabelle.Rows.Add()

        With Row
            .Item("Artbezeichnung") = Art.DisplayText
            .Item("Jahr") = Jahr
            .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
            .Item("Bewertungsmerkmal") = "Gesamtbewertung Beeinträchtigungen"
            .Item("Bewertung") = Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
            .Item("Wert") = ""
        End With

        Me.ProgressBar.PerformStep()
        Me.ProgressBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        Row = Ausgabetabelle.Rows.Add()

        With Row
            .Item("Artbezeichnung") = Art.DisplayText
            .Item("Jahr") = Jahr
            .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
            ' The label carries the year, e.g. "Gesamtbewertung 2021".
            .Item("Bewertungsmerkmal") = "Gesamtbewertung " & Me.Jahr
            .Item("Bewertung") = Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Text
            .Item("Wert") = ""
        End With

        ' Same binding sequence as the observation export, including the shared first-load step.
        Me.GridControl.BeginUpdate()

        If _IsFirstLoad = True Then

            Dim MasterDataGroupings As New BaseClasses.clsMasterData(_App, BaseClasses.clsEnums.eMasterData.FFHKBS)
            Me.GridControl.DataSource = MasterDataGroupings.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing

            _IsFirstLoad = False
        End If

        SetGridStyle()

        Me.GridControl.SetDataSource(Ausgabetabelle, False, True)

        Me.GridControl.EndUpdate(True)

        Me.GridControl.Refresh()

        Analysis_Stop()

    End Sub

    ''' <summary>
    ''' Widens the last visible grid column so the columns fill the grid width.
    ''' `_IsExpandingLastColumn` prevents a nested call from doing the work twice, and it is reset
    ''' at the end whatever path was taken.
    ''' </summary>
    Private Sub ExpandLastColumn()

        If _IsExpandingLastColumn = False Then
            _IsExpandingLastColumn = True

            Dim AvailableWidth As Integer = Me.GridControl.Width

            ' Sums the model widths of columns 0 through the visible count minus one.
            Dim TotalWidth As Integer = Me.GridControl.TableModel.ColWidths.GetTotal(0, Me.GridControl.TableDescriptor.VisibleColumns.Count - 1)

            ' Only acts when the columns are narrower than the grid. For a width of 800 and a
            ' total of 600, the last column's width is set to 800 - 600 - 26 = 174.
            If TotalWidth < AvailableWidth Then

                ' With no visible columns there is no last column to resize.
                If Me.GridControl.TableDescriptor.VisibleColumns.Count > 0 Then
                    Dim ColumnName As String = Me.GridControl.TableDescriptor.VisibleColumns(Me.GridControl.TableDescriptor.VisibleColumns.Count - 1).Name
                    Me.GridControl.TableDescriptor.Columns(ColumnName).Width = AvailableWidth - TotalWidth - 26
                End If
            End If

        End If

        _IsExpandingLastColumn = False

    End Sub

#End Region

#Region "Datenkontrolle"

    ''' <summary>
    ''' Checks each place name in `Orte` for the selected species and year. It lists every finding
    ''' from `CheckFFHMerkmale`, every missing overall assessment, and finally the places with
    ''' nothing missing.
    ''' </summary>
    Public Sub DoTool_Datenqualitaet()

        Dim Ort As BaseClasses.clsFFHMonitoringOrt
        Dim Art As BaseClasses.clsArt
        Dim Ausgabetabelle As DataTable
        Dim Column As DataColumn
        Dim Row As DataRow
        Dim OrteVollstaendig As New List(Of String)
        Dim IsValueMissing As Boolean = False
        Dim FieldIDs As List(Of Integer)

        ' This is the only report that explains why it refuses to run while another analysis is
        ' active.
        If _DoWork = True Then

            MessageBox.Show("Es wird bereits eine Auswertung durchgeführt! Eine parallele Auswertung ist nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If ID_Art = Nothing Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If Me.Orte.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The lower bound matches the message shown: years up to 1752 are rejected.
        If Me.Jahr < 1753 Then
            MessageBox.Show("Bitte geben Sie ein gültiges Jahr an (> 1752).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        Art = New BaseClasses.clsArt(_App, ID_Art)

        'Tabelle definieren
        Ausgabetabelle = New DataTable

        ' The six columns are all text; `Pflichtangabe` is filled only on finding rows, and the
        ' overall and completeness rows leave it empty.
        Column = New DataColumn("Artbezeichnung") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Jahr") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Name Untersuchungsgebiet") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Kriterium") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Hinweis") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)
        Column = New DataColumn("Pflichtangabe") : Column.DataType = System.Type.GetType("System.String") : Ausgabetabelle.Columns.Add(Column)


        ' A one-element list holding the species ID, passed to `GetNumTotal` to size the progress
        ' bar.
        FieldIDs = New List(Of Integer)
        FieldIDs.Add(ID_Art)

        With Me.ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' The bar is stepped once per place in the loop below.
            .Maximum = GetNumTotal(eFFHAnalysisTool.Datenqualität, FieldIDs, Jahr, 0, False, Orte, _App.System.Bundesland)
        End With

        ' For each place the missing flag is reset, the place is built from its name (not a GUID),
        ' and each finding adds one row and marks the place incomplete.
        For Each Ortsbezeichnung As String In Orte

            IsValueMissing = False

            Ort = New BaseClasses.clsFFHMonitoringOrt(_App, ID_Art, Me.Mode, Ortsbezeichnung)


            For Each FFHItem As BaseClasses.clsFunctions.udtCheckFFHItems In Me.Application.NetObjects.Functions.CheckFFHMerkmale(_App, ID_Art, Ortsbezeichnung, Jahr, _App.System.Bundesland)

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Kriterium") = FFHItem.Kriterium
                    .Item("Hinweis") = FFHItem.ErrorMessage

                    ' The check is case-insensitive. Any message containing the word
                    ' "Pflichtangabe" is flagged "Ja", and all others "Nein".
                    If FFHItem.ErrorMessage.ToLower.Contains("Pflichtangabe".ToLower) = True Then
                        .Item("Pflichtangabe") = "Ja"
                    Else
                        .Item("Pflichtangabe") = "Nein"
                    End If

                End With
                IsValueMissing = True
            Next

            'Gesamtbewertung
            If Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Total < 1 Then

                ' An overall assessment with `Bewertung_Total` below 1 (for example 0) counts as
                ' missing. It adds a row and marks the place incomplete.
                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Zustand der Population"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"

                End With
                IsValueMissing = True
            End If

            ' Same rule for the habitat-quality group.
            If Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Total < 1 Then

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Zustand der Habitatqualität"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"

                End With
                IsValueMissing = True
            End If

            ' Same rule for the impairments group.
            If Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Total < 1 Then

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"

                End With
                IsValueMissing = True
            End If

            ' Same rule for the overall assessment of the year, labelled with the year.
            If Ort.Standardbewertung(Me.Jahr, eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Total < 1 Then

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ort.Ort.Ortsbezeichnung
                    .Item("Kriterium") = "Gesamtbewertung " & Me.Jahr
                    .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                End With
                IsValueMissing = True
            End If

            ' A place counts as complete only if it had no findings and all four totals are at
            ' least 1.
            If IsValueMissing = False Then
                OrteVollstaendig.Add(Ort.Ort.Ortsbezeichnung)
            End If

            Me.ProgressBar.PerformStep()
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Cancellation is checked after each place is fully processed and stepped, so the
            ' current place always finishes. On cancel, the grid keeps its previous content.
            If Me.CancelRequested = True Then
                Analysis_Stop()
                Exit Sub
            End If

        Next

        ' Complete places are appended as a block. A blank separator row is added only if the
        ' table already has rows, then a header row, then one row per complete place. For example,
        ' 3 places with 1 complete and 5 finding rows yield a separator, a header and 1 place row.
        If OrteVollstaendig.Count > 0 Then

            If Ausgabetabelle.Rows.Count > 0 Then
                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = ""
                    .Item("Jahr") = ""
                    .Item("Name Untersuchungsgebiet") = ""
                    .Item("Kriterium") = ""
                End With
            End If

            Row = Ausgabetabelle.Rows.Add
            With Row
                .Item("Artbezeichnung") = "Vollständige Orte"
                .Item("Jahr") = ""
                .Item("Name Untersuchungsgebiet") = ""
                .Item("Kriterium") = ""
            End With

            For Each Ortsbezeichnung As String In OrteVollstaendig

                Row = Ausgabetabelle.Rows.Add
                With Row
                    .Item("Artbezeichnung") = Art.DisplayText
                    .Item("Jahr") = Jahr
                    .Item("Name Untersuchungsgebiet") = Ortsbezeichnung
                    .Item("Kriterium") = "Bewertungen vollständig"
                    .Item("Hinweis") = "Bewertungen vollständig"
                End With

            Next

        End If

        ' Same binding sequence as the other two reports.
        Me.GridControl.BeginUpdate()

        If _IsFirstLoad = True Then
            Dim MasterDataGroupings As New BaseClasses.clsMasterData(_App, BaseClasses.clsEnums.eMasterData.FFHKBS)
            Me.GridControl.DataSource = MasterDataGroupings.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()

        Me.GridControl.SetDataSource(Ausgabetabelle, False, True)

        Me.GridControl.EndUpdate(True)

        Me.GridControl.Refresh()

        Analysis_Stop()

    End Sub

#End Region

#End Region

#End Region

End Class
