' Draws, for one survey area at a time, a chart with one pane per selected evaluation group that
' shows the grade for each year. Zeigen stores the parameters and picks the start area, and
' Zurueck and Vor move the area index. Each of these calls Zeichnen, which rebuilds the titles and
' series and then hands off to BereicheEinrichten to lay out the panes. Series are added in pairs
' per group, step line first and then points, and the pane assignment depends on that order.
' Grades 1 to 3 are plotted as 4 minus the grade, so grade 1 (A) sits at the top.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx

''' <summary>
''' Zeigt die Bewertung über den Verlauf als Stufenlinie mit farbigen Bewertungspunkten je Gruppe (A oben bis C unten),
''' je Untersuchungsgebiet, zwischen den Gebieten blätterbar.
''' </summary>
Public Class ctlFFHBewertungsverlauf
    Inherits XtraUserControl

#Region "Member"

    ''' <summary>
    ''' Created once in the constructor and never replaced; it is exposed through Diagramm.
    ''' </summary>
    Private ReadOnly _Chart As ChartControl

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Fields from here to _JahrBis are set only by Zeigen and read by Zeichnen on every redraw.
    ''' </summary>
    Private _IsLRT As Boolean = False
    Private _ID As Integer = 0
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.Alle
    Private _Orte As New List(Of String)
    Private _Gruppen As New List(Of Integer)
    Private _JahrVon As Integer = 0
    Private _JahrBis As Integer = 0

    ''' <summary>
    ''' Position in _Orte of the area currently shown; -1 means no area, which disables both
    ''' navigation directions.
    ''' </summary>
    Private _Index As Integer = -1
    ''' <summary>
    ''' Rebuilt on every draw; it stays empty when only a message title is shown.
    ''' </summary>
    Private _Titel As String = ""

    ''' <summary>
    ''' Grade colors for 1 (A), 2 (B) and 3 (C), chosen in BewertungsFarbe.
    ''' </summary>
    Private Shared ReadOnly cFarbeA As Color = Color.FromArgb(0, 150, 110)
    Private Shared ReadOnly cFarbeB As Color = Color.FromArgb(240, 200, 0)
    Private Shared ReadOnly cFarbeC As Color = Color.FromArgb(215, 45, 40)
    Private Shared ReadOnly cFarbeLinie As Color = Color.FromArgb(70, 110, 170)

#End Region

#Region "Ctor"

    Public Sub New()
        _Chart = New ChartControl With {
            .Name = "ChartVerlauf",
            .Dock = DockStyle.Fill,
            .AccessibleName = "Bewertungsverlauf",
            .AccessibleDescription = "Bewertungen des Untersuchungsgebietes über die Jahre, je Bewertung ein Diagramm."
        }
        CType(_Chart.Legend, LegendBase).Visibility = DevExpress.Utils.DefaultBoolean.False
        Controls.Add(_Chart)
    End Sub

#End Region

#Region "Navigation"

    Public ReadOnly Property CanZurueck As Boolean
        Get
            Return _Index > 0
        End Get
    End Property

    Public ReadOnly Property CanVor As Boolean
        Get
            ' False when the list is empty or the last area is shown, e.g. with 3 areas at index 2
            ' the test is 2 < 2.
            Return _Index >= 0 AndAlso _Index < _Orte.Count - 1
        End Get
    End Property

    Public ReadOnly Property Titel As String
        Get
            Return _Titel
        End Get
    End Property

    Public ReadOnly Property Diagramm As ChartControl
        Get
            Return _Chart
        End Get
    End Property

#End Region

