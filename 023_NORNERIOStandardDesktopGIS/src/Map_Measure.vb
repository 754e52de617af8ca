''' <summary>
''' Shows the length or the area and perimeter of one measured geometry, with its vertex count, in a
''' read-only grid. SetMeasureGeometry rebuilds a two-column table of label and preformatted text
''' from the geometry. For metric coordinates it picks units and decimals by magnitude. It then
''' binds the table to GridGrouping with filtering, editing, moving and resizing turned off. Only
''' LineString and Polygon add rows, so any other geometry type shows an empty table.
''' </summary>
Public Class Map_Measure

    Private Const cRegistryName As String = "AKDesktopGIS.Map_Measure"

    Private _AppTitle As String = ""
    ''' <summary>
    ''' Table behind the grid; each call to SetMeasureGeometry disposes it and builds a new one.
    ''' </summary>
    Private _MeasureTable As DataTable = Nothing

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub SetMeasureGeometry(ByVal oGeometry As NetTopologySuite.Geometries.Geometry, ByVal IsMetrisch As Boolean)
        ' On the first call the table is Nothing, and the null-conditional call then does nothing.
        _MeasureTable?.Dispose()
        _MeasureTable = Nothing

        _MeasureTable = New DataTable
        ' Both columns are String, so values carry their unit suffix and the integer vertex count
        ' is turned into text when it is assigned.
        _MeasureTable.Columns.Add(New DataColumn("Feldname", System.Type.GetType("System.String")))
        _MeasureTable.Columns.Add(New DataColumn("Wert", System.Type.GetType("System.String")))

        Dim Wert As Double
        Dim Zeile As DataRow
        Select Case oGeometry.OgcGeometryType
            Case NetTopologySuite.Geometries.OgcGeometryType.LineString

                Wert = oGeometry.Length
                ' Metric length steps: below 10,000 m it shows whole metres, e.g. 1234.6 gives
                ' "1,235 m". Below 1,000,000 m it shows km with two decimals, e.g. 23456 gives
                ' "23.46 km". Above that it shows whole km. Group and decimal separators follow
                ' the current culture.
                If IsMetrisch Then
                    If Wert < 10000 Then
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Linienlänge"
                        Zeile("Wert") = Wert.ToString("##,##0") & " m"
                        _MeasureTable.Rows.Add(Zeile)
                    ElseIf Wert < 1000000 Then
                        Wert = Wert / 1000
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Linienlänge"
                        Zeile("Wert") = Wert.ToString("##,##0.00") & " km"
                        _MeasureTable.Rows.Add(Zeile)
                    Else
                        Wert = Wert / 1000
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Linienlänge"
                        Zeile("Wert") = Wert.ToString("##,##0") & " km"
                        _MeasureTable.Rows.Add(Zeile)
                    End If
                Else
                    ' Non-metric coordinates get the raw length with two decimals and no unit,
                    ' since the unit is not known.
                    Zeile = _MeasureTable.NewRow
                    Zeile("Feldname") = "Linienlänge"
                    Zeile("Wert") = oGeometry.Length.ToString("##,##0.00")
                    _MeasureTable.Rows.Add(Zeile)
                End If

                Zeile = _MeasureTable.NewRow
                Zeile("Feldname") = "Stützpunkte"
                Zeile("Wert") = oGeometry.NumPoints
                _MeasureTable.Rows.Add(Zeile)

            Case NetTopologySuite.Geometries.OgcGeometryType.Polygon

                ' Area steps in m²: below 100,000 it shows whole m². Below 10,000,000 it shows km²
                ' with two decimals, e.g. 2,500,000 gives "2.50 km²". Below 100,000,000 it uses
                ' one decimal, and beyond that whole km². 1000 ^ 2 is evaluated as the Double
                ' 1,000,000.
                Wert = oGeometry.Area
                If IsMetrisch Then
                    If Wert < 100000 Then
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Flächengröße"
                        Zeile("Wert") = Wert.ToString("##,##0") & " m²"
                        _MeasureTable.Rows.Add(Zeile)
                    ElseIf Wert < 10000000 Then
                        Wert = Wert / 1000 ^ 2
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Flächengröße"
                        Zeile("Wert") = Wert.ToString("##,##0.00") & " km²"
                        _MeasureTable.Rows.Add(Zeile)
                    ElseIf Wert < 100000000 Then
                        Wert = Wert / 1000 ^ 2
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Flächengröße"
                        Zeile("Wert") = Wert.ToString("##,##0.0") & " km²"
                        _MeasureTable.Rows.Add(Zeile)
                    Else
                        Wert = Wert / 1000 ^ 2
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Flächengröße"
                        Zeile("Wert") = Wert.ToString("##,##0") & " km²"
                        _MeasureTable.Rows.Add(Zeile)
                    End If
                Else
                    Zeile = _MeasureTable.NewRow
                    Zeile("Feldname") = "Flächengröße"
                    Zeile("Wert") = oGeometry.Area.ToString("##,##0.00")
                    _MeasureTable.Rows.Add(Zeile)
                End If

                ' Polygon length serves as the perimeter and uses the same metre/kilometre steps
                ' as the LineString branch.
                Wert = oGeometry.Length
                If IsMetrisch Then
                    If Wert < 10000 Then
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Umfang"
                        Zeile("Wert") = Wert.ToString("##,##0") & " m"
                        _MeasureTable.Rows.Add(Zeile)
                    ElseIf Wert < 1000000 Then
                        Wert = Wert / 1000
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Umfang"
                        Zeile("Wert") = Wert.ToString("##,##0.00") & " km"
                        _MeasureTable.Rows.Add(Zeile)
                    Else
                        Wert = Wert / 1000
                        Zeile = _MeasureTable.NewRow
                        Zeile("Feldname") = "Umfang"
                        Zeile("Wert") = Wert.ToString("##,##0") & " km"
                        _MeasureTable.Rows.Add(Zeile)
                    End If
                Else
                    Zeile = _MeasureTable.NewRow
                    Zeile("Feldname") = "Umfang"
                    Zeile("Wert") = oGeometry.Length.ToString("##,##0.00")
                    _MeasureTable.Rows.Add(Zeile)
                End If

                ' NumPoints counts every coordinate, including the repeated closing point of each
                ' ring, so a square reports 5.
                Zeile = _MeasureTable.NewRow
                Zeile("Feldname") = "Stützpunkte"
                Zeile("Wert") = oGeometry.NumPoints
                _MeasureTable.Rows.Add(Zeile)

        End Select

        With GridGrouping
            .IsShowFilterBar = False
            .TableOptions.ShowRowHeader = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .IsReadOnly = True
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False

            ' Binding happens after all grid options are set, so the options are already in place
            ' when the rows first appear.
            .SetDataSource(_MeasureTable, True, True)

            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.DetectIfShared
            ' The table never has more than three rows, which is why vertical scrolling is
            ' switched off.
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
        End With
    End Sub

End Class
