' ListBoxEx draws its ListItem entries itself: it fills the background, draws an optional icon
' scaled to the screen DPI, and places the text in the remaining width. The constructor fixes the
' row height so the icon and its margins fit. Sorted maps a boolean onto the base sort order.
' Every selection change is raised again as SelectedValueChanged.
Imports DevExpress.XtraEditors

Namespace DevEx
    ''' <summary>Zeigt die Eintraege als einzeilige Liste mit optionalem Symbol an.</summary>
    Public Class ListBoxEx
        Inherits DevExpress.XtraEditors.ListBoxControl

#Region "Ereignisse"

        Public Event SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Konstruktor"

        Private Const cRand As Integer = 3
        Private Const cAbstand As Integer = 4
        Private Const cSymbolkante As Integer = 16

        Public Sub New()
            MyBase.New
            ' The icon edge is scaled but the margins are not. At 96 dpi the row is 16 + 3 * 2 =
            ' 22 pixels; at 144 dpi it is 24 + 6 = 30.
            Me.ItemHeight = LogicalToDeviceUnits(cSymbolkante) + (cRand * 2)
        End Sub

#End Region

#Region "Properties"

        Public Shadows Property Sorted() As Boolean
            Get
                ' Any sort order other than None, including Descending, reads as true.
                Return MyBase.SortOrder <> Windows.Forms.SortOrder.None
            End Get
            Set(ByVal value As Boolean)
                MyBase.SortOrder = If(value = True, Windows.Forms.SortOrder.Ascending, Windows.Forms.SortOrder.None)
            End Set
        End Property

#End Region

#Region "Eintragsdarstellung"

        ''' <summary>Zeichnet die Eintraege als eine Zeile je Eintrag mit optionalem Symbol aus dem Symbol des Eintrags. Das Symbol ist 16 Pixel gross, bei 96 dpi.</summary>
        Private Sub ListBoxEx_DrawItem(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs) Handles MyBase.DrawItem
            Dim oEintrag As ListItem = TryCast(e.Item, ListItem)
            If oEintrag Is Nothing Then Return
            ' Only ListItem entries are marked handled; other item types keep the default drawing.
            e.Handled = True

            'Hintergrund zeichnen
            e.Appearance.FillRectangle(e.Cache, e.Bounds)

            'Symbol zeichnen
            Dim iSpalte As Integer = e.Bounds.Left + cRand
            If oEintrag.Image IsNot Nothing Then
                Dim iSymbolkante As Integer = LogicalToDeviceUnits(cSymbolkante)
                ' This centres the icon vertically. With a 22-pixel row and a 16-pixel icon the
                ' offset is 3, and Max keeps the icon at the row top when the row is shorter.
                Dim oSymbolkasten As Rectangle = New Rectangle(iSpalte, e.Bounds.Top + Math.Max(0, (e.Bounds.Height - iSymbolkante) \ 2), iSymbolkante, iSymbolkante)
                e.Cache.Graphics.DrawImage(oEintrag.Image, oSymbolkasten)
                ' The text starts after the icon plus the gap, at left + 3 + 16 + 4 = left + 23 at
                ' 96 dpi.
                iSpalte += iSymbolkante + cAbstand
            End If

            'Bezeichnung zeichnen
            Dim oBezkasten As Rectangle = New Rectangle(iSpalte, e.Bounds.Top, Math.Max(0, e.Bounds.Right - iSpalte - cRand), e.Bounds.Height)
            e.Appearance.DrawString(e.Cache, oEintrag.ToString, oBezkasten)

        End Sub

        Private Sub ListBoxEx_CustomItemDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.CustomItemDisplayTextEventArgs) Handles MyBase.CustomItemDisplayText
            ' Only ListViewItem entries get their Text as display text; any other item keeps its
            ' default text.
            Dim oItem As System.Windows.Forms.ListViewItem = TryCast(e.Item, System.Windows.Forms.ListViewItem)
            If oItem Is Nothing Then Return
            e.DisplayText = oItem.Text
        End Sub

        Private Sub ListBoxEx_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SelectedIndexChanged
            ' The event is raised with this control as sender and the original arguments.
            RaiseEvent SelectedValueChanged(Me, e)
        End Sub

#End Region

    End Class
End Namespace