#Region "Public"

    Public Sub Zeigen(ByVal App As clsApplication, ByVal IsLRT As Boolean, ByVal ID As Integer, ByVal Mode As clsEnums.eFFHMode, ByVal Orte As List(Of String), ByVal Gruppen As List(Of Integer), ByVal JahrVon As Integer, ByVal JahrBis As Integer, Optional ByVal GUID_Start As String = "")
        _App = App
        _IsLRT = IsLRT
        _ID = ID
        _Mode = Mode
        ' The lists are copied, so later changes to the caller's lists do not affect navigation or
        ' drawing.
        _Orte = New List(Of String)(Orte)
        _Gruppen = New List(Of Integer)(Gruppen)
        ' Reversed years are swapped, e.g. 2020 and 2015 give the range 2015 to 2020.
        _JahrVon = Math.Min(JahrVon, JahrBis)
        _JahrBis = Math.Max(JahrVon, JahrBis)
        _Index = If(_Orte.Count > 0, 0, -1)

        ' When no area matches the GUID, the index stays at the first area.
        If GUID_Start.Trim() <> "" Then
            Dim i_s As Integer = _Orte.FindIndex(Function(s) clsGlobalFunctions.GUID_Equal(s, GUID_Start))
            If i_s >= 0 Then _Index = i_s
        End If

        Zeichnen()
    End Sub

    Public Sub Zurueck()
        If Not CanZurueck Then Exit Sub
        _Index -= 1
        Zeichnen()
    End Sub

    Public Sub Vor()
        If Not CanVor Then Exit Sub
        _Index += 1
        Zeichnen()
    End Sub

#End Region

