Imports DevExpress.XtraEditors



Namespace DevEx
    ''' <summary>Erweitert den Teiler um eine einstellbare Teilerbreite, eine optionale Trennlinie, eine Einfaerbung zum Messen und einen abschaltbaren Anfasser.</summary>
    <ComponentModel.ToolboxItem(True)>
    Public Class SplitterEx
        Inherits DevExpress.XtraEditors.SplitContainerControl

        ''' <summary>Breite des Teilers in Pixeln bei 96 dpi. Ab Werk 12 Pixel.</summary>
        Private Const cTeilerbreite As Integer = 12

#Region "Verschiedenes"

        ''' <summary>Benennt die Lagen, in denen die Trennlinie am Teiler stehen kann. Ab Werk an der Mitte des Teilers.</summary>
        Public Enum eLinienlage
            Mitte
            Panel1
            Panel2
            Beide
        End Enum

#End Region

#Region "Felder"

        ''' <summary>
        ''' Stored in 96-dpi pixels and scaled to the device in Teileransicht.GetSplitterSize.
        ''' </summary>
        Private miTeilerbreite As Integer = cTeilerbreite
        Private mbTrennlinie As Boolean = False
        ''' <summary>
        ''' Nothing for a Color gives Color.Empty, which AktuelleLinienfarbe treats as "use the skin
        ''' colour".
        ''' </summary>
        Private moLinienfarbe As Color = Nothing
        Private mnLinienlage As eLinienlage = eLinienlage.Mitte
        Private mbTeilerhervorheben As Boolean = False
        Private mbAnfasser As Boolean = True

#End Region

#Region "Properties"

        ''' <summary>Meldet oder aendert die Breite des Teilers in Pixeln bei 96 dpi. 0 uebernimmt die Vorgabe des Skins. Ab Werk 12 Pixel.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.DefaultValue(cTeilerbreite)>
        <ComponentModel.Description("Breite des Teilers in Pixeln bei 96 dpi. 0 übernimmt die Vorgabe des Skins.")>
        Public Property Teilerbreite As Integer
            Get
                Return miTeilerbreite
            End Get
            Set(ByVal value As Integer)
                ' Negative values become 0, which means the skin's default width. An unchanged
                ' value skips the relayout.
                If value < 0 Then value = 0
                If value = miTeilerbreite Then Return
                miTeilerbreite = value
                ' Width affects layout, so a relayout is needed here, while the purely visual
                ' properties only invalidate.
                NeuBerechnen()
            End Set
        End Property

        ''' <summary>Meldet oder aendert, ob am Teiler eine Trennlinie gezeichnet wird. Ab Werk nicht.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.DefaultValue(False)>
        <ComponentModel.Description("Zeichnet eine Trennlinie auf dem Teiler. Ab Werk aus.")>
        Public Property Trennlinie As Boolean
            Get
                Return mbTrennlinie
            End Get
            Set(ByVal value As Boolean)
                If value = mbTrennlinie Then Return
                mbTrennlinie = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>Meldet oder aendert die Farbe der Trennlinie. Ab Werk mit der Randfarbe des Skins.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.Description("Farbe der Trennlinie. Leer nimmt die Randfarbe des Skins.")>
        Public Property Linienfarbe As Color
            Get
                Return moLinienfarbe
            End Get
            Set(ByVal value As Color)
                If value.Equals(moLinienfarbe) Then Return
                moLinienfarbe = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>Meldet oder aendert die Lage der Trennlinie am Teiler. Ab Werk mittig.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.DefaultValue(eLinienlage.Mitte)>
        <ComponentModel.Description("Wo die Trennlinie steht: mittig oder an einem der beiden Raender.")>
        Public Property Linienlage As eLinienlage
            Get
                Return mnLinienlage
            End Get
            Set(ByVal value As eLinienlage)
                If value = mnLinienlage Then Return
                mnLinienlage = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>Meldet oder aendert, ob die Flaeche des Teilers auffaellig eingefaerbt wird. Ab Werk nicht. Nur zum Messen.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.DefaultValue(False)>
        <ComponentModel.Description("Faerbt die Flaeche des Teilers auffaellig ein. Nur zum Messen.")>
        Public Property Teilerhervorheben As Boolean
            Get
                Return mbTeilerhervorheben
            End Get
            Set(ByVal value As Boolean)
                If value = mbTeilerhervorheben Then Return
                mbTeilerhervorheben = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>Meldet oder aendert die Zeichnung des Anfassers mittig am Teiler. Am festgestellten Teiler wird der Anfasser nicht gezeichnet.</summary>
        <ComponentModel.Category("Erscheinungsbild")>
        <ComponentModel.DefaultValue(True)>
        <ComponentModel.Description("Zeichnet in der Mitte des Teilers den Anfasser des Skins. Bei festgestelltem Teiler bleibt er weg.")>
        Public Property Anfasser As Boolean
            Get
                Return mbAnfasser
            End Get
            Set(ByVal value As Boolean)
                If value = mbAnfasser Then Return
                mbAnfasser = value
                ' Anfasser and IsSplitterFixed both go through AnfasserAnwenden, so the glyph
                ' always reflects both settings.
                AnfasserAnwenden()
            End Set
        End Property

        ''' <summary>Liest oder setzt das Feststellen des Teilers. Der Anfasser folgt diesem Zustand.</summary>
        Public Overrides Property IsSplitterFixed As Boolean
            Get
                Return MyBase.IsSplitterFixed
            End Get
            Set(ByVal value As Boolean)
                ' The base value is set first so that AnfasserAnwenden reads the new fixed state.
                MyBase.IsSplitterFixed = value
                AnfasserAnwenden()
            End Set
        End Property

        ''' <summary>Wird im Eigenschaftsfenster ausgeblendet. Die Anzeige des Anfassers regelt <see cref="Anfasser"/>.</summary>
        <ComponentModel.Browsable(False)>
        <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)>
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Overrides Property ShowSplitGlyph As DevExpress.Utils.DefaultBoolean
            Get
                Return MyBase.ShowSplitGlyph
            End Get
            Set(ByVal value As DevExpress.Utils.DefaultBoolean)
                ' A value set here directly is overwritten at the next change of Anfasser or
                ' IsSplitterFixed.
                MyBase.ShowSplitGlyph = value
            End Set
        End Property

