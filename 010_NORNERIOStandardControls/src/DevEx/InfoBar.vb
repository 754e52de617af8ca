' Shows a header panel with a title, an optional subtitle and description, an icon, and a 3×3 grid
' of caption/value cells inside a DevExpress layout. The constructor puts the designer's value
' labels and layout items into two parallel 3×3 arrays, so SetText can reach a cell by row and
' column. Each text change shows or hides the affected item, recomputes percentage column widths
' from per-column weights, and resizes the control's height unless its parent is a LayoutControl.
Option Explicit On
Option Infer Off
Option Strict On
Imports NORNERIO.Standard.RessourcenFiles


Namespace DevEx
Public Class InfoBar
    Inherits ctlBase


    Implements IInfoBar

    ''' <summary>
    ''' Value labels indexed as (row, column), each index 0 to 2, filled by FelderEinsammeln.
    ''' </summary>
    Private ReadOnly _Werte(2, 2) As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Layout items parallel to _Werte: an item's text is the cell caption, and its visibility
    ''' decides whether its column counts as visible.
    ''' </summary>
    Private ReadOnly _Elemente(2, 2) As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Per-column weights, default 0, used only as proportions of their visible total, not as
    ''' pixels.
    ''' </summary>
    Private ReadOnly _Spaltenbreite(2) As Integer
    Private _ToolTipText As String = ""


    ''' <summary>
    ''' Like the other text setters, this turns Nothing into "" and calls RefreshDesign, so the
    ''' header items and height follow the new text.
    ''' </summary>
    Public Property Title() As String Implements IInfoBar.Title
        Get
            Return lblTitel.Text
        End Get
        Set(ByVal value As String)
            lblTitel.Text = If(value Is Nothing, "", value)
            RefreshDesign()
        End Set

    End Property

    Public Property TitleDescription() As String Implements IInfoBar.TitleDescription
        Get
            Return lblZusatz.Text
        End Get
        Set(ByVal value As String)
            lblZusatz.Text = If(value Is Nothing, "", value)
            RefreshDesign()
        End Set

    End Property

    Public Property Description() As String Implements IInfoBar.Description
        Get
            Return lblBeschreibung.Text
        End Get
        Set(ByVal value As String)
            lblBeschreibung.Text = If(value Is Nothing, "", value)
            RefreshDesign()
        End Set

    End Property

    ''' <summary>
    ''' Sets the tooltip on both the title and the description labels, but the accessible
    ''' description on the title only.
    ''' </summary>
    Public Overloads Property ToolTipText() As String Implements IInfoBar.ToolTipText
        Get
            Return _ToolTipText
        End Get
        Set(ByVal value As String)
            _ToolTipText = If(value Is Nothing, "", value)
            lblTitel.ToolTip = _ToolTipText
            lblBeschreibung.ToolTip = _ToolTipText
            lblTitel.AccessibleDescription = _ToolTipText
        End Set

    End Property
    Public Property Image As Image
        Get
            Return picSinnbild.Image
        End Get
        Set(value As Image)
            picSinnbild.Image = value
        End Set
    End Property
    ''' <summary>
    ''' Reads true only for Always; setting false gives Never.
    ''' </summary>
    Public Property IsShowImage As Boolean
        Get
            Return itemSinnbild.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Get
        Set(value As Boolean)
            itemSinnbild.Visibility = Sichtbarkeit(value)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Must come before Clear, because Clear calls SetText, which indexes these arrays.
        FelderEinsammeln()
        Image = New clsRessourcen().GetImage(eIcons.Information)
        ' Clear resets texts only, so the default icon set just above stays.
        Clear()
    End Sub

    Private Sub FelderEinsammeln()
        _Werte(0, 0) = lblWert00
        _Werte(0, 1) = lblWert01
        _Werte(0, 2) = lblWert02
        _Werte(1, 0) = lblWert10
        _Werte(1, 1) = lblWert11
        _Werte(1, 2) = lblWert12
        _Werte(2, 0) = lblWert20
        _Werte(2, 1) = lblWert21
        _Werte(2, 2) = lblWert22

        _Elemente(0, 0) = itemWert00
        _Elemente(0, 1) = itemWert01
        _Elemente(0, 2) = itemWert02
        _Elemente(1, 0) = itemWert10
        _Elemente(1, 1) = itemWert11
        _Elemente(1, 2) = itemWert12
        _Elemente(2, 0) = itemWert20
        _Elemente(2, 1) = itemWert21
        _Elemente(2, 2) = itemWert22
    End Sub
    ''' <summary>
    ''' Out-of-range Row or Col is silently ignored. For example, caption "Kunde" with text " 42 "
    ''' shows "42" under the caption "Kunde" with accessible description "Kunde: 42".
    ''' </summary>
    Public Sub SetText(ByVal Row As Integer, ByVal Col As Integer, ByVal Caption As String, ByVal Text As String) Implements IInfoBar.SetText
        If Row < 0 OrElse Row > 2 Then
            Return
        End If
        If Col < 0 OrElse Col > 2 Then
            Return
        End If
        Dim CaptionText As String = "" & If(Caption Is Nothing, "", Caption).Trim
        Dim Wert As String = "" & If(Text Is Nothing, "", Text).Trim

        _Werte(Row, Col).Text = Wert
        _Elemente(Row, Col).Text = CaptionText
        _Werte(Row, Col).AccessibleName = CaptionText
        _Werte(Row, Col).AccessibleDescription = If(CaptionText = "", Wert, CaptionText & ": " & Wert)
        _Elemente(Row, Col).TextVisible = (CaptionText <> "")
        ' A cell is hidden only when both its caption and value are empty after trimming.
        _Elemente(Row, Col).Visibility = Sichtbarkeit((CaptionText <> "") OrElse (Wert <> ""))
        ' Column widths depend on cell visibility, so they are recomputed after every change.
        SpaltenbreitenAnwenden()
        MeldeInhaltshoehe()

        ' 2022-05-06 
        HoeheAnpassen()
    End Sub
    ''' <summary>
    ''' Every one of the nine SetText calls recomputes widths and height before the header texts are
    ''' reset.
    ''' </summary>
    Public Sub Clear() Implements IInfoBar.Clear
        For Row As Integer = 0 To 2
            For Col As Integer = 0 To 2
                SetText(Row, Col, "", "")
            Next
        Next
        Title = ""
        TitleDescription = ""
        Description = ""
        ToolTipText = ""
    End Sub

    Public Sub SetPanelWidth(ByVal Index As Integer, ByVal nWidth As Integer) Implements IInfoBar.SetPanelWidth
        If Index < 0 OrElse Index > 2 Then
            Return
        End If
        ' The weight is stored as given; only the index is checked.
        _Spaltenbreite(Index) = nWidth
        SpaltenbreitenAnwenden()
    End Sub

    ''' <summary>
    ''' Columns with no visible cell become AutoSize. Visible columns get percentages from their
    ''' weights: weights 2, 1 and 0 with all columns visible give 66.7, 33.3 and 0; all weights 0
    ''' with two visible columns give 50 each.
    ''' </summary>
    Private Sub SpaltenbreitenAnwenden()
        Dim Spalten As DevExpress.XtraLayout.ColumnDefinitions = grpWerte.OptionsTableLayoutGroup.ColumnDefinitions
        Dim SichtbareSpalten(2) As Boolean
        Dim gesamtBreite As Integer = 0
        Dim AnzSichtbareSpalten As Integer = 0

        ' Guards the Spalten(Col) indexing below when the table group has fewer than three column
        ' definitions.
        If Spalten.Count < 3 Then
            Return
        End If
        For Col As Integer = 0 To 2
            For Row As Integer = 0 To 2
                If _Elemente(Row, Col).Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                    SichtbareSpalten(Col) = True
                End If
            Next
            If SichtbareSpalten(Col) Then
                gesamtBreite += _Spaltenbreite(Col)
                AnzSichtbareSpalten += 1
            End If
        Next
        For Col As Integer = 0 To 2
            If Not SichtbareSpalten(Col) Then
                Spalten(Col).SizeType = SizeType.AutoSize
            Else
                Spalten(Col).SizeType = SizeType.Percent
                If gesamtBreite > 0 Then
                    Spalten(Col).Width = 100.0 * _Spaltenbreite(Col) / gesamtBreite
                Else
                    ' Reached only for a visible column, so AnzSichtbareSpalten is at least 1
                    ' here.
                    Spalten(Col).Width = 100 / AnzSichtbareSpalten
                End If
            End If
        Next
    End Sub

    Public Sub RefreshDesign()
        ' Only the subtitle and description items are hidden when empty; the title item always
        ' stays.
        itemZusatz.Visibility = Sichtbarkeit(lblZusatz.Text.Trim <> "")
        itemBeschreibung.Visibility = Sichtbarkeit(lblBeschreibung.Text.Trim <> "")

        MeldeInhaltshoehe()

        ' 2022-05-06
        HoeheAnpassen()

    End Sub
    Private Shared Function Sichtbarkeit(ByVal bSichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If bSichtbar Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function

    Private Sub HoeheAnpassen()
        ' Wenn das InfoBar im Layouter einer Form angezeigt wird, wird die Höhe dort geändert. Die Anpassungen hier würden jedes mal zu einer phantasischen Höhe führen. Wenn nötig, wird es durch die DockingForm angepasst.
        If TypeOf (Parent) Is DevExpress.XtraLayout.LayoutControl Then
            Return
        End If

        ' Laying out first lets GewuenschteHoehe reflect the current item visibility.
        LayoutMain.PerformLayout()
        Dim nHoehe As Integer = GewuenschteHoehe
        ' A non-positive or unchanged height leaves Height untouched.
        If nHoehe <= 0 Then
            Return
        ElseIf Height = nHoehe Then
            Return
        End If

        Height = nHoehe
    End Sub


    Protected Overrides Sub OnParentChanged(e As System.EventArgs)
        MyBase.OnParentChanged(e)
        ' The LayoutControl check in HoeheAnpassen depends on Parent, so it runs again whenever
        ' the control is reparented.
        HoeheAnpassen()

    End Sub

End Class
End Namespace
