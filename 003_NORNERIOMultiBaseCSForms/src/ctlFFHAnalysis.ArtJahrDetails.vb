' Builds a detail table of yearly FFH monitoring results for one selected species and shows it in
' the grouping grid. After the selection checks, the result columns are set up in stages: fixed
' columns, optional count columns per unit, optional additional-info and assessment columns, then
' four overall-assessment columns. Each area in FFHUGs_Art that is flagged for the period
' containing Jahr is then walked year by year over that whole period. Every qualifying year adds
' one area row and one row per child area. Analysis_Start must run before the loop, and every
' later exit, whether cancelled or finished, calls Analysis_Stop.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class ctlFFHAnalysis
	Inherits System.Windows.Forms.UserControl

#Region "Implementations"

	''' <summary>
	''' Works entirely on control state (ID_Art, Jahr, EPSG, _Mode and the IsUse* switches) and
	''' writes its output only through GridControl and ProgressBar. A column only receives values if
	''' the setup phase created it, so the setup and fill phases must agree on column names.
	''' </summary>
	Public Sub DoTool_Art_Jahr_Details()

		Dim tblResults As System.Data.DataTable
		Dim col As System.Data.DataColumn
		Dim row As System.Data.DataRow
		Dim ds As System.Data.DataSet

    Dim bd As New System.Text.StringBuilder
    Dim aAnimal As clsArt
    Dim FFHMonitoring As clsFFHMonitoring
    Dim aFFHMonitoringOrt As clsFFHMonitoringOrt
    Dim aFFHMonitoringOrte As clsFFHMonitoringOrte
    Dim aChildFFHMonitoringOrt As clsFFHMonitoringOrt
    Dim aFFHKBSItems As clsFFHKBSItems
    Dim ptCoordinate As NetTopologySuite.Geometries.Coordinate
    Dim bWithin As Boolean
    Dim iPeriod As Integer = 0
    Dim bInPeriod As Boolean = False
    Dim NumTotal As Integer = 0
    Dim lArtenListe As New List(Of Integer)

    ' Returns silently while _DoWork is set or when there is no database connection, before any
    ' message or progress state is touched.
    If _DoWork Then Exit Sub
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    ' The three checks run in the order ID_Art, Jahr, EPSG. Each shows a warning and returns
    ' before Analysis_Start, so no Analysis_Stop is needed on these paths.
    If ID_Art = 0 Then
      MessageBox.Show("Bitte wählen Sie eine Art aus.",
      _App.Version.AppTitle,
      System.Windows.Forms.MessageBoxButtons.OK,
      System.Windows.Forms.MessageBoxIcon.Warning)
      Exit Sub
    End If

    If Jahr = 0 Then
      MessageBox.Show("Bitte geben Sie ein Jahr an.",
      _App.Version.AppTitle,
      System.Windows.Forms.MessageBoxButtons.OK,
      System.Windows.Forms.MessageBoxIcon.Warning)
      Exit Sub
    End If

    If EPSG = 0 Then
      MessageBox.Show("Bitte wählen Sie ein Projektionssystem aus.",
      _App.Version.AppTitle,
      System.Windows.Forms.MessageBoxButtons.OK,
      System.Windows.Forms.MessageBoxIcon.Warning)
      Exit Sub
    End If

    aAnimal = New clsArt(_App, ID_Art)

    ' FFHUGs_Art of this object supplies every area that is listed below and used to pick the
    ' additional-info and assessment column definitions.
    FFHMonitoring = New clsFFHMonitoring(_App, ID_Art, _Mode)

    ' With no assigned areas the method stops here, again before progress starts.
    If FFHMonitoring.FFHUGs_Art.Count = 0 Then
      MessageBox.Show("Für diese Art sind keine Untersuchungsgebiete zugeordnet.",
      _App.Version.AppTitle,
      System.Windows.Forms.MessageBoxButtons.OK,
      System.Windows.Forms.MessageBoxIcon.Warning)
      Exit Sub
    End If

    '--- Init progress
    Analysis_Start()
    ' The grid and the Sankey diagram share the same space, so the diagram is hidden for this
    ' tabular result.
    SankeyDiagramControl.Visible = False
    GridControl.Visible = True

		tblResults = New System.Data.DataTable

		col = New System.Data.DataColumn("Artbezeichnung")
		col.DataType = System.Type.GetType("System.String")
		tblResults.Columns.Add(col)

		col = New System.Data.DataColumn("Name Untersuchungsgebiet")
		col.DataType = System.Type.GetType("System.String")
		tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("Name Teilfläche")
    col.DataType = System.Type.GetType("System.String")
    tblResults.Columns.Add(col)

    ' xCenter, yCenter and MTB/MTBQ stay DBNull for any place whose Fundpunkt has no coordinates.
    col = New System.Data.DataColumn("xCenter")
    col.DataType = System.Type.GetType("System.Double")
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("yCenter")
    col.DataType = System.Type.GetType("System.Double")
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("MTB/MTBQ")
    col.DataType = System.Type.GetType("System.String")
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("Jahr")
    col.DataType = System.Type.GetType("System.Int32")
    tblResults.Columns.Add(col)

    '--- Anzahl
    iPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)

    ' Adds one Int32 column per unit whose Flag_<ID_Kategorie> is 1 for the species' category,
    ' named Anzahl_<ID_Einheit>. A unit with ID 4 therefore becomes column Anzahl_4. The later
    ' count queries only fill columns that exist, so counts for units not flagged for this
    ' category are dropped.
    If IsUseAnzahl = True Then
      ds = _App.Database.GetDataset("SELECT ID_Einheit AS ID_Einheit, Einheit As Einheit " &
                                         "FROM tblEinheiten " &
                                         "WHERE Flag_" & aAnimal.ID_Kategorie & "=1 ORDER BY Einheit")

      For Each row In ds.Tables(0).Rows
        col = New System.Data.DataColumn("Anzahl_" & NZ(row("ID_Einheit"), 0))
        col.DataType = System.Type.GetType("System.Int32")
        col.Caption = "Anzahl: " & NZ(row("Einheit"), "")
        tblResults.Columns.Add(col)
      Next
      ' Anzahl_0 receives counts whose ID_Einheit is null, because NZ maps the null unit to 0 when
      ' the column name is built.
      col = New System.Data.DataColumn("Anzahl_0")
      col.DataType = System.Type.GetType("System.Int32")
      col.Caption = "Anzahl: ohne Einheit"
      tblResults.Columns.Add(col)
    End If

    '--- Zusatzinfos
    If IsUseTGInfos = True Then
      ' Additional-info columns come from the first area that has child areas, using its first
      ' child's KBS items for Jahr. Exit For stops after that one area, so only that child's items
      ' define the available columns.
      For i As Integer = 0 To FFHMonitoring.FFHUGs_Art.Count - 1
        aFFHMonitoringOrt = FFHMonitoring.FFHUGs_Art.Item(i)

        If aFFHMonitoringOrt.ChildOrte.Count > 0 Then
          aChildFFHMonitoringOrt = aFFHMonitoringOrt.ChildOrte.Item(0)

          aFFHKBSItems = aChildFFHMonitoringOrt.FFHKBSItems(Jahr)
          aFFHKBSItems.UseZusatzInfoTG = True
          aFFHKBSItems.AddZusatzInfo = True

          For Each row In aFFHKBSItems.Dataset.Tables(0).Rows
            ' KBS rows without a positive ID_KBS get no column.
            If NZ(row("ID_KBS"), 0) < 1 Then Continue For

            col = New System.Data.DataColumn("FFH_Parameter_Wert_" & NZ(row("ID_KBS"), 0))
            col.DataType = System.Type.GetType("System.String")
            col.Caption = NZ(row("Kriterium"), "")
            ' The existence check prevents a duplicate column name, which Columns.Add would reject
            ' with an exception.
            If tblResults.Columns.Contains("FFH_Parameter_Wert_" & NZ(row("ID_KBS"), "")) = False Then
              tblResults.Columns.Add(col)
            End If
          Next
          Exit For
        End If
      Next
    End If

    '--- Bewertung
    If IsUseUGBewertungen = True Then
      ' Assessment columns are defined only from the first area's KBS items for Jahr. Items of
      ' other areas or years fill only the columns that exist here.
      aFFHMonitoringOrt = FFHMonitoring.FFHUGs_Art.Item(0)
      aFFHKBSItems = aFFHMonitoringOrt.FFHKBSItems(Jahr)

      For Each row In aFFHKBSItems.Dataset.Tables(0).Rows
        If NZ(row("ID_KBS"), 0) < 1 Then Continue For
        ' The overall-assessment criteria are skipped because they get the four fixed
        ' Gesamtbewertung columns added after this block.
        If NZ(row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population) Then Continue For
        If NZ(row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat) Then Continue For
        If NZ(row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) Then Continue For
        If NZ(row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr) Then Continue For
        If NZ(row("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr) Then Continue For

        ' The value column is created for plain, "ohne_Bewertung" and "Wert_Optional" data types.
        ' These ranges rely on the enum order of eFFHDataType.
        Select Case CType(NZ(row("ID_DataType"), 0), eFFHDataType)
          Case eFFHDataType.DT_Integer To eFFHDataType.DT_Text, eFFHDataType.DT_Integer_ohne_Bewertung To eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional To eFFHDataType.DT_Text_Wert_Optional
            col = New System.Data.DataColumn("FFH_Parameter_Wert_" & NZ(row("ID_KBS"), 0))
            col.DataType = System.Type.GetType("System.String")
            col.Caption = NZ(row("Kriterium"), "")
            If tblResults.Columns.Contains("FFH_Parameter_Wert_" & NZ(row("ID_KBS"), "")) = False Then
              tblResults.Columns.Add(col)
            End If
        End Select

        ' The rating column is only created for types that carry a rating, so the "ohne_Bewertung"
        ' range is left out here.
        Select Case CType(NZ(row("ID_DataType"), 0), eFFHDataType)
          Case eFFHDataType.DT_Integer To eFFHDataType.DT_Text, eFFHDataType.DT_Integer_Wert_Optional To eFFHDataType.DT_Text_Wert_Optional
            col = New System.Data.DataColumn("FFH_Parameter_" & NZ(row("ID_KBS"), 0))
            col.DataType = System.Type.GetType("System.String")
            col.Caption = "Bewertung: " & NZ(row("Kriterium"), "")
            If tblResults.Columns.Contains("FFH_Parameter_" & NZ(row("ID_KBS"), "")) = False Then
              tblResults.Columns.Add(col)
            End If
        End Select
      Next
    End If

    ' The four overall-assessment columns are always added, whatever the IsUse* switches say.
    col = New System.Data.DataColumn("FFH_Gesamtbewertung_Zustand_Population")
    col.DataType = System.Type.GetType("System.String")
    col.Caption = "Gesamtbewertung: Zustand Population"
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("FFH_Gesamtbewertung_Zustand_Habitat")
    col.DataType = System.Type.GetType("System.String")
    col.Caption = "Gesamtbewertung: Habitatqualität"
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("FFH_Gesamtbewertung_Beeinträchtigungen")
    col.DataType = System.Type.GetType("System.String")
    col.Caption = "Gesamtbewertung: Beeinträchtigungen"
    tblResults.Columns.Add(col)

    col = New System.Data.DataColumn("FFH_Gesamtbewertung_Jahr")
    col.DataType = System.Type.GetType("System.String")
    ' The caption carries the selected year, so Jahr 2019 gives "Gesamtbewertung: 2019".
    col.Caption = "Gesamtbewertung: " & Jahr
    tblResults.Columns.Add(col)

    ' GetNumTotal takes a species list; here it holds only the selected species.
    lArtenListe.Add(ID_Art)

    '--- Init progress
    With ProgressBar
      .Value = 0
      .Step = 1
      .Minimum = 0
      ' Maximum comes from GetNumTotal. PerformStep runs once per area that passes the period
      ' check.
      .Maximum = Me.GetNumTotal(eFFHAnalysisTool.Art_Jahr_Details, lArtenListe, Jahr, Jahr)
    End With

    ' Rows cover every year of the data period that contains Jahr, not only Jahr itself. For
    ' example, if that period runs 2013 to 2018, each year from 2013 to 2018 with data yields
    ' rows.
    Dim iStartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)
    Dim iEndJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

    For i As Integer = 0 To FFHMonitoring.FFHUGs_Art.Count - 1

      If CancelRequested Then
        Me.Analysis_Stop()
        Exit Sub
      End If

      aFFHMonitoringOrt = FFHMonitoring.FFHUGs_Art.Item(i)

      bInPeriod = False

      ' Only period numbers 3 to 7 map to a flag. Any other iPeriod leaves every area out, which
      ' produces an empty table.
      Select Case iPeriod
        Case 3
          If aFFHMonitoringOrt.Ort.Flag_FFHZeitraum_3 = True Then bInPeriod = True
        Case 4
          If aFFHMonitoringOrt.Ort.Flag_FFHZeitraum_4 = True Then bInPeriod = True
        Case 5
          If aFFHMonitoringOrt.Ort.Flag_FFHZeitraum_5 = True Then bInPeriod = True
        Case 6
          If aFFHMonitoringOrt.Ort.Flag_FFHZeitraum_6 = True Then bInPeriod = True
        Case 7
          If aFFHMonitoringOrt.Ort.Flag_FFHZeitraum_7 = True Then bInPeriod = True
      End Select

      If bInPeriod = False Then Continue For

      NumTotal += 1

      aFFHMonitoringOrte = aFFHMonitoringOrt.ChildOrte

      ' CancelRequested is checked per area, per year and per KBS row, so cancelling stops between
      ' these steps and keeps the rows already built.
      For iYear As Integer = iStartJahr To iEndJahr

        If CancelRequested Then
          Me.Analysis_Stop()
          Exit Sub
        End If
        ' These KBS items are reused below to fill the area row's assessment and value columns.
        aFFHKBSItems = aFFHMonitoringOrt.FFHKBSItems(iYear)

        bWithin = False
        ' A year is included when at least one KBS row of the area has data. That means a rating,
        ' an expert rating, a non-blank Wert_String, or a numeric nonzero Wert_Long or
        ' Wert_Double.
        For Each rowCheck As System.Data.DataRow In aFFHKBSItems.Dataset.Tables(0).Rows

					' A row is skipped only if all of these are empty. For example, a row with
					' Bewertung 0, Gutachterlich 0, Wert_String "" and Wert_Long 5 still makes
					' bWithin True.
					If (Not (NZ(rowCheck("Bewertung"), 0) <> 0) AndAlso Not (NZ(rowCheck("Bewertung_Gutachterlich"), 0) <> 0) AndAlso (NZ(rowCheck("Wert_String"), "")).ToString.Trim = "") Then
						If Not Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowCheck("Wert_Long"), "")) OrElse CInt(NZ(rowCheck("Wert_Long"), 0)) = 0 Then
							If Not Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowCheck("Wert_Double"), "")) OrElse CDbl_DE(NZ(rowCheck("Wert_Double"), 0)) = 0 Then
								Continue For
							End If
						End If
					End If

          bWithin = True
          Exit For
        Next

				' A year without data produces neither the area row nor any child-area rows.
				If bWithin = False Then Continue For

        '--- Neue Zeile
        row = tblResults.Rows.Add
        ' The area row itself has an empty Teilfläche, which distinguishes it from the child rows
        ' added further down.
        With row
          .Item("Artbezeichnung") = aAnimal.DisplayText
          .Item("Name Untersuchungsgebiet") = aFFHMonitoringOrt.Ort.Ortsbezeichnung
          .Item("Name Teilfläche") = ""
          .Item("Jahr") = iYear
          ' Coordinates are converted into the selected EPSG system. MTB/MTBQ is written as
          ' TK25Raster/TK25Quadrant.
          If aFFHMonitoringOrt.Ort.Fundpunkt.HasCoordinates Then
            ptCoordinate = aFFHMonitoringOrt.Ort.Fundpunkt.GetCoordinate(Me.EPSG)
            .Item("xCenter") = ptCoordinate.X
            .Item("yCenter") = ptCoordinate.Y
            .Item("MTB/MTBQ") = aFFHMonitoringOrt.Ort.Fundpunkt.TK25Raster & "/" &
            aFFHMonitoringOrt.Ort.Fundpunkt.TK25Quadrant
          End If
        End With

			'--- Bewertungen eintragen
			If IsUseUGBewertungen = True Then
				' The builder is reused for each KBS row: first for the rating text, then cleared
				' and reused for the value text.
				For Each rowKBS As System.Data.DataRow In aFFHKBSItems.Dataset.Tables(0).Rows

          If CancelRequested Then
            Me.Analysis_Stop()
            Exit Sub
          End If

          '--- Init
          bd.Clear()

          ' Bewertung 1 to 3 becomes A to C, and the expert rating is appended in parentheses.
          ' Bewertung 2 with Gutachterlich 3 gives "B (C)", and Gutachterlich 1 alone gives "(A)".
          ' Other values add nothing.
          Select Case CType(NZ(rowKBS("ID_DataType"), 0), eFFHDataType)
            Case eFFHDataType.DT_Integer To eFFHDataType.DT_Text, eFFHDataType.DT_Integer_Wert_Optional To eFFHDataType.DT_Text_Wert_Optional

              Select Case NZ(rowKBS("Bewertung"), 0)
                Case 1
                  bd.Append("A")
                Case 2
                  bd.Append("B")
                Case 3
                  bd.Append("C")
              End Select

              Select Case NZ(rowKBS("Bewertung_Gutachterlich"), 0)
                Case 1
                  If bd.Length > 0 Then bd.Append(" ")
                  bd.Append("(A)")
                Case 2
                  If bd.Length > 0 Then bd.Append(" ")
                  bd.Append("(B)")
                Case 3
                  If bd.Length > 0 Then bd.Append(" ")
                  bd.Append("(C)")
              End Select

          End Select

					' Rating text is only written for KBS IDs whose column was created from the
					' first area's items.
					If tblResults.Columns.Contains("FFH_Parameter_" & NZ(rowKBS("ID_KBS"), 0)) Then
						'--- Bewertung
						row("FFH_Parameter_" & NZ(rowKBS("ID_KBS"), 0)) = bd.ToString
					End If

          ' Clearing here keeps the rating letters out of the value column.
          bd.Clear()

          Select Case CType(NZ(rowKBS("ID_DataType"), 0), eFFHDataType)
            ' The source field depends on the data type: Wert_Text for additional info,
            ' Wert_String for text and selection types, and Wert_Long or Wert_Double for numbers.
            ' Blank or non-numeric values leave the text empty.
            Case eFFHDataType.DT_Zusatzinfo, eFFHDataType.DT_Zusatzinfo_UG, eFFHDataType.DT_Zusatzinfo_TG

							'--- Wert_Text
							If NZ(rowKBS("Wert_Text"), "").Trim <> "" Then bd.Append(NZ(rowKBS("Wert_Text"), "").Trim)

						Case eFFHDataType.DT_Text, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_Wert_Optional, eFFHDataType.DT_Auswahl

							'--- Wert_String
							If NZ(rowKBS("Wert_String"), "").Trim <> "" Then bd.Append(NZ(rowKBS("Wert_String"), "").Trim)

						Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional

							'--- Wert_Long
							If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Long"), "")) Then bd.Append(NZ(rowKBS("Wert_Long"), "").ToString.Trim)

						' A decimal point in the output is replaced by a comma.
						Case eFFHDataType.DT_Double, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional

							'--- Wert_Double
							If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Double"), "")) Then bd.Append(NZ(rowKBS("Wert_Double"), "").ToString.Replace(".", ",").Trim)

						' Percent values are stored as fractions and multiplied by 100, so 0.5 is
						' shown as "50".
						Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional

							'--- Wert_Double
							If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Double"), "")) Then bd.Append((CDbl_DE(NZ(rowKBS("Wert_Double"), "")) * 100).ToString.Replace(".", ",").Trim)

          End Select

          If tblResults.Columns.Contains("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) Then
            '--- Wert
            row("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) = bd.ToString
          End If

        Next
			End If

        ' The overall assessments are written for every row regardless of IsUseUGBewertungen.
        ' Standardbewertung is asked per year and per criterion group.
        row("FFH_Gesamtbewertung_Zustand_Population") = aFFHMonitoringOrt.Standardbewertung(iYear, eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Text
        row("FFH_Gesamtbewertung_Zustand_Habitat") = aFFHMonitoringOrt.Standardbewertung(iYear, eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Text
        row("FFH_Gesamtbewertung_Beeinträchtigungen") = aFFHMonitoringOrt.Standardbewertung(iYear, eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
        row("FFH_Gesamtbewertung_Jahr") = aFFHMonitoringOrt.Standardbewertung(iYear, eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Text


        '--- Anzahl
        If IsUseAnzahl = True Then

          '--- Anzahl
          bd.Clear()
          ' Builds the IN list from the area's GUID followed by every child area's GUID, so the
          ' area row counts records from the whole area including its sub-areas.
          bd.Append(FormatGUID(aFFHMonitoringOrt.GUID_Ort, Application.Database.OLEDBConnection, ",", True))

          If aFFHMonitoringOrte.Count > 0 Then
            For j As Integer = 0 To aFFHMonitoringOrte.Count - 1
              bd.Append(",")
              bd.Append(FormatGUID(aFFHMonitoringOrte.Item(j).GUID_Ort, Application.Database.OLEDBConnection, ",", True))
            Next
          End If

          ' Each group holds one ID_Einheit, so MIN simply returns that unit. COUNT(*) counts
          ' records per unit for this year.
          ds = Application.Database.GetDataset("SELECT MIN(ID_Einheit) AS ID_Einheit, COUNT(*) AS Anzahl " &
                                             "FROM tblDaten " &
                                             "WHERE Jahr=" & iYear & " AND " &
                                             "GUID_Ort IN (" & bd.ToString & ") " &
                                             "GROUP BY ID_Einheit ")


          For Each rowAnzahl As System.Data.DataRow In ds.Tables(0).Rows

            ' Counts are only written where a matching Anzahl column exists. The null-unit group
            ' lands in Anzahl_0.
            If row.Table.Columns.Contains("Anzahl_" & NZ(rowAnzahl("ID_Einheit"), 0)) Then row("Anzahl_" & NZ(rowAnzahl("ID_Einheit"), 0)) = NZ(rowAnzahl("Anzahl"), 0)

          Next

        End If '--- Anzahl

        '--- Untergebiet
        If aFFHMonitoringOrte.Count > 0 Then '--- With Untergebiet

          ' Child rows are added for every year in which the parent area qualified, even when the
          ' child itself has no data that year.
          For m As Integer = 0 To aFFHMonitoringOrte.Count - 1

            aChildFFHMonitoringOrt = aFFHMonitoringOrte.Item(m)

            '--- Neue Zeile
            row = tblResults.Rows.Add
            With row
              .Item("Artbezeichnung") = aAnimal.DisplayText
              .Item("Name Untersuchungsgebiet") = aFFHMonitoringOrt.Ort.Ortsbezeichnung
              .Item("Name Teilfläche") = aChildFFHMonitoringOrt.Ort.Ortsbezeichnung
              .Item("Jahr") = iYear
              If aChildFFHMonitoringOrt.Ort.Fundpunkt.HasCoordinates Then
                ptCoordinate = aChildFFHMonitoringOrt.Ort.Fundpunkt.GetCoordinate(Me.EPSG)
                .Item("xCenter") = ptCoordinate.X
                .Item("yCenter") = ptCoordinate.Y
                .Item("MTB/MTBQ") = aChildFFHMonitoringOrt.Ort.Fundpunkt.TK25Raster & "/" &
                aChildFFHMonitoringOrt.Ort.Fundpunkt.TK25Quadrant
              End If
            End With '--- New Row

            ' The child's KBS items are reread for the current year with the TG additional-info
            ' options set before Dataset is read. Only columns created in the setup phase are
            ' filled.
            If IsUseTGInfos = True Then

              aFFHKBSItems = aChildFFHMonitoringOrt.FFHKBSItems(iYear)
              aFFHKBSItems.UseZusatzInfoTG = True
              aFFHKBSItems.AddZusatzInfo = True

              For Each rowKBS As System.Data.DataRow In aFFHKBSItems.Dataset.Tables(0).Rows

                If CancelRequested Then
                  Me.Analysis_Stop()
                  Exit Sub
                End If

                If tblResults.Columns.Contains("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) Then
                  Select Case CType(NZ(rowKBS("ID_DataType"), 0), eFFHDataType)
                    ' Each case covers a range of eFFHDataType values. Double values get comma
                    ' decimals, integers are converted with CInt, and percent values are
                    ' multiplied by 100 with " %" appended, so 0.5 gives "50 %".
                    Case eFFHDataType.DT_Zusatzinfo_Double To eFFHDataType.DT_Zusatzinfo_Double_TG
                      If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Double"), "")) Then
                        row("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) = CDbl_DE(NZ(rowKBS("Wert_Double"), "")).ToString.Replace(".", ",")
                      End If
                    Case eFFHDataType.DT_Zusatzinfo_Integer To eFFHDataType.DT_Zusatzinfo_Integer_TG
                      If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Long"), "")) Then
                        row("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) = CInt(NZ(rowKBS("Wert_Long"), "")).ToString
                      End If
                    Case eFFHDataType.DT_Zusatzinfo_Prozent To eFFHDataType.DT_Zusatzinfo_Prozent_TG
                      If Standard.Components.clsGlobalFunctions.IsNumber(NZ(rowKBS("Wert_Double"), "")) Then
                        row("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) = (CDbl_DE(NZ(rowKBS("Wert_Double"), "")) * 100).ToString.Replace(".", ",") & " %"
                      End If
                    Case eFFHDataType.DT_Zusatzinfo To eFFHDataType.DT_Zusatzinfo_TG
                      row("FFH_Parameter_Wert_" & NZ(rowKBS("ID_KBS"), 0)) = NZ(rowKBS("Wert_String"), "").Trim
                  End Select
                End If
              Next

            End If

            '--- Anzahl
            If IsUseAnzahl = True Then
              ' The child's count query uses only its own GUID. It counts non-null Anzahl values
              ' per unit, unlike the COUNT(*) used for the area row.
              ds = Application.Database.GetDataset("SELECT MIN(ID_Einheit) AS ID_Einheit, COUNT(Anzahl) AS Anzahl " &
                                                 "FROM tblDaten " &
                                                 "WHERE Jahr=" & iYear & " AND " &
                                                 "GUID_Ort=" & FormatGUID(aChildFFHMonitoringOrt.GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " " &
                                                 "GROUP BY ID_Einheit ")


              For Each rowAnzahl As System.Data.DataRow In ds.Tables(0).Rows

                If row.Table.Columns.Contains("Anzahl_" & NZ(rowAnzahl("ID_Einheit"), 0)) Then
                  row("Anzahl_" & NZ(rowAnzahl("ID_Einheit"), 0)) = NZ(rowAnzahl("Anzahl"), 0)
                End If

              Next
            End If

          Next

        End If '--- With Untergebiet

      Next
      ' PerformStep advances the bar once per area that passes the period check. DoEvents
      ' processes pending window messages so the bar repaints between areas.
      ProgressBar.PerformStep()
      ProgressBar.Refresh()
      System.Windows.Forms.Application.DoEvents()
    Next

    '--- Gridview aufbauen
    GridControl.BeginUpdate()

    ' The temporary binding runs only on the first call and _IsFirstLoad is then reset.
    If Me._IsFirstLoad Then
      '--- Hack, damit das Grid richtig fokussiert dargestellt wird. In der Designphase geht das offensichtlich nicht.
      Dim MasterDataTmp As New clsMasterData(_App, clsEnums.eMasterData.FFHKBS)
      GridControl.DataSource = MasterDataTmp.Dataset.Tables(0)
      GridControl.DataSource = Nothing
      '--- FirstLoaded
      Me._IsFirstLoad = False
    End If

    '--- Spaltenbreite etc.
    Me.SetGridStyle()

    '--- FeldNamen & Descriptoren bearbeiten
    GridControl.SetDataSource(tblResults, False, True)

    ' The prefix matches both the rating columns and the FFH_Parameter_Wert_ value columns, so all
    ' of them get width 120.
    For Each GridColumnDescriptor As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In GridControl.TableDescriptor.Columns

      If GridColumnDescriptor.Name.StartsWith("FFH_Parameter_") Then
        GridColumnDescriptor.Width = 120
      End If

    Next

    '--- SortieRung
    GridControl.TableDescriptor.SortedColumns.Clear()
    ' Sorting by species, area, year and then Teilfläche keeps each area's row and its child rows
    ' together per year.
    GridControl.TableDescriptor.SortedColumns.Add("Artbezeichnung", ListSortDirection.Ascending)
		GridControl.TableDescriptor.SortedColumns.Add("Name Untersuchungsgebiet", ListSortDirection.Ascending)
		GridControl.TableDescriptor.SortedColumns.Add("Jahr", ListSortDirection.Ascending)
    GridControl.TableDescriptor.SortedColumns.Add("Name Teilfläche", ListSortDirection.Ascending)

    GridControl.EndUpdate(True)
    GridControl.Refresh()

    ' Ends the progress state started by Analysis_Start on the normal completion path.
    Me.Analysis_Stop()

	End Sub

#End Region

End Class
