' Builds a detail table for one LRT type and one data period, then binds it to the Syncfusion
' grouping grid. The table has one row for each study area flagged for the period, followed by one
' row for each of that area's child sub-areas. All columns are built first: fixed name and
' coordinate columns, optional parameter columns taken from a single sample dataset, and four
' overall-assessment columns. Rows are filled afterwards, and values are written only into columns
' that already exist. The method reads shared control state (_DoWork, ID_LRT, Jahr, EPSG,
' IsUseTGInfos, IsUseUGBewertungen, CancelRequested, ProgressBar, _IsFirstLoad). Work runs between
' Analysis_Start and Analysis_Stop, and each cancel exit also calls Analysis_Stop.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.Text
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class ctlFFHAnalysisLRT
  Inherits UserControl

#Region "Analysetools - Detaills"
  Public Sub DoTool_LRT_Jahr_Details()
    Dim strBuilder As New StringBuilder

    ' The busy and no-connection exits are silent. The missing LRT, period and projection exits
    ' show a message. All of them return before Analysis_Start, so the grid and the progress bar
    ' are left untouched.
    If _DoWork Then Exit Sub
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    If ID_LRT = 0 Then
      MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    If Jahr = 0 Then
      MessageBox.Show("Bitte wählen Sie einen Zeitraum aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    If EPSG = 0 Then
      MessageBox.Show("Bitte wählen Sie ein Projektionssystem aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    Dim sLRTText As String = ""

    ' The looked-up Bezeichnung becomes the "LRT-Typ" text on every study-area row and every
    ' sub-area row.
    sLRTText = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
    Dim LRT As New clsFFHLRTMonitoring(_App, ID_LRT, _Mode)
    Dim LRTTeilflächen As clsFFHLRTMonitoringOrt
    Dim LRTTeilfläche As clsFFHLRTMonitoringOrt
    Dim KBSLRTItems As clsFFHKBSLRTItems
    Dim pTopPunkt As NetTopologySuite.Geometries.Coordinate
    Dim pDataTable As DataTable
    Dim pDataRow As DataRow
    Dim Column As DataColumn
    Dim NumSteps As Integer = 0
    Dim IsOK As Boolean = False
    Dim Zaehler As Integer = 0
    Dim ListID_LRT As New List(Of Integer)
    Dim Wert0 As Object

    ' This check also guarantees that FFHUGs_LRT(0), used below to build the header columns,
    ' exists.
    If LRT.FFHUGs_LRT.Count = 0 Then
      MessageBox.Show("Für diesen LRT-Typ sind keine Untersuchungsgebiete zugeordnet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    'Progress Bar ggf. zurücksetzen
    Analysis_Start()

    ' Shows the grid and hides the Sankey diagram, then repaints so the switch is visible before
    ' the long fill loop starts.
    GridControl.Visible = True
    SankeyDiagramControl.Visible = False
    Me.Refresh()

    pDataTable = New DataTable

    ' The fixed columns come first. xCenter and yCenter are Double; every other column in this
    ' table is String.
    Column = New DataColumn("LRT-Typ")
    Column.DataType = System.Type.GetType("System.String")
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("Name Untersuchungsgebiet")
    Column.DataType = System.Type.GetType("System.String")
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("Name Teilfläche")
    Column.DataType = System.Type.GetType("System.String")
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("xCenter")
    Column.DataType = System.Type.GetType("System.Double")
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("yCenter")
    Column.DataType = System.Type.GetType("System.Double")
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("MTB/MTBQ")
    Column.DataType = System.Type.GetType("System.String")
    pDataTable.Columns.Add(Column)

    ' The period number picks which Flag_FFHZeitraum_3..7 is checked for each study area. Any
    ' other number leaves IsOK False, so no study area gets a row.
    NumSteps = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)

    ' Sub-area value columns come only from the first child of the first study area that has
    ' children, because of the Exit For. Items of other sub-areas whose ID_KBSLRT has no matching
    ' column are dropped during the fill.
    If IsUseTGInfos Then
      For p = 0 To LRT.FFHUGs_LRT.Count - 1
        LRTTeilflächen = LRT.FFHUGs_LRT(p)

        If LRTTeilflächen.ChildOrte.Count > 0 Then

          LRTTeilfläche = LRTTeilflächen.ChildOrte(0)
          KBSLRTItems = LRTTeilfläche.FFHKBSLRTItems(Jahr)
          KBSLRTItems.UseZusatzInfoTG = True
          KBSLRTItems.AddZusatzInfo = True

          For Each pDataRow In KBSLRTItems.Dataset.Tables(0).Rows
            ' A null ID becomes 0 through NZ, and every ID below 1 is skipped by the empty Then
            ' branch.
            If clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) < 1 Then
            Else
              Column = New DataColumn("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0))
              Column.DataType = System.Type.GetType("System.String")
              Column.Caption = clsGlobalFunctions.NZ(pDataRow("Kriterium"), "")
              ' The check uses NZ(...,"") while the column name uses NZ(...,0). For IDs of 1 or
              ' more both give the same name, e.g. ID 12 gives "FFH_Parameter_Wert_12". A
              ' duplicate ID therefore adds no second column.
              If Not pDataTable.Columns.Contains("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), "")) Then
                pDataTable.Columns.Add(Column)
              End If

            End If
          Next

          Exit For

        End If
      Next

    End If

    'Header ermitteln
    If IsUseUGBewertungen Then
      ' Only the first study area's items define the study-area parameter columns.
      LRTTeilflächen = LRT.FFHUGs_LRT(0)
      KBSLRTItems = LRTTeilflächen.FFHKBSLRTItems(Jahr)
      For Each pDataRow In KBSLRTItems.Dataset.Tables(0).Rows
        ' Skips invalid IDs, the IDs of the four overall assessments, which have their own fixed
        ' columns, and the ID for group value 7.
        If clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) < 1 Then

        ElseIf clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr) Then

        ElseIf clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar) Then

        ElseIf clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) Then

        ElseIf clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) Then

        ElseIf clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0) = _App.NetObjects.Functions.GetIDKBSLRT(CType(7, eKBSLRTGruppe)) Then

        Else
          ' Adds a value column for these data types. Type 4 is absent from this list, so a type-4
          ' item gets only a grade column here, while types 7, 10 and 13 get only a value column.
          Select Case CType(clsGlobalFunctions.NZ(pDataRow("ID_DataType"), 0), eFFHDataType)
            Case 1, 2, 3, 5, 7, 10, 13, 16, 18, 19, 20, 21, 23, 24, 25, 26
              'Jahresvariante (mit Wert, etwa Flächengröße)
              Column = New DataColumn("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0))
              Column.DataType = System.Type.GetType("System.String")
              Column.Caption = clsGlobalFunctions.NZ(pDataRow("Kriterium"), "")

              If Not pDataTable.Columns.Contains("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), "")) Then
                pDataTable.Columns.Add(Column)
              End If
          End Select

          Select Case CType(clsGlobalFunctions.NZ(pDataRow("ID_DataType"), 0), eFFHDataType)
            ' Adds a grade column "FFH_Parameter_<id>" for types 1 to 5 and 23 to 26. Type 1, for
            ' example, gets both a value column and a grade column.
            Case 1 To 5, 23 To 26
              'Standardvariante (Strukturparameter in A, B, C)
              Column = New DataColumn("FFH_Parameter_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), 0))
              Column.DataType = System.Type.GetType("System.String")
              Column.Caption = "Bewertung: " & clsGlobalFunctions.NZ(pDataRow("Kriterium"), "")

              If Not pDataTable.Columns.Contains("FFH_Parameter_" & clsGlobalFunctions.NZ(pDataRow("ID_KBSLRT"), "")) Then
                pDataTable.Columns.Add(Column)
              End If
          End Select
        End If
      Next

    End If

    'Gesamtbewertungen
    Column = New DataColumn("FFH_Gesamtbewertung_Habitatstrukturen")
    Column.DataType = System.Type.GetType("System.String")
    Column.Caption = "Gesamtbewertung: Habitatstrukturen"
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("FFH_Gesamtbewertung_Arteninventar")
    Column.DataType = System.Type.GetType("System.String")
    Column.Caption = "Gesamtbewertung: Arteninventar"
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("FFH_Gesamtbewertung_Beeinträchtigungen")
    Column.DataType = System.Type.GetType("System.String")
    Column.Caption = "Gesamtbewertung: Beeinträchtigungen"
    pDataTable.Columns.Add(Column)

    Column = New DataColumn("FFH_Gesamtbewertung_Jahr")
    Column.DataType = System.Type.GetType("System.String")
    ' The caption shows the period's start and end years, each plus one, as returned by the period
    ' functions.
    Column.Caption = "Gesamtbewertung: " & (Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & (Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
    pDataTable.Columns.Add(Column)

    ' GetNumTotal takes a list, so the single LRT is wrapped in one. Jahr is passed as both the
    ' start and the end of the range.
    ListID_LRT.Add(ID_LRT)

    'Progress Bar vorbereiten
    With ProgressBar
      .Value = 0
      .Step = 1
      .Minimum = 0
      .Maximum = GetNumTotal(CType(7, eFFHLRTAnalysisTool), ListID_LRT, Jahr, Jahr, True, Nothing)
    End With

    For u = 0 To LRT.FFHUGs_LRT.Count - 1
      If CancelRequested Then
        Analysis_Stop()
        Exit Sub
      End If

      LRTTeilflächen = LRT.FFHUGs_LRT(u)

      ' IsOK is reset for each study area, so a flag from the previous area cannot carry over.
      IsOK = False
      Select Case NumSteps
        Case 3 : If LRTTeilflächen.Ort.Flag_FFHZeitraum_3 Then IsOK = True
        Case 4 : If LRTTeilflächen.Ort.Flag_FFHZeitraum_4 Then IsOK = True
        Case 5 : If LRTTeilflächen.Ort.Flag_FFHZeitraum_5 Then IsOK = True
        Case 6 : If LRTTeilflächen.Ort.Flag_FFHZeitraum_6 Then IsOK = True
        Case 7 : If LRTTeilflächen.Ort.Flag_FFHZeitraum_7 Then IsOK = True
      End Select

      If Not IsOK Then Continue For

      pDataRow = pDataTable.Rows.Add()
      Zaehler += 1

      With pDataRow
        .Item("LRT-Typ") = sLRTText
        .Item("Name Untersuchungsgebiet") = LRTTeilflächen.Ort.Ortsbezeichnung
        .Item("Name Teilfläche") = ""

        ' Without coordinates, xCenter, yCenter and MTB/MTBQ stay DBNull. The MTB text is built as
        ' Raster/Quadrant.
        If LRTTeilflächen.Ort.Fundpunkt.HasCoordinates Then
          pTopPunkt = LRTTeilflächen.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
          .Item("xCenter") = pTopPunkt.X
          .Item("yCenter") = pTopPunkt.Y
          .Item("MTB/MTBQ") = LRTTeilflächen.Ort.Fundpunkt.TK25Raster & "/" & LRTTeilflächen.Ort.Fundpunkt.TK25Quadrant
        End If
      End With 'pDataRow

      If IsUseUGBewertungen Then
        KBSLRTItems = LRTTeilflächen.FFHKBSLRTItems(Jahr)

        For Each pDataRow2 As DataRow In KBSLRTItems.Dataset.Tables(0).Rows
          If CancelRequested Then
            Analysis_Stop()
            Exit Sub
          End If

          ' The builder is cleared before the grade text and again before the value text, so one
          ' item's grade never leaks into its value.
          strBuilder.Clear()

          ' Bewertung 1, 2 and 3 map to A, B and C. Bewertung_Gutachterlich maps to "(A)", "(B)"
          ' and "(C)", with a space when both are present: Bewertung 2 with Gutachterlich 1 gives
          ' "B (A)". Nulls and other values add nothing.
          Select Case CType(clsGlobalFunctions.NZ(pDataRow2("ID_DataType"), 0), eFFHDataType)
            Case 1 To 5, 23 To 26
              Wert0 = clsGlobalFunctions.NZ(pDataRow2("Bewertung"), 0)

              If Wert0 = 1 Then
                strBuilder.Append("A")
              ElseIf Wert0 = 2 Then
                strBuilder.Append("B")
              ElseIf Wert0 = 3 Then
                strBuilder.Append("C")
              End If


              Wert0 = clsGlobalFunctions.NZ(pDataRow2("Bewertung_Gutachterlich"), 0)

              If Wert0 = 1 Then
                If strBuilder.Length > 0 Then strBuilder.Append(" ")
                strBuilder.Append("(A)")
              ElseIf Wert0 = 2 Then
                If strBuilder.Length > 0 Then strBuilder.Append(" ")
                strBuilder.Append("(B)")
              ElseIf Wert0 = 3 Then
                If strBuilder.Length > 0 Then strBuilder.Append(" ")
                strBuilder.Append("(C)")
              End If

          End Select

          ' An empty string is still written when the column exists. IDs that had no header column
          ' in the first study area are dropped.
          If pDataTable.Columns.Contains("FFH_Parameter_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) Then
            pDataRow("FFH_Parameter_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = strBuilder.ToString
          End If

          strBuilder.Clear()

          ' Text and string values are trimmed, and numeric values get a comma decimal separator.
          ' Types 3, 15, 16, 20 and 25 are multiplied by 100 without a percent sign, unlike type
          ' 17 on sub-area rows.
          Select Case CType(clsGlobalFunctions.NZ(pDataRow2("ID_DataType"), 0), eFFHDataType)
            Case 4
              If clsGlobalFunctions.NZ(pDataRow2("Wert_Text"), "").Trim <> "" Then strBuilder.Append(clsGlobalFunctions.NZ(pDataRow2("Wert_Text"), "").Trim)

            Case 5, 6, 7, 21, 26
              If clsGlobalFunctions.NZ(pDataRow2("Wert_String"), "").Trim <> "" Then
                strBuilder.Append(clsGlobalFunctions.NZ(pDataRow2("Wert_String"), "").Trim)
              End If
            Case 1, 9, 10, 18, 23
              If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Long"), "")) Then
                strBuilder.Append(clsGlobalFunctions.NZ(pDataRow2("Wert_Long"), "").ToString.Trim)
              End If

            Case 2, 12, 13, 19, 24
              If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) Then
                strBuilder.Append(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "").ToString.Replace(".", ",").Trim)
              End If

            Case 3, 15, 16, 20, 25
              If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) Then
                strBuilder.Append((CDbl_DE(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) * 100).ToString.Replace(".", ",").Trim)
              End If
          End Select

          If pDataTable.Columns.Contains("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) Then
            pDataRow("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = strBuilder.ToString
          End If

        Next pDataRow2


      End If

      ' The overall assessments are filled for every included study area, whether or not
      ' IsUseUGBewertungen is set. Sub-area rows leave these columns empty.
      pDataRow("FFH_Gesamtbewertung_Habitatstrukturen") = LRTTeilflächen.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Text
      pDataRow("FFH_Gesamtbewertung_Arteninventar") = LRTTeilflächen.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Text
      pDataRow("FFH_Gesamtbewertung_Beeinträchtigungen") = LRTTeilflächen.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
      pDataRow("FFH_Gesamtbewertung_Jahr") = LRTTeilflächen.Standardbewertung(Jahr, eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Text

      Dim ChildOrte As clsFFHLRTMonitoringOrte = LRTTeilflächen.ChildOrte

      ' The progress bar steps once per included study area and once per child. DoEvents lets
      ' pending UI input be processed before the next CancelRequested check.
      ProgressBar.PerformStep()
      ProgressBar.Refresh()
      System.Windows.Forms.Application.DoEvents()

      If ChildOrte.Count > 0 Then

        For i = 0 To ChildOrte.Count - 1
          LRTTeilfläche = ChildOrte(i)

          ' pDataRow now points at the new child row, so the study-area row above it is complete.
          ' The child row repeats the parent's study area name.
          pDataRow = pDataTable.Rows.Add()
          With pDataRow
            .Item("LRT-Typ") = sLRTText
            .Item("Name Untersuchungsgebiet") = LRTTeilflächen.Ort.Ortsbezeichnung
            .Item("Name Teilfläche") = LRTTeilfläche.Ort.Ortsbezeichnung

            If LRTTeilfläche.Ort.Fundpunkt.HasCoordinates Then
              pTopPunkt = LRTTeilfläche.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
              .Item("xCenter") = pTopPunkt.X
              .Item("yCenter") = pTopPunkt.Y
              .Item("MTB/MTBQ") = LRTTeilfläche.Ort.Fundpunkt.TK25Raster & "/" & LRTTeilfläche.Ort.Fundpunkt.TK25Quadrant
            End If
          End With 'pDataRow

          ' Only data types 14, 11, 17 and 8 are written for sub-areas. Type 17 is scaled by 100
          ' and gets " %". When IsUseTGInfos is off, child rows carry only names and coordinates.
          If IsUseTGInfos Then
            KBSLRTItems = LRTTeilfläche.FFHKBSLRTItems(Jahr)
            KBSLRTItems.UseZusatzInfoTG = True
            KBSLRTItems.AddZusatzInfo = True

            For Each pDataRow2 As DataRow In KBSLRTItems.Dataset.Tables(0).Rows
              If CancelRequested Then
                Analysis_Stop()
                Exit Sub
              End If

              If pDataTable.Columns.Contains("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) Then
                Select Case CType(clsGlobalFunctions.NZ(pDataRow2("ID_DataType"), 0), eFFHDataType)
                  Case 14
                    If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) Then
                      pDataRow("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = CDbl_DE(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")).ToString.Replace(".", ",")
                    End If

                  Case 11
                    If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Long"), "")) Then
                      pDataRow("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = CInt(clsGlobalFunctions.NZ(pDataRow2("Wert_Long"), "")).ToString

                    End If
                  Case 17
                    If IsNumber(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) Then
                      pDataRow("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = (CDbl_DE(clsGlobalFunctions.NZ(pDataRow2("Wert_Double"), "")) * 100).ToString.Replace(".", ",") & " %"
                    End If

                  Case 8
                    pDataRow("FFH_Parameter_Wert_" & clsGlobalFunctions.NZ(pDataRow2("ID_KBSLRT"), 0)) = clsGlobalFunctions.NZ(pDataRow2("Wert_String"), "").Trim

                End Select
              End If
            Next pDataRow2
          End If

          ProgressBar.PerformStep()
          ProgressBar.Refresh()
          System.Windows.Forms.Application.DoEvents()

        Next
      End If
    Next

    ' BeginUpdate and EndUpdate batch the rebinding, the column widths and the sorting into one
    ' layout pass.
    GridControl.BeginUpdate()

    ' This runs inside BeginUpdate, so the temporary master-data binding is never painted.
    ' Clearing _IsFirstLoad limits the reset to the first run.
    If _IsFirstLoad Then
      'Manchmal ist der Style in der Spaltenliste der Tabscripts noch falsch. Daher hier noch mal zurücksetzen
      Dim md As New clsMasterData(_App, CType(9, eMasterData))

      GridControl.DataSource = md.Dataset.Tables(0)
      GridControl.DataSource = Nothing
      _IsFirstLoad = False
    End If

    Me.SetGridStyle()
    Me.GridControl.SetDataSource(pDataTable, False, True)

    ' Both value columns and grade columns share the "FFH_Parameter_" prefix and get width 120.
    ' The overall-assessment columns keep their default width.
    For Each pDescriptor As GridColumnDescriptor In GridControl.TableDescriptor.Columns
      If pDescriptor.Name.StartsWith("FFH_Parameter_") Then pDescriptor.Width = 120

    Next

    ' The previous sort is cleared before the new three-level sort is added. A study-area row has
    ' an empty "Name Teilfläche", so in ascending order it sorts before its own sub-area rows.
    GridControl.TableDescriptor.SortedColumns.Clear()
    GridControl.TableDescriptor.SortedColumns.Add("LRT-Typ", System.ComponentModel.ListSortDirection.Ascending)
    GridControl.TableDescriptor.SortedColumns.Add("Name Untersuchungsgebiet", System.ComponentModel.ListSortDirection.Ascending)
    GridControl.TableDescriptor.SortedColumns.Add("Name Teilfläche", System.ComponentModel.ListSortDirection.Ascending)

    GridControl.EndUpdate(True)
    GridControl.Refresh()

    ' Pairs with the Analysis_Start call made after validation.
    Analysis_Stop()
  End Sub


#End Region


End Class