#End Region

#Region "Konstruktor"

        Public Sub New()

            MyBase.New

            ' Applies the initial state. The field initializers have already run after MyBase.New,
            ' so the defaults give a visible glyph.
            AnfasserAnwenden()

        End Sub

#End Region

#Region "Fachlich"

        ''' <summary>Richtet das Einklappen auf das zweite Teilfenster ein und zeigt es oder klappt es ein.</summary>
        Public Sub Panel2Zeigen(ByVal Sichtbar As Boolean)

            ' Collapsed acts on the panel named by CollapsePanel, so that panel is set first. Each
            ' value is assigned only when it differs, to avoid needless layout work.
            If Not MyBase.CollapsePanel = SplitCollapsePanel.Panel2 Then MyBase.CollapsePanel = SplitCollapsePanel.Panel2
            If Not MyBase.PanelVisibility = SplitPanelVisibility.Both Then MyBase.PanelVisibility = SplitPanelVisibility.Both
            If Not MyBase.Collapsed = Not Sichtbar Then MyBase.Collapsed = Not Sichtbar

        End Sub

#End Region

#Region "Anfasser"

        ''' <summary>Zeigt den Anfasser nur, wenn er gewuenscht ist und der Teiler nicht festgestellt ist.</summary>
        Private Sub AnfasserAnwenden()

            ' Uses False rather than Default so the skin cannot show the glyph on its own.
            Dim oAnfasser As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.False
            If mbAnfasser = True AndAlso Not MyBase.IsSplitterFixed Then oAnfasser = DevExpress.Utils.DefaultBoolean.True
            If Not MyBase.ShowSplitGlyph = oAnfasser Then
                MyBase.ShowSplitGlyph = oAnfasser
            End If

        End Sub

#End Region

