' Shows the results of a map identify as a list of hits plus a detail view for the selected hit: a
' two-column field/value grid, or a text box for plain text. The caller assigns Application (which
' sets the close icon), Items and Quelle, then calls RefreshGrid; that fills the list and selects
' the first entry, and each selection change runs RefreshItemData. RefreshItemData rebuilds the
' grid's DataTable, held in _DataTable, and raises ShowItem. The header shows the title with the
' source in parentheses, shortened by a binary search to the width measured from the layout
' group's view info and measured again after layout via BeginInvoke. The close header button
' disposes the table and raises CloseForm.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class Shape_Info
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


    ''' <summary>
    ''' Identifier of the header close button, used when it is created in New, when its image is set
    ''' in InitControl and when clicks are matched in Root_CustomButtonClick, so all three uses must
    ''' agree.
    ''' </summary>
    Private Const cKnopf_Close As String = "Close"


    Private Const cTitel As String = "Objektinformationen"
    ''' <summary>
    ''' Set through Quelle, which turns Nothing into "" and trims, so the header code can compare it
    ''' with "" directly; empty means the title has no parentheses.
    ''' </summary>
    Private _Quelle As String = ""                                              '  z. B. "OSM", "Bodenrichtwert", ...

    ''' <summary>
    ''' Multiplied by the font height to give the smallest splitter position while the list is
    ''' shown, e.g. font height 13 gives 143 pixels.
    ''' </summary>
    Private Const cZeilenMindesthoeheListe As Integer = 11

    ' Member: 
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' List entries store indices into this list in their Tag, so after Items is replaced
    ''' RefreshGrid must run again to rebuild the entries.
    ''' </summary>
    Private _Items As New List(Of NORNERIO.Standard.GIS.MapViewer.udtIdentifyItem)
    ''' <summary>
    ''' Owned by this control: disposed before a new table is built and when the close button is
    ''' clicked.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ' Events: 
    Public Event CloseForm()
    ''' <summary>
    ''' Raised with the polygon, line or marker of the selection, or with Nothing for DataRow items;
    ''' not raised for text items or when the selection has nothing to show.
    ''' </summary>
    Public Event ShowItem(ByVal oItem As Object)


    ''' <summary>
    ''' The close button is created here, but it only gets its image once Application is assigned.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügt Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Objektinformationen schließen", cKnopf_Close)

    End Sub


    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            ' The icon comes from the application's resources, so it can only be set now.
            Call InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Items() As List(Of NORNERIO.Standard.GIS.MapViewer.udtIdentifyItem)
        Get
            Return _Items
        End Get
        Set(value As List(Of NORNERIO.Standard.GIS.MapViewer.udtIdentifyItem))
            _Items = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Quelle() As String
        Get
            Return _Quelle
        End Get
        Set(value As String)
            _Quelle = If(value, "").Trim
            ' Sets the caption at once with the current measurements, then schedules another pass
            ' after layout, when the available width is final.
            Call KopfzeileSetzen()
            Call KopfzeileNachLayoutSetzen()
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
        Get
            Return CInt(Me.Handle)
        End Get
    End Property


    Public Sub InitControl()
        ' Initialisierung der Benutzerschnittstellen
        If _App Is Nothing Then Exit Sub

        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Me.Root, cKnopf_Close).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LoginItems16)

    End Sub

    ''' <summary>
    ''' Reads display settings from _App, so Application must be assigned before a grid is shown.
    ''' </summary>
    Private Sub SetGridOptions()

        With Me.GridGroupingControl

            ' --- Menüeinstellungen für Datenanzeige -------------------------------
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' --- Schriftart setzen ----------------------------------------------
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' --- Sonstige --------------------------------------------------------
            .AllowUserResizeColumns = True
            .AllowUserResizeRows = False
            ' With no fill, no horizontal scrolling and a permanent vertical scrollbar,
            ' RefreshGridStyle must set the column widths itself and subtract the scrollbar width.
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Nie
            .BildlaufWaagerecht = GridEx.eBildlauf.Aus
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer
            .IsReadOnly = True
            .Visible = True

            .ShowRowHeaders = False
            .IsToolTipVisible = True

        End With
    End Sub

    Private Sub RefreshGridStyle()
        Dim iBreite As Integer
        ' Example: width 500 and scrollbar 17 give 483; Feld gets 193 (483 * 0.4 = 193.2) and Wert
        ' gets 290 (289.8 rounded), 483 in total.
        iBreite = GridGroupingControl.Width - SystemInformation.VerticalScrollBarWidth

        GridGroupingControl.SpalteBreite("Feld") = CInt(Math.Round(iBreite * 0.4, 0))
        GridGroupingControl.SpalteBreite("Wert") = CInt(Math.Round(iBreite * 0.6, 0))


    End Sub


    Private Sub KopfzeileSetzen()
        Dim Text As String = If(_Quelle = "", cTitel, cTitel & " (" & _Quelle & ")")

        Dim TextD As String = Text
        If _Quelle <> "" Then
            ' Wenn der vollständige Text (mit Quelle) nicht in die von DevEx gemessene Breite
            ' passt, wird die Quelle gekürzt angezeigt.

            Dim Breite As Integer = 0
            Dim Schrift As System.Drawing.Font = Nothing
            KopfzeileMessen(Breite, Schrift)

            ' Shortening only happens when the measurement succeeded; if KopfzeileMessen returns
            ' width 0 or no font, the full text is shown.
            If Breite > 0 AndAlso Schrift IsNot Nothing AndAlso Textbreite(TextD, Schrift) > Breite Then
                Dim Passend As Integer = 0
                Dim Von As Integer = 1
                ' Binary search over the source prefix lengths 1 to Length-1; Passend keeps the
                ' longest one that still fits, e.g. "Bodenrichtwert" (14 characters) is searched
                ' over 1 to 13.
                Dim BisZu As Integer = _Quelle.Length - 1
                Do Until Von > BisZu
                    Dim Mitte As Integer = (Von + BisZu) \ 2
                    If Textbreite(Gekuerzt(Mitte), Schrift) <= Breite Then
                        ' Text mit kürzerer Quelle passt in die Zeile.
                        Passend = Mitte
                        ' suchen nach längerer Quelle bis zur Mitte aufwärts
                        Von = Mitte + 1
                    Else
                        ' Text dieser Länge passt nicht in die Zeile.
                        ' suchen nach kürzerer Quelle unter der Mitte abwärts
                        BisZu = Mitte - 1
                    End If
                Loop
                ' If not even one character fits, Passend stays 0; fewer than 3 source characters
                ' are not shown either, only the bare title.
                TextD = If(Passend < 3, cTitel, Gekuerzt(Passend))
            End If

        End If
        Dim TextDK As String = Beschriftung.Wortgetreu(TextD)
        ' Assigned only when different, so the repeated calls from size changes and BeginInvoke
        ' leave an unchanged caption alone.
        If Root.Text <> TextDK Then Root.Text = TextDK

        ' Ggf. ungekürzter Text als ToolTip der Titelzeile
        Root.OptionsToolTip.ToolTip = If(TextD = Text, "", Text)
    End Sub
    Private Function Gekuerzt(ByVal Zeichen As Integer) As String

        ' The prefix loses its trailing spaces and the ellipsis goes inside the parentheses, e.g.
        ' 5 characters of "Bodenrichtwert" give "Objektinformationen (Boden…)"; Zeichen must not
        ' exceed the length of _Quelle.
        Return "Objektinformationen (" & _Quelle.Substring(0, Zeichen).TrimEnd & "…)"
    End Function

    Private Shared Function Textbreite(ByVal Text As String, ByVal Schrift As System.Drawing.Font) As Integer
        ' Measures single-line width without GDI padding, the same way for the full and the
        ' shortened text.
        Return TextRenderer.MeasureText(Text, Schrift, Nothing, TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding).Width

    End Function

    ''' <summary>
    ''' Leaves width 0 and font Nothing when the group is not laid out yet; KopfzeileSetzen then
    ''' shows the full text.
    ''' </summary>
    Private Sub KopfzeileMessen(ByRef Breite As Integer, ByRef Schrift As System.Drawing.Font)
        ' Ermittelt von DevEx, wieviel horizontaler Schreibraum in der Titelzeile verfügbar ist.
        Breite = 0
        Schrift = Nothing

        Dim VI As DevExpress.XtraLayout.ViewInfo.LayoutControlGroupViewInfo = Root.ViewInfo
        If VI Is Nothing Then Exit Sub

        Dim BP = VI.BorderInfo
        ' Empty caption bounds or a text left edge of 0 or less is treated as not measured yet.
        If BP Is Nothing OrElse BP.CaptionBounds.Width <= 0 OrElse BP.TextBounds.Left <= 0 Then Exit Sub

        Dim Rechts As Integer = BP.CaptionBounds.Right
        ' When the header buttons lie to the right of the text, their left edge limits the space
        ' instead of the right edge of the caption.
        If BP.ButtonsPanelBounds.Width > 0 AndAlso BP.ButtonsPanelBounds.Left > BP.TextBounds.Left Then
            Rechts = BP.ButtonsPanelBounds.Left
        End If

        ' Schrift
        If BP.AppearanceCaption IsNot Nothing Then Schrift = BP.AppearanceCaption.GetFont
        ' Font fallback order: caption appearance, group appearance, then the control's own font,
        ' so Schrift is never Nothing below.
        If Schrift Is Nothing Then Schrift = Root.AppearanceGroup.GetFont
        If Schrift Is Nothing Then Schrift = Me.Font

        ' Breite mit etwas Luft.
        Breite = Rechts - BP.TextBounds.Left - Schrift.Height \ 2
    End Sub

    Private Sub KopfzeileNachLayoutSetzen()
        ' Without a source there is nothing to shorten; without a handle BeginInvoke would throw,
        ' and OnHandleCreated schedules the pass later.
        If _Quelle = "" OrElse Not Me.IsHandleCreated Then Exit Sub

        ' Neuberechnung des verfügbaren Schreibraums nach Rückkehr in den Message-Loop,
        ' also wenn die Größe eingestellt ist, die der verfügbaren Breite entspricht.
        BeginInvoke(New MethodInvoker(AddressOf KopfzeileSetzen))
    End Sub

    Private Sub LayoutMain_SizeChanged(sender As Object, e As EventArgs) Handles LayoutMain.SizeChanged
        Call KopfzeileNachLayoutSetzen()
    End Sub

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' From now on BeginInvoke can be used, so the postponed measurement is done here.
        Call KopfzeileNachLayoutSetzen()
    End Sub

    Public Sub RefreshGrid()
        Dim iOrdinal As Integer = 0
        Dim dicCount As New Dictionary(Of String, Integer)
        Dim sText As String = ""
        Me.lstObjects.BeginUpdate()

        Me.lstObjects.Items.Clear()
        For i As Integer = 0 To Items.Count - 1
            iOrdinal = 0
            ' Counts separately for each LayerKey (Nothing counts as ""), so three items of one
            ' layer without a caption become "Element : 1" to "Element : 3"; items that are
            ' skipped below still count.
            dicCount.TryGetValue(Items(i).LayerKey & "", iOrdinal)
            iOrdinal += 1
            dicCount(Items(i).LayerKey & "") = iOrdinal

            If Items(i).Caption.Trim <> "" Then
                sText = Items(i).Caption
            Else
                sText = "Element : " & iOrdinal
            End If
            ' Only these five item types get a list entry; any other item is left out.
            If TypeOf Items(i).Item Is NORNERIO.Standard.WebTile.Steuerung.Vieleck OrElse
                           TypeOf Items(i).Item Is NORNERIO.Standard.WebTile.Steuerung.Linienzug OrElse
                           TypeOf Items(i).Item Is NORNERIO.Standard.WebTile.Steuerung.Markierung OrElse
                           TypeOf Items(i).Item Is DataRow OrElse
                           TypeOf Items(i).Item Is String Then
                Me.lstObjects.Items.Add(New NORNERIO.Standard.Controls.DevEx.ListItem(sText) With {
                    .Tag = i
                })
            End If
        Next i

        If lstObjects.Items.Count > 0 Then
            lstObjects.UnSelectAll()
            lstObjects.SelectedIndex = 0
        End If

        ' With a single entry the list is hidden and only Panel1 stays visible.
        If Me.lstObjects.Items.Count > 1 Then
            SetListeSichtbar(True)

            ' genug Platz in der Liste einstellen
            If SplitterMain.SplitterPosition < Me.Font.Height * cZeilenMindesthoeheListe Then _
                SplitterMain.SplitterPosition = Me.Font.Height * cZeilenMindesthoeheListe

        Else
            SetListeSichtbar(False)

        End If
        Me.lstObjects.EndUpdate()
        ' Called explicitly so the detail view is updated even when the list is empty, in which
        ' case it hides both views.
        RefreshItemData()

    End Sub

    Private Sub SetListeSichtbar(ByVal bSichtbar As Boolean)
        Dim bVisibility As DevExpress.XtraEditors.SplitPanelVisibility
        If bSichtbar Then
            bVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
        Else
            bVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If
        ' Assigned only on change, to avoid resetting the splitter needlessly.
        If SplitterMain.PanelVisibility <> bVisibility Then SplitterMain.PanelVisibility = bVisibility
    End Sub

    Private Sub RefreshItemData()

        Dim oVieleck As WebTile.Steuerung.Vieleck = Nothing
        Dim oLinienzug As WebTile.Steuerung.Linienzug = Nothing
        Dim oKreismarkierung As WebTile.Steuerung.Markierung = Nothing
        Dim DRNutzdaten As DataRow = Nothing
        Dim iIndex As Integer = -1
        Dim DataRowNew As DataRow = Nothing
        Dim strTextNutzdaten As String = ""
        Dim strTextWert As String = ""
        Dim strItemText As String = ""

        ' Both views are hidden first, so every early exit below leaves nothing shown.
        Me.GridGroupingControl.Visible = False
        Me.txtItem.Visible = False

        Dim OLI As NORNERIO.Standard.Controls.DevEx.ListItem = TryCast(Me.lstObjects.SelectedItem, NORNERIO.Standard.Controls.DevEx.ListItem)
        If OLI Is Nothing OrElse
           OLI.Tag Is Nothing OrElse
           Not IsNumber(OLI.Tag.ToString) Then
            Exit Sub
        End If
        iIndex = CInt(OLI.Tag.ToString)

        ' Range guard, in case Items was replaced after the list was built.
        If iIndex < 0 Then Exit Sub
        If iIndex >= Items.Count Then Exit Sub

        If TypeOf Items(iIndex).Item Is WebTile.Steuerung.Vieleck Then
            oVieleck = CType(Items(iIndex).Item, WebTile.Steuerung.Vieleck)

            ' A map shape carries its attribute row in Tag; without one only its text is shown as
            ' "Bezeichnung".
            If TypeOf oVieleck.Tag Is DataRow Then
                DRNutzdaten = CType(oVieleck.Tag, DataRow)
            End If
            strItemText = oVieleck.Name

        ElseIf TypeOf Items(iIndex).Item Is WebTile.Steuerung.Linienzug Then
            oLinienzug = CType(Items(iIndex).Item, WebTile.Steuerung.Linienzug)

            If TypeOf oLinienzug.Tag Is DataRow Then
                DRNutzdaten = CType(oLinienzug.Tag, DataRow)
            End If
            strItemText = oLinienzug.Name

        ElseIf TypeOf Items(iIndex).Item Is WebTile.Steuerung.Markierung Then
            oKreismarkierung = CType(Items(iIndex).Item, WebTile.Steuerung.Markierung)

            If TypeOf oKreismarkierung.Tag Is DataRow Then
                DRNutzdaten = CType(oKreismarkierung.Tag, DataRow)
            End If
            ' For markers the Hinweis is used as the text, not a name.
            strItemText = oKreismarkierung.Hinweis

        ElseIf TypeOf Items(iIndex).Item Is DataRow Then
            DRNutzdaten = CType(Items(iIndex).Item, DataRow)

            strItemText = Items(iIndex).Caption

        ElseIf TypeOf Items(iIndex).Item Is String Then
            ' Text items go to the text box instead of the grid and raise no ShowItem.
            strTextNutzdaten = Items(iIndex).Item.ToString

        End If

        ' Nothing to show: both views stay hidden and no event is raised.
        If DRNutzdaten Is Nothing AndAlso strItemText.Trim = "" AndAlso strTextNutzdaten.Trim = "" Then
            Exit Sub
        End If

        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        If strTextNutzdaten.Trim <> "" Then

            Me.txtItem.Text = strTextNutzdaten.Replace(ControlChars.Lf, ControlChars.CrLf)
            txtItem.DeselectAll()

            Me.GridGroupingControl.Visible = False
            Me.txtItem.Visible = True

        Else


            'Make and fill the Table
            _DataTable = New DataTable

            _DataTable.Columns.Add(New DataColumn("Feld", Type.GetType("System.String")))
            ' MaxLength -1 means no length limit for values.
            _DataTable.Columns.Add(New DataColumn("Wert", Type.GetType("System.String")) With {.MaxLength = -1})

            If DRNutzdaten IsNot Nothing Then
                For Each oSpalte As DataColumn In DRNutzdaten.Table.Columns
                    strTextWert = NZ(DRNutzdaten(oSpalte.ColumnName), "").ToString.Trim
                    ' Empty or whitespace-only values are skipped, so the grid lists only filled
                    ' fields.
                    If strTextWert = "" Then
                        Continue For
                    End If

                    DataRowNew = _DataTable.NewRow

                    ' Longer values are cut, e.g. 40000 characters become 31997 plus "...", and
                    ' the field name is marked as shortened.
                    If strTextWert.Length > 31997 Then
                        ' RTF Feld (Graphiken) sollen nicht angezeigt werden (Performance)
                        DataRowNew("Feld") = oSpalte.ColumnName & " (Wert gekürzt)"
                        DataRowNew("Wert") = strTextWert.Substring(0, 31997) & "..."
                    Else
                        DataRowNew("Feld") = oSpalte.ColumnName
                        DataRowNew("Wert") = strTextWert
                    End If

                    _DataTable.Rows.Add(DataRowNew)
                Next
            Else
                ' Without an attribute row the grid gets a single "Bezeichnung" row with the name,
                ' caption or marker text.
                DataRowNew = _DataTable.NewRow
                DataRowNew("Feld") = "Bezeichnung"
                DataRowNew("Wert") = strItemText
                _DataTable.Rows.Add(DataRowNew)
            End If

            Me.GridGroupingControl.Visible = True
            Me.txtItem.Visible = False

            ' Options are applied again each time, so changed application settings take effect.
            Call Me.SetGridOptions()

            With GridGroupingControl
                .BeginUpdate()
                .SetDataSource(_DataTable, False, True)
                ' The Feld and Wert columns only exist once the data source is set, so the widths
                ' are set after that.
                Call RefreshGridStyle()

                .SortierungAufheben()
                .EndUpdate(True)
                .Refresh()
            End With

            ' Lets the owner show the selected shape; DataRow items send Nothing.
            If oVieleck IsNot Nothing Then
                RaiseEvent ShowItem(oVieleck)
            ElseIf oLinienzug IsNot Nothing Then
                RaiseEvent ShowItem(oLinienzug)
            ElseIf oKreismarkierung IsNot Nothing Then
                RaiseEvent ShowItem(oKreismarkierung)
            Else
                RaiseEvent ShowItem(Nothing)
            End If

        End If

    End Sub


    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick

        Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Close
                ' The table is released before CloseForm so the owner does not have to dispose it.
                If _DataTable IsNot Nothing Then
                    _DataTable.Dispose()
                    _DataTable = Nothing
                End If
                RaiseEvent CloseForm()
        End Select

    End Sub

    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged
        ' Every selection change rebuilds the detail view and may raise ShowItem.
        Call RefreshItemData()
    End Sub

    ' The map fills the panel while its side panel is still hidden (grid too narrow), so the widths follow its size.
    Private Sub Shape_Info_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Column widths follow the new control width, split 40 to 60.
        Call RefreshGridStyle()
    End Sub
End Class

End Namespace
