' Collects log lines and shows them in a list that the user can copy from. Lines added before the
' form is shown are buffered in _Logs and moved into the list when Shown runs. After that, AddLog
' writes straight into the list and follows the end of it. A right-click menu and Ctrl+C/Ctrl+A
' both go through InZwischenablage, which copies either the selected lines or all lines to the
' clipboard.
Imports System.ComponentModel
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu

Namespace Components.Forms.DevEx
''' <summary>
''' Diese Klasse ist ein redesignetes Nachfolgeformular von frmShowLogs.
''' Da es mir noch auf anderen Applikationen weiter verwendet wird
''' </summary>
''' <remarks></remarks>
Public Class frmShowLogsSimple

    ''' <summary>
    ''' Menu ids: Menu_Clicked tells the two entries apart by these values, so they must stay
    ''' distinct.
    ''' </summary>
    Private Const cMenu_Kopieren = 1
    Private Const cMenu_AllesKopieren = 2

#Region " Felder, Eigenschaften "

    ''' <summary>
    ''' This buffer feeds the list only once, in the Shown handler. Replacing it through LogItems
    ''' after that has no visible effect.
    ''' </summary>
    Private _Logs As New List(Of String)
    Private _IsShown As Boolean = False
    Private _Menue As NORNERIO.Standard.DevEx.clsContextMenu = Nothing
    Private _Kontextmenue As DXPopupMenu = Nothing

    Public Property LogItems() As System.Collections.Generic.List(Of System.String)
        Get
            Return _Logs
        End Get
        Set(ByVal Value As System.Collections.Generic.List(Of System.String))
            _Logs = Value
        End Set
    End Property

    Public Property Heading() As String
        Get
            Return Root.Text
        End Get
        Set(ByVal Value As String)
            ' Heading and Caption store the trimmed text, so the getters return it without
            ' surrounding spaces.
            Root.Text = Value.Trim()
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal Value As String)
            lblStatus.Text = Value.Trim()
        End Set
    End Property
    Public Property IsCaptionVisible() As Boolean
        Get
            ' Only Always counts as visible; any other visibility state reads as False.
            Return itemStatus.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                itemStatus.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                itemStatus.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Erzeugt ein Log-Formular.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


#Region " Formular: OK, Abbrechen, Anwenden "

    ''' <summary>
    ''' An explicitly set CancelButton is kept. Otherwise, when the footer's OK button is visible,
    ''' Escape presses the footer's accept button.
    ''' </summary>
    Protected Overrides Sub ApplyCancelButton()
        If CancelButton IsNot Nothing Then Exit Sub

        ' Der Defaultwert "OK" gilt nur, wenn der Schließen-Button verwendet wird.
        If Not FormFooter.OKButtonVisible Then Exit Sub

        CancelButton = FormFooter.AcceptButton
    End Sub

#End Region


    ''' <summary>
    ''' Vervollständigt die Log.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddLog(ByVal LogText As String)

        ' Before Shown the list is not yet filled, so new lines are buffered instead.
        If _IsShown Then
            lstItems.Items.Add(LogText)

            ' Falls bisher das Ende der Liste sichtbar war, mitscrollen.
            If (lstItems.Height / lstItems.ItemHeight) + lstItems.TopIndex >= lstItems.ItemCount - 1 Then
                ' Example: Height 300 and ItemHeight 20 give 15 visible rows. With TopIndex 10 and
                ' 26 items after the add, 15 + 10 = 25 >= 25, so the view jumps to index 25. A
                ' user who scrolled up is left where they are.
                lstItems.TopIndex = lstItems.ItemCount - 1
            End If

        Else
            _Logs.Add(LogText)
        End If

    End Sub

    Private Sub InZwischenablage(ByVal NurMarkierte As Boolean)
        Dim Meldungen As New List(Of String)

        If NurMarkierte Then
            Dim Indices As New List(Of Integer)()
            ' Sorting puts the copied lines in list order, whatever order SelectedIndices reports
            ' them in.
            For Each i As Integer In lstItems.SelectedIndices
                Indices.Add(i)
            Next
            Indices.Sort()
            For Each i As Integer In Indices
                Meldungen.Add(lstItems.GetItemText(i))
            Next
        Else
            For i As Integer = 0 To lstItems.ItemCount - 1
                Meldungen.Add(lstItems.GetItemText(i))
            Next
        End If
        ' With nothing to copy, the clipboard is left unchanged.
        If Meldungen.Count = 0 Then Exit Sub       ' Sonst leere Zwischenablage.

        Clipboard.SetText(String.Join(Environment.NewLine, Meldungen))
    End Sub


    Private Sub frmShowLogsSimple_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim ress As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        _Menue = New NORNERIO.Standard.DevEx.clsContextMenu
        ' The context menu is bound to lstItems, and its entries are created once per load.
        _Kontextmenue = _Menue.MenueAnlegen(lstItems)

        _Menue.EintragAnlegen(_Kontextmenue, cMenu_Kopieren, "Kopieren", ress.GetImage(eIcons16.Copy), "Legt die markierten Meldungen in die Zwischenablage.", AddressOf Menu_Clicked).Shortcut = Shortcut.CtrlC
        _Menue.EintragAnlegen(_Kontextmenue, cMenu_AllesKopieren, "Alles kopieren", Nothing, "Legt alle Meldungen in die Zwischenablage.", AddressOf Menu_Clicked)

        ' Zeilenhöhe richtig übernehmen
        ZeilenhoeheUebernehmen()
    End Sub

    Private Sub lstItems_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.FontChanged
        ZeilenhoeheUebernehmen()
    End Sub

    Private Sub ZeilenhoeheUebernehmen()
        ' Integer division: a font height of 13 gives 13 * 3 \ 2 = 19.
        lstItems.ItemHeight = lstItems.Font.Height * 3 \ 2
    End Sub

    Private Sub lstItems_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstItems.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        ' IndexFromPoint returns -1 below the last item; then the selection stays as it is.
        Dim idx As Integer = lstItems.IndexFromPoint(e.Location)
        If idx >= 0 Then
            ' Right-clicking an unselected line selects only that line. Right-clicking an already
            ' selected line keeps a multi-selection intact.
            If Not lstItems.SelectedIndices.Contains(idx) Then
                lstItems.UnSelectAll()
                lstItems.SetSelected(idx, True)
            End If
        End If

        ' Menü kann nur ausgewählt sein, wenn es Items gibt
        _Menue.Eintrag(cMenu_Kopieren).Enabled = lstItems.SelectedIndices.Count > 0
        _Menue.Eintrag(cMenu_AllesKopieren).Enabled = lstItems.ItemCount > 0

        _Kontextmenue.ShowPopup(lstItems, e.Location)
    End Sub

    Private Sub lstItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstItems.KeyDown
        ' KeyData must match exactly, so Ctrl+Shift+C does not copy. Handled stops the list from
        ' processing the key further.
        Select Case e.KeyData
            Case Keys.Control Or Keys.C
                InZwischenablage(True)
                e.Handled = True

            Case Keys.Control Or Keys.A
                lstItems.SelectAll()
                e.Handled = True
        End Select
    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = TryCast(sender, DXMenuItem)
        ' Items without a Tag are ignored, because CInt on Nothing would not identify an entry.
        If mnu Is Nothing OrElse mnu.Tag Is Nothing Then Exit Sub

        Select Case CInt(mnu.Tag)
            Case cMenu_Kopieren
                InZwischenablage(True) ' Nur Markierte
            Case cMenu_AllesKopieren
                InZwischenablage(False)    ' Alle

        End Select
    End Sub

    Private Sub frmShowLogsSimple_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' BeginUpdate/EndUpdate suppress repainting while the buffered lines are loaded.
            lstItems.BeginUpdate()
            ' Log einfügen, da irgendwann auch Daten später eintreffen können
            lstItems.Items.Clear()
            For Each msg As String In _Logs
                ' Each line is added in its own Try, so one failing line is written to debug
                ' output and the rest still load.
                Try
                    lstItems.Items.Add(msg)
                Catch exItem As Exception
                    System.Diagnostics.Debug.WriteLine(exItem.ToString())
                End Try
            Next

        Finally
            ' Set in Finally, so AddLog switches to the list even if loading failed.
            _IsShown = True
            lstItems.EndUpdate()
        End Try
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
End Namespace
