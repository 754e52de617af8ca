#Region "Imports"

Imports System.Drawing
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls.DevEx

Imports DevExpress.XtraLayout

#End Region ' Imports

Namespace DevEx

#Region "Geometrie der LayoutControl-Zeilen"

  ''' <summary>
  ''' Zeilengeometrie für die Fischkataster-<c>LayoutControl</c>s: gemeinsame
  ''' Zeilenhöhe, Verdichtung der Zeilen und Angleichung der Beschriftungsbreiten.
  ''' </summary>
  ''' <remarks>
  ''' Baut auf <see cref="clsLayoutZeilen"/> auf. Die Zeilenhöhe ergibt sich aus
  ''' <see cref="clsLayoutZeilen.Zeilenhoehe"/> abzüglich der Verdichtung.
  ''' </remarks>
  Friend NotInheritable Class FischkatasterZeilen

    ''' <summary> Verdichtung der Zeilenhöhe in Pixeln. </summary>
    Private Const cVerdichtung As Integer = 0
    ''' <summary>
    ''' Konstruktorverbot &#150; die Zeilengeometrie ist rein statisch.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Gemeinsame Eingabe- und Labelzeilenhöhe des Fischkatasters &#150;
    ''' <see cref="clsLayoutZeilen.Zeilenhoehe"/> abzüglich der Verdichtung.
    ''' </summary>
    ''' <param name="oSchrift">Die Referenz-Schriftart.</param>
    ''' <returns>Eingabe- und Labelzeilenhöhe in Pixeln, 0 wenn keine Höhe ermittelt wurde.</returns>
    Public Shared Function Zeilenhoehe(ByVal oSchrift As Font) As Integer
      Dim vH As Integer = clsLayoutZeilen.Zeilenhoehe(oSchrift)
      ' A base height below 1 gives 0, so callers can read 0 as "no height determined". For
      ' example, a base of 22 px with a compaction of 0 gives 22 px.
      Return If(vH < 1, 0, vH - cVerdichtung)
    End Function

    ''' <summary>
    ''' Setzt alle Zeilen eines Layouts, die noch die Standardhöhe haben,
    ''' auf die Fischkataster-Zeilenhöhe.
    ''' </summary>
    ''' <param name="oLayout">Das zu verdichtende <see cref="LayoutControl"/>.</param>
    ''' <param name="oSchrift">Die Referenz-Schriftart.</param>
    Public Shared Sub Verdichten(ByVal oLayout As LayoutControl, ByVal oSchrift As Font)
      If oLayout Is Nothing Then Return
      ' The base height before compaction identifies the rows that still have the standard height.
      ' The reduced height below is what those rows receive.
      Dim vBasis_HoeheFix As Integer = clsLayoutZeilen.Zeilenhoehe(oSchrift)
      Dim vBasis_Hoehe As Integer = Zeilenhoehe(oSchrift)
      ' If no height can be determined, the layout stays unchanged.
      If vBasis_Hoehe < 1 Then Return
      ' Nur Zeilen mit eigener Größenvorgabe und Standardhöhe werden angepasst
      For Each vItem As BaseLayoutItem In oLayout.Items
        Dim vZeile As LayoutControlItem = TryCast(vItem, LayoutControlItem)
        If vZeile Is Nothing OrElse vZeile.Control Is Nothing Then Continue For
        If vZeile.SizeConstraintsType <> SizeConstraintsType.Custom Then Continue For
        ' Rows whose minimum height differs from the base height are skipped, so rows with an
        ' individually set height keep it.
        If vZeile.MinSize.Height <> vBasis_HoeheFix Then Continue For
        clsLayoutZeilen.SetItemHeight(vZeile, vBasis_Hoehe)
      Next
    End Sub

    ''' <summary>
    ''' Richtet die Beschriftungen mehrerer Layout-Eltern (UserControl-Panels)
    ''' auf eine gemeinsame Breite aus (<see cref="TextAlignModeItem.CustomSize"/>).
    ''' </summary>
    ''' <param name="oLayouts"> Die einzubeziehenden Layout-Eltern-Panels. </param>
    Public Shared Sub BeschriftungenAngleichen(
        ByVal ParamArray oLayouts As LayoutControl())
      Dim vMaxBreite = 0
      Dim vZeilen As New List(Of LayoutControlItem)()
      ' Zeilen ohne Control oder ohne sichtbare Beschriftung bleiben unberücksichtigt
      For Each vElternteil In oLayouts
        If vElternteil Is Nothing Then Continue For
        For Each vItem As BaseLayoutItem In vElternteil.Items
          Dim vZeile As LayoutControlItem = TryCast(vItem, LayoutControlItem)
          If vZeile Is Nothing OrElse vZeile.Control Is Nothing Then Continue For
          If Not vZeile.TextVisible Then Continue For
          ' Prüfung ob die Beschriftung größer als die bisher größte Beschriftung ist
          Dim vFont = vZeile.PaintAppearanceItemCaption.Font
          Using vItemFont As New Font(vFont, vFont.Style Or FontStyle.Bold)
            ' Gemessen wird in fetter Schrift, damit die Breite in jedem Fall ausreicht
            vMaxBreite = Math.Max(vMaxBreite, TextRenderer.MeasureText(vZeile.Text, vItemFont).Width)
          End Using
          ' Only rows that were measured are collected, so the common width is applied to exactly
          ' those rows across all panels.
          vZeilen.Add(vZeile)
        Next
      Next
      ' If nothing was measured, for example with no matching rows or only empty captions, no
      ' caption width is set.
      If vMaxBreite < 1 Then Return
      ' Setzt die Beschriftungsbreite aller ermittelten Zeilenelemente gleich
      For Each vZeile In vZeilen
        ' TextSize only takes effect when the text align mode is CustomSize.
        vZeile.TextAlignMode = TextAlignModeItem.CustomSize
        ' Die Höhe der Beschriftung bleibt erhalten
        vZeile.TextSize = New Size(vMaxBreite, vZeile.TextSize.Height)
      Next vZeile
    End Sub

  End Class

#End Region ' Geometrie der LayoutControl-Zeilen

End Namespace