#Region "Zeichnung"

        Protected Overrides Function CreateContainerInfo() As DevExpress.XtraEditors.SplitContainerViewInfo

            ' Supplies the view info that returns the configured splitter width.
            Return New Teileransicht(Me)

        End Function

        ''' <summary>Faerbt auf Wunsch den Teiler ein und zeichnet auf Wunsch eine Trennlinie.</summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' The base paints first so that the colouring and the line are drawn on top of the
            ' skin's splitter.
            MyBase.OnPaint(e)
            If MyBase.IsPanelCollapsed = True Then Return
            If e Is Nothing Then Return
            If e.Graphics Is Nothing Then Return

            Dim oTeiler As System.Drawing.Rectangle = MyBase.SplitterBounds
            ' Empty splitter bounds, for example before the first layout, skip all drawing.
            If oTeiler.Width < 1 Then Return
            If oTeiler.Height < 1 Then Return

            'Teilerhintergrund zum Messen einfaerben
            If mbTeilerhervorheben Then
                Using oHinterStift As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Drawing.Color.Magenta)
                    e.Graphics.FillRectangle(oHinterStift, oTeiler)
                End Using
            End If

            'Die Trennlinie verlaeuft je nach Ausrichtung.
            If mbTrennlinie = False Then Return
            Using oVordergrundstift As Drawing.Pen = New Drawing.Pen(AktuelleLinienfarbe)
                ' When Horizontal is set the splitter is drawn with vertical lines, Panel1 at its
                ' left edge and Panel2 at its right edge.
                If MyBase.Horizontal Then
                    Select Case mnLinienlage
                        Case eLinienlage.Panel1
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Top, oTeiler.Left, oTeiler.Bottom - 1)
                        Case eLinienlage.Panel2
                            ' Right and Bottom are exclusive, so the last pixel inside is at Right
                            ' - 1. With Left 200 and Width 12, the edge line is at 211 and the
                            ' middle line at 206.
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Right - 1, oTeiler.Top, oTeiler.Right - 1, oTeiler.Bottom - 1)
                        Case eLinienlage.Beide
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Top, oTeiler.Left, oTeiler.Bottom - 1)
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Right - 1, oTeiler.Top, oTeiler.Right - 1, oTeiler.Bottom - 1)
                        Case Else
                            Dim ix As Integer = oTeiler.Left + (oTeiler.Width \ 2)
                            Linie(e.Graphics, oVordergrundstift, ix, oTeiler.Top, ix, oTeiler.Bottom - 1)
                    End Select
                Else
                    Select Case mnLinienlage
                        Case eLinienlage.Panel1
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Top, oTeiler.Right - 1, oTeiler.Top)
                        Case eLinienlage.Panel2
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Bottom - 1, oTeiler.Right - 1, oTeiler.Bottom - 1)
                        Case eLinienlage.Beide
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Top, oTeiler.Right - 1, oTeiler.Top)
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, oTeiler.Bottom - 1, oTeiler.Right - 1, oTeiler.Bottom - 1)
                        Case Else
                            Dim iy As Integer = oTeiler.Top + (oTeiler.Height \ 2)
                            Linie(e.Graphics, oVordergrundstift, oTeiler.Left, iy, oTeiler.Right - 1, iy)
                    End Select
                End If
            End Using

        End Sub

        Private Shared Sub Linie(ByVal Zeichenflaeche As Drawing.Graphics, ByVal Stift As Drawing.Pen, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer)

            Zeichenflaeche.DrawLine(Stift, X1, Y1, X2, Y2)

        End Sub

        ''' <summary>Zeichnet Trennlinie und Einfaerbung nach dem Verschieben des Teilers erneut.</summary>
        Protected Overrides Sub OnSplitterPositionChanged()
            MyBase.OnSplitterPositionChanged()
            ' Repaints only when custom drawing is switched on, because the base does not redraw
            ' these extras.
            If mbTrennlinie = False AndAlso mbTeilerhervorheben = False Then Return
            MyBase.Invalidate()
        End Sub

        ''' <summary>Ermittelt die Farbe der Trennlinie. Ab Werk nach der Vorgabe des Skins.</summary>
        Private Function AktuelleLinienfarbe() As Drawing.Color

            ' An empty colour falls back to the skin colour, and to ControlDark if the skin lookup
            ' throws.
            If Not moLinienfarbe.IsEmpty Then Return moLinienfarbe
            Try
                Return DevExpress.LookAndFeel.LookAndFeelHelper.GetSystemColor(MyBase.LookAndFeel, Drawing.SystemColors.ControlDark)
            Catch ex As Exception
                Return Drawing.SystemColors.ControlDark
            End Try

        End Function

#End Region

#Region "Vorgang"

        ''' <summary>
        ''' Berechnet die Teilung neu. Wird bei Aenderung der Breite vorgenommen.
        ''' </summary>
        Private Sub NeuBerechnen()

            If MyBase.IsDisposed Then Return
            MyBase.PerformLayout()
            ' True also invalidates the child panels, which the width change moves.
            MyBase.Invalidate(True)

        End Sub

        Private NotInheritable Class Teileransicht
            Inherits DevExpress.XtraEditors.SplitContainerViewInfo

            Public Sub New(ByVal Behaelter As SplitContainerControl)
                MyBase.New(Behaelter)
            End Sub

            ''' <summary>Liefert die eingestellte Breite des Teilers, umgerechnet auf die Bildschirmaufloesung. Bei einer Breite unter 1 gilt die Vorgabe des Skins.</summary>
            Protected Overrides Function GetSplitterSize() As Integer

                Dim oTeiler As SplitterEx = TryCast(MyBase.Container, SplitterEx)
                If oTeiler Is Nothing Then Return MyBase.GetSplitterSize()
                ' A width below 1 returns the skin's own splitter size.
                If oTeiler.Teilerbreite < 1 Then Return MyBase.GetSplitterSize() 'Skinwahl

                ' Scales by DeviceDpi / 96. A width of 12 gives 18 at 144 dpi, and 5 gives 6 at
                ' 120 dpi (6.25 rounded).
                Dim iBreite As Integer = CInt(oTeiler.Teilerbreite * oTeiler.DeviceDpi / 96.0)
                ' Keeps at least 1 pixel, since rounding at low DPI can yield 0. For example, 1 at
                ' 48 dpi is 0.5, which rounds to 0.
                If iBreite < 1 Then iBreite = 1

                Return iBreite

            End Function

        End Class

#End Region

    End Class
End Namespace
