' Base grid control that shows a DataTable, applies the list font from the application's options,
' and copies the focused row's "Wert" column through a right-click menu or Ctrl+C. Assigning
' Application is the setup step: it stores the application, applies the font and builds the
' context menu once. Before that, right-click does nothing and SetDataTable shows data without the
' option font. Derived controls call SetDataTable or Clear from their RefreshData methods.
' Right-click is split: MouseDown focuses the hit row and enables or disables the copy item, and
' MouseUp shows the popup.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports NTS = NetTopologySuite


Namespace DevEx
Public Class Daten_InfoGrid
    Inherits ctlBase

#Region "Felder"
    ''' <summary>
    ''' Protected so derived controls can check it before querying; it is set only through
    ''' Application, which ignores Nothing.
    ''' </summary>
    Protected _App As clsApplication = Nothing

    Private _ContextMenu As DXPopupMenu = Nothing

    Private ReadOnly _MenuHelfer As New clsContextMenu()

    ''' <summary>
    ''' Row limit passed to clsGitterhoehe.Messen for GewuenschteHoehe; it defaults to 0 and
    ''' negative values are clamped to 0.
    ''' </summary>
    Private _MaxZeilen As Integer = 0

    ''' <summary>
    ''' Tag id of the copy menu item; Menu_Clicked dispatches on it and MouseDown looks the item up
    ''' by it.
    ''' </summary>
    Public Const cCMenu_CopyValue As Integer = 1001
#End Region

#Region "Eigenschaften"
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(oApp As clsApplication)
            ' Because Nothing is ignored, an application once set cannot be cleared through this
            ' property.
            If (oApp Is Nothing) Then Return
            _App = oApp

            ApplyListenschrift()
            CreateContextMenu()
        End Set
    End Property


    Public Property Ueberschrift As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property


    Public Property IsShowHeader() As Boolean
        Get
            Return Root.TextVisible
        End Get
        Set(value As Boolean)
            Root.TextVisible = value
            ' The border is tied to the header, so hiding the header also removes the group frame.
            Root.GroupBordersVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Die Anzahl der Zeilen in der Detailview zurückgeben
    ''' </summary>
    Public ReadOnly Property Anzahl As Integer
        Get
            Return viewItems.RowCount
        End Get
    End Property

    ''' <summary>
    ''' Die Anzahl der maximalen Zeilen
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)>
    Public Property MaxZeilen As Integer
        Get
            Return _MaxZeilen
        End Get
        Set(value As Integer)
            If (value < 0) Then value = 0
            If (_MaxZeilen = value) Then Return
            _MaxZeilen = value
        End Set
    End Property

    ''' <summary>
    ''' die gewünschte Höhe des Steuerelementes in der aktuellen Einstellung
    ''' </summary>
    Public Overrides ReadOnly Property GewuenschteHoehe As Integer
        Get
            Return clsGitterhoehe.Messen(Me, viewItems, _MaxZeilen)
        End Get
    End Property


#End Region

#Region "Methoden"


    Public Sub SetDataTable(oTable As DataTable)
        gridItems.DataSource = oTable

        ' The font is applied again after each data source change, and LayoutChanged then makes
        ' the view lay itself out again with the new rows and font.
        ApplyListenschrift()

        viewItems.LayoutChanged()

    End Sub

    Public Sub Clear()
        gridItems.DataSource = Nothing
    End Sub


#End Region

#Region "Private Funktionen"
    Private Sub ApplyListenschrift()
        If (_App Is Nothing) Then Return
        If (_App.Optionen Is Nothing) Then Return


        NORNERIO.Standard.Controls.clsFunctions.SetGridViewFont(viewItems,
                                       _App.Optionen.ViewSettings.ListItemSize,
                                       _App.Optionen.ViewSettings.ListItemFont)

    End Sub

    Private Sub CreateContextMenu()
        ' Prevents a second menu when Application is assigned more than once.
        If (Not (_ContextMenu Is Nothing)) Then Return

        ' Kontextmenü da erzeugen
        _ContextMenu = _MenuHelfer.AddContextMenu(gridItems)
        _MenuHelfer.AddContextMenuItem("Kopieren", cCMenu_CopyValue, 0, RessourcenFiles.eIcons16.Copy, "Kopiert den Wert der Zeile in die Zwischenablage",
                                       Keys.None, True, True, False, False, AddressOf Menu_Clicked)

    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oMenu = TryCast(sender, DXMenuItem)
        If (oMenu Is Nothing) Then Return
        If (oMenu.Tag Is Nothing) Then Return
        If (Not (IsNumber(oMenu.Tag))) Then Return

        Select Case CInt(oMenu.Tag)
            Case cCMenu_CopyValue
                Dim sWert = WertDerZeile(viewItems.FocusedRowHandle)
                If (sWert.Trim = "") Then Return
                Clipboard.SetText(sWert)
        End Select

    End Sub

    Private Sub gridItems_MouseDown(sender As Object, e As MouseEventArgs) Handles gridItems.MouseDown
        If (Not (e.Button = MouseButtons.Right)) Then Return
        If (_ContextMenu Is Nothing) Then Return


        ' Zeile selektieren, die da angegriffen worden ist
        Dim oInfos As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = viewItems.CalcHitInfo(e.Location)
        ' A click outside any row keeps the earlier focus, so the copy item then reflects that
        ' earlier row.
        If (Not (oInfos Is Nothing)) Then
            If (oInfos.InRow) Then
                viewItems.FocusedRowHandle = oInfos.RowHandle
            End If
        End If

        ' Prüfen, ob kopieren möglich ist
        Dim oItem As DevExpress.Utils.Menu.DXMenuItem = _MenuHelfer.GetMenuItem(_ContextMenu, cCMenu_CopyValue)
        If (oItem Is Nothing) Then Return

        ' The item is disabled when the focused row has no Wert column or only a blank value.
        oItem.Enabled = WertDerZeile(viewItems.FocusedRowHandle).Trim <> ""

    End Sub

    Private Sub gridItems_MouseUp(sender As Object, e As MouseEventArgs) Handles gridItems.MouseUp
        If (Not (e.Button = MouseButtons.Right)) Then Return
        If (_ContextMenu Is Nothing) Then Return

        ' Kontextmenü anzeigen
        _ContextMenu.ShowPopup(gridItems, e.Location)
    End Sub

    Private Sub viewItems_KeyDown(sender As Object, e As KeyEventArgs) Handles viewItems.KeyDown
        ' Ctrl+C copies the same value as the menu item. Handled is set even when the value is
        ' blank, so the grid's own handling never gets Ctrl+C.
        If (Not (e.Control)) Then Return
        If (Not (e.KeyCode = Keys.C)) Then Return

        ' Weiterverarbeitung des Events verhindern
        e.Handled = True

        Dim sWert = WertDerZeile(viewItems.FocusedRowHandle)
        If (sWert.Trim = "") Then Return
        Clipboard.SetText(sWert)
    End Sub


    ''' <summary>
    ''' Reads the Wert column of the row at a grid row handle as text. Negative handles, rows that
    ''' are not DataRowView, and tables without Wert all yield an empty string, and NZ turns a null
    ''' Wert into an empty string too.
    ''' </summary>
    Private Function WertDerZeile(iZeile As Integer) As String
        If (iZeile < 0) Then Return ""

        Dim oRow As DataRowView = TryCast(viewItems.GetRow(iZeile), DataRowView)
        If oRow Is Nothing Then Return ""
        If Not oRow.Row.Table.Columns.Contains("Wert") Then Return ""

        Return NZ(oRow.Row("Wert"), "").ToString
    End Function

#End Region

End Class
End Namespace
