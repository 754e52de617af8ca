Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevEx

    ''' <summary>
    ''' Ermittelt die Höhe, die ein Mengengitter braucht, um alle Zeilen anzuzeigen.
    ''' </summary>
    Public Class clsGitterhoehe

        ''' <summary>
        ''' Ermittelt die Höhe des Steuerelements, die das enthaltene Gitter zur Anzeige
        ''' seiner Zeilen benötigt
        ''' </summary>
        ''' <param name="oControl">Steuerelement, in dem das Gitter angebracht ist</param>
        ''' <param name="oView">Ansicht des Gitters</param>
        ''' <param name="iMaxZeilen">maximale Zeilenanzahl, die im Gitter berücksichtigt werden soll</param>
        ''' <returns>Höhe des Steuerelements, die zur Anzeige der Zeilen erforderlich ist</returns>
        Public Shared Function Messen(ByVal oControl As Control, _
                                      ByVal oView As GridView, _
                                      ByVal iMaxZeilen As Integer) As Integer

            If oControl Is Nothing Then Return 0
            If oView Is Nothing OrElse oView.GridControl Is Nothing Then Return oControl.Height

            ' The space around the grid inside the control is kept as is. For example, control 300
            ' and grid 250 adds 50 to what the grid needs.
            Dim iHoehe As Integer = oControl.Height - oView.GridControl.Height
            Dim iGitter As Integer = Gitterhoehe(oView, iMaxZeilen)
            If iHoehe < 0 Then iHoehe = 0

            ' If the grid cannot be measured, the control keeps its current height.
            Return If(iGitter < 1, oControl.Height, iHoehe + iGitter)

        End Function

        ''' <summary>
        ''' Ermittelt die Höhe, die das Gitter für die Anzeige aller Zeilen benötigt. Sorgt ggf. für
        ''' die Berechnung seiner Anzeige.
        ''' </summary>
        ''' <param name="oView">Gitteransicht mit den anzuzeigenden Zeilen</param>
        ''' <param name="iMaxZeilen">Maximale Anzeigezeilenanzahl, wenn es eine Zahl größer als null ist</param>
        ''' <returns>Erforderliche Mindesthöhe der Gitteransicht oder <c>0</c>, wenn es nicht möglich ist</returns>
        Private Shared Function Gitterhoehe(ByVal oView As GridView, _
                                            ByVal iMaxZeilen As Integer) As Integer

            Dim oInfo As GridViewInfo = TryCast(oView.GetViewInfo(), GridViewInfo)
            If oInfo Is Nothing Then Return 0

            ' The view info is only filled after a layout run, which LayoutChanged forces.
            If Not AnzeigeBerechnet(oInfo) Then

                ' Die Anzeige lässt sich nur berechnen, wenn das Gitter sichtbar ist
                If Not oView.GridControl.Visible Then Return 0

                oView.LayoutChanged()

                ' The view info is fetched and checked again after the layout run. If it is still
                ' not ready, the height counts as unmeasurable.
                oInfo = TryCast(oView.GetViewInfo(), GridViewInfo)
                If oInfo Is Nothing OrElse Not AnzeigeBerechnet(oInfo) Then Return 0

            End If

            ' A visible empty-rows area means all rows already fit. For example, grid 400 and
            ' empty area 120 gives a need of 280.
            Dim iLeerrows As Integer = oInfo.ViewRects.EmptyRows.Height
            If iLeerrows > 0 Then Return Begrenze(Math.Max(oView.GridControl.Height - iLeerrows, 0), _
                                                  oView, oInfo, iMaxZeilen)

            Dim iAnzahl As Integer = oView.RowCount
            ' No rows gives 0, so Messen keeps the control height.
            If iAnzahl < 1 Then Return 0

            Dim iZeilenhoehe As Integer = Zeilenhoehe(oView, oInfo)
            If iZeilenhoehe < 1 Then Return 0

            ' For example, a frame of 50 and 10 rows of 20 gives 250.
            Return Begrenze(Rahmenhoehe(oView, oInfo) + iAnzahl * iZeilenhoehe, oView, oInfo, iMaxZeilen)

        End Function

        ''' <summary>
        ''' Prüft, ob sich die Anzeige berechnet hat und die Messung der Gitterhöhe möglich ist
        ''' </summary>
        ''' <param name="oInfo">Anzeigeinformationen des Gitters</param>
        ''' <returns>
        ''' <c>True</c>, wenn sich die Gitteranzeige berechnet hat, sonst <c>False</c>
        ''' </returns>
        Private Shared Function AnzeigeBerechnet(ByVal oInfo As GridViewInfo) As Boolean

            Return oInfo.IsReady

        End Function

        ''' <summary>
        ''' Begrenzt die Gitterhöhe auf die Höhe der maximalen Zeilenanzahl plus Rahmen
        ''' </summary>
        ''' <param name="iHoehe">Gemessene Gitterhöhe</param>
        ''' <param name="oView">Ansicht mit allen Zeilen</param>
        ''' <param name="oInfo">Anzeigeinformationen des Gitters</param>
        ''' <param name="iMaxZeilen">Maximale Anzahl zu berücksichtigender Zeilen, wenn es eine Zahl größer als null ist</param>
        ''' <returns>Gemessene Gitterhöhe, höchstens die Höhe für die übergebene Anzahl an Zeilen</returns>
        Private Shared Function Begrenze(ByVal iHoehe As Integer, _
                                         ByVal oView As GridView, _
                                         ByVal oInfo As GridViewInfo, _
                                         ByVal iMaxZeilen As Integer) As Integer

            ' Zero or a negative value means no limit.
            If iMaxZeilen < 1 Then Return iHoehe

            Dim iZeilenhoehe As Integer = Zeilenhoehe(oView, oInfo)
            If iZeilenhoehe < 1 Then Return iHoehe

            Dim iHoeheBegrenztesGitter As Integer = Rahmenhoehe(oView, oInfo) + iMaxZeilen * iZeilenhoehe
            ' For example, max 5 rows of 20 and a frame of 50 caps at 150, so a measured 250
            ' becomes 150.
            Return If(iHoehe > iHoeheBegrenztesGitter, iHoeheBegrenztesGitter, iHoehe)

        End Function

        ''' <summary>
        ''' Höhe des Gitters, ohne die angezeigten Zeilen
        ''' </summary>
        ''' <param name="oView">Ansicht mit allen Zeilen</param>
        ''' <param name="oInfo">Anzeigeinformationen des Gitters</param>
        ''' <returns>Höhe des Gitters ohne die Anzeige der Zeilen</returns>
        Private Shared Function Rahmenhoehe(ByVal oView As GridView, _
                                            ByVal oInfo As GridViewInfo) As Integer

            ' Everything outside the row area (headers, footers, borders) counts as frame. The
            ' value is clamped at 0.
            Dim iRahmen As Integer = oView.GridControl.Height - oInfo.ViewRects.Rows.Height
            Return If(iRahmen < 0, 0, iRahmen)

        End Function

        ''' <summary>
        ''' Liefert die Höhe einer Zeile zurück
        ''' </summary>
        ''' <param name="oView">Ansicht mit allen Zeilen</param>
        ''' <param name="oInfo">Anzeigeinformationen des Gitters</param>
        ''' <returns>Höhe einer Zeile</returns>
        Private Shared Function Zeilenhoehe(ByVal oView As GridView, _
                                            ByVal oInfo As GridViewInfo) As Integer

            ' The larger value is used, so rows taller than RowHeight are not under-counted.
            Return Math.Max(oView.RowHeight, oInfo.ActualDataRowMinRowHeight)

        End Function

    End Class

End Namespace