#Region "Helper"

    Private Sub Zeichnen()
        Dim Ort As clsOrt = Nothing
        Dim GetNote As Func(Of Integer, Integer, Integer) = Nothing

        ' The Finally block runs EndInit even after the early Exit Sub or an exception, so the
        ' chart is never left in init state.
        _Chart.BeginInit()
        Try
            ' Old series and titles are removed first, so nothing from the previous area carries
            ' over.
            CType(_Chart.Series, Collections.CollectionBase).Clear()
            CType(_Chart.Titles, Collections.CollectionBase).Clear()
            _Titel = ""

            If _App Is Nothing OrElse _Index < 0 OrElse _Gruppen.Count = 0 Then
                ' A missing group selection is reported ahead of a missing area.
                _Chart.Titles.Add(New ChartTitle() With {.Text = If(_Gruppen.Count = 0, "Keine Bewertung gewählt", "Kein Untersuchungsgebiet gewählt")})
                Exit Sub
            End If

            Dim s_gebiet As String = _Orte(_Index)
            ' Both monitoring types supply Ort and a Standardbewertung lookup; wrapping the lookup
            ' in GetNote keeps the loop below the same for both.
            If _IsLRT Then
                Dim Monitoringort As New clsFFHLRTMonitoringOrt(_App, _ID, _Mode, s_gebiet)
                Ort = Monitoringort.Ort
                GetNote = Function(Jahr, Gruppe) Monitoringort.Standardbewertung(Jahr, Gruppe).Bewertung_Total
            Else
                Dim Monitoringort As New clsFFHMonitoringOrt(_App, _ID, _Mode, s_gebiet)
                Ort = Monitoringort.Ort
                GetNote = Function(Jahr, Gruppe) Monitoringort.Standardbewertung(Jahr, Gruppe).Bewertung_Total
            End If

            _Titel = Ort.Ortsbezeichnung
            ' Synonyme may be Nothing; If turns it into "" before Trim.
            If If(Ort.Synonyme, "").Trim() <> "" Then _Titel &= " (" & Ort.Synonyme.Trim() & ")"
            ' With several areas the title gains a position, e.g. "Name (Syn), 2 von 5".
            If _Orte.Count > 1 Then _Titel &= ", " & CStr(_Index + 1) & " von " & CStr(_Orte.Count)

            _Chart.Titles.Add(New ChartTitle() With {.Text = _Titel})

            ' Counts the plotted points across all groups, to detect an empty time range.
            Dim DatenAnzahl As Integer = 0
            For i_g As Integer = 0 To _Gruppen.Count - 1
                ' Within each pair, the step line is added before the point series, and
                ' BereicheEinrichten expects that order.
                Dim ser_hintergrund As New Series(GruppenTitel(_Gruppen(i_g)) & " (Verlauf)", ViewType.StepLine) With {
                    .ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Numerical,
                    .ShowInLegend = False
                }
                Dim ser As New Series(GruppenTitel(_Gruppen(i_g)), ViewType.Point) With {
                    .ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                }

                For i_j As Integer = _JahrVon To _JahrBis
                    Dim b As Integer = GetNote(i_j, _Gruppen(i_g))
                    ' Only grades 1 to 3 are plotted; a year with any other value gets no point in
                    ' either series.
                    If b < 1 OrElse b > 3 Then Continue For
                    ' Inverts the grade: 1 maps to y 3 (label A, top) and 3 maps to y 1 (label C,
                    ' bottom).
                    ser_hintergrund.Points.Add(New SeriesPoint(i_j, New Double() {4 - b}))
                    ser.Points.Add(New SeriesPoint(i_j, New Double() {4 - b}) With {.Color = BewertungsFarbe(b)})
                    DatenAnzahl += 1
                Next

                ' Gepunktete Treppenlinie als Bewertungshintergrund
                Dim line_view As StepLineSeriesView = CType(ser_hintergrund.View, StepLineSeriesView)
                line_view.Color = cFarbeLinie
                line_view.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Dot
                line_view.LineStyle.Thickness = 2
                line_view.MarkerVisibility = DevExpress.Utils.DefaultBoolean.False

                ' Bewertungsfarbige Punkte ohne Verbindungslinie
                Dim point_view As PointSeriesView = CType(ser.View, PointSeriesView)
                point_view.PointMarkerOptions.Kind = MarkerKind.Circle
                point_view.PointMarkerOptions.Size = 11
                point_view.PointMarkerOptions.BorderColor = Color.FromArgb(90, 90, 90)
                point_view.PointMarkerOptions.BorderVisible = True

                _Chart.Series.Add(ser_hintergrund)
                _Chart.Series.Add(ser)
            Next

            ' The hint is added as a second, smaller title; the empty series are still kept.
            If DatenAnzahl = 0 Then
                _Chart.Titles.Add(New ChartTitle() With {.Text = "Keine Bewertungen im gewählten Zeitraum", .Font = New Font(Font.FontFamily, 9.0F)})
            End If
        Finally
            _Chart.EndInit()
        End Try

        ' Je Gruppe ein eigenes Diagramm-Panel, dazu die Wertebereiche 1-3.
        If CType(_Chart.Series, ChartCollectionBase).Count = 2 * _Gruppen.Count AndAlso _Gruppen.Count > 0 Then
            BereicheEinrichten()
        End If
    End Sub

    Private Sub BereicheEinrichten()
        ' Without an XY diagram no panes or axes are set.
        Dim diagramm As XYDiagram = TryCast(_Chart.Diagram, XYDiagram)
        If diagramm Is Nothing Then Exit Sub
        ' Panes from the previous draw are removed; the default pane is reused for the first
        ' group.
        CType(diagramm.Panes, Collections.CollectionBase).Clear()
        diagramm.PaneLayout.AutoLayoutMode = PaneAutoLayoutMode.Linear
        diagramm.PaneLayout.Direction = DevExpress.XtraCharts.PaneLayoutDirection.Horizontal
        For i As Integer = 0 To _Gruppen.Count - 1
            Dim pane_aktuell As XYDiagramPaneBase
            If i = 0 Then
                pane_aktuell = diagramm.DefaultPane
            Else
                Dim pane_neu As New XYDiagramPane("Bereich" & CStr(i))
                diagramm.Panes.Add(pane_neu)
                pane_aktuell = pane_neu
            End If
            pane_aktuell.Title.Text = GruppenTitel(_Gruppen(i))
            pane_aktuell.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
            pane_aktuell.RuntimeCollapse = DevExpress.Utils.DefaultBoolean.False

            ' Linie und Punkte der Gruppe in dasselbe Panel
            CType(_Chart.Series(2 * i).View, XYDiagramSeriesViewBase).Pane = pane_aktuell
            CType(_Chart.Series(2 * i + 1).View, XYDiagramSeriesViewBase).Pane = pane_aktuell
            diagramm.AxisX.SetVisibilityInPane(True, pane_aktuell)
            diagramm.AxisY.SetVisibilityInPane(True, pane_aktuell)
        Next

        ' Wertebereich: A oben (3) bis C unten (1), fest skaliert, Gitter je Ebene
        With diagramm.AxisY
            .WholeRange.Auto = False
            ' The fixed range 0.5 to 3.5 leaves half a step of margin around levels 1 to 3.
            .WholeRange.SetMinMaxValues(0.5, 3.5)
            .VisualRange.Auto = False
            .VisualRange.SetMinMaxValues(0.5, 3.5)
            .CustomLabels.Clear()
            ' The label positions match 4 minus the grade, so A labels the top level.
            .CustomLabels.Add(New CustomAxisLabel("A", 3.0))
            .CustomLabels.Add(New CustomAxisLabel("B", 2.0))
            .CustomLabels.Add(New CustomAxisLabel("C", 1.0))
            .GridLines.Visible = True
        End With

        ' X-Achse: Jahre ohne Nachkommastellen und Bruchteile
        With diagramm.AxisX
            .WholeRange.Auto = False
            ' Half a year of padding keeps the end points off the edges, e.g. 2015 to 2020 becomes
            ' 2014.5 to 2020.5.
            .WholeRange.SetMinMaxValues(_JahrVon - 0.5, _JahrBis + 0.5)
            .VisualRange.Auto = False
            .VisualRange.SetMinMaxValues(_JahrVon - 0.5, _JahrBis + 0.5)
            .NumericScaleOptions.AutoGrid = False
            ' Keeps the labels to about six: 15 years give ceil(15 / 6) = 3, so a label every
            ' third year; one year gives a spacing of 1.
            .NumericScaleOptions.GridSpacing = Math.Max(1, CInt(Math.Ceiling((_JahrBis - _JahrVon + 1) / 6.0)))
            .Label.TextPattern = "{A:0}"
            .Label.Staggered = False
            .GridLines.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Which enum is used depends on the LRT flag; an unknown group value returns an empty title.
    ''' </summary>
    Private Function GruppenTitel(ByVal nGruppe As Integer) As String
        If _IsLRT Then
            Select Case CType(nGruppe, clsEnums.eKBSLRTGruppe)
                Case clsEnums.eKBSLRTGruppe.Gesamt : Return "Gesamtbewertung"
                Case clsEnums.eKBSLRTGruppe.A : Return "Habitatstrukturen"
                Case clsEnums.eKBSLRTGruppe.B : Return "Arteninventar"
                Case clsEnums.eKBSLRTGruppe.C : Return "Beeinträchtigungen"
            End Select
        Else
            Select Case CType(nGruppe, clsEnums.eKBSGruppe)
                Case clsEnums.eKBSGruppe.Gesamt : Return "Gesamtbewertung"
                Case clsEnums.eKBSGruppe.A : Return "Population"
                Case clsEnums.eKBSGruppe.B : Return "Habitat"
                Case clsEnums.eKBSGruppe.C : Return "Beeinträchtigungen"
            End Select
        End If
        Return ""
    End Function

    ''' <summary>
    ''' 1 gives the A color and 2 the B color; every other value, including 3, gives the C color.
    ''' </summary>
    Private Shared Function BewertungsFarbe(ByVal nBewertung As Integer) As Color
        Select Case nBewertung
            Case 1 : Return cFarbeA
            Case 2 : Return cFarbeB
            Case Else : Return cFarbeC
        End Select
    End Function

#End Region

End Class
End Namespace
