' A grid user control that lists correction entries for either one observation or one location,
' loading them through a list object created on first use whose where clause is rebuilt on each
' refresh. Assigning Application runs the setup of status images, fonts and the context menu, but
' it loads no data: RefreshGrid needs that application object and a Beobachtung or Ort before rows
' appear. Each reload and each focus change raises AuswahlGeaendert, so a host can read
' HatAuswahl. Double-click and the right-click menu open the focused entry in a dialog that is
' read-only when CanEdit is false, and closing that dialog with OK reloads the grid.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class KorrekturElemente
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Declarations"
    ''' <summary>
    ''' Registry section for this control's settings, stored under the application title; only the
    ''' show-closed flag uses it.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturElemente"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created on first access through the KorrekturElementeList property and released in Dispose.
    ''' </summary>
    Private _KorrekturElementeList As clsKorrekturElementeList = Nothing
    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Ort As clsOrt = Nothing

    ''' <summary>
    ''' Stays Nothing until InitForm runs, and both mouse handlers exit while it is Nothing, so no
    ''' menu appears before Application is set.
    ''' </summary>
    Private _ContextMenu As DXPopupMenu = Nothing
    Private ReadOnly _MenuHelfer As New clsContextMenu

    ''' <summary>
    ''' Raised after every SetDataTable call and on every focused-row change, including the focus
    ''' reset right after a load.
    ''' </summary>
    Public Event AuswahlGeaendert()
    ''' <summary>
    ''' Tag values of the menu items; Menu_Clicked picks its action by comparing an item's Tag with
    ''' these.
    ''' </summary>
    Public Const cCMenu_CopyValue As Integer = 1001
    Public Const cCMenu_EditKorrekturElement As Integer = 1002

    ''' <summary>
    ''' When False, the dialog opens in view-only mode and the menu caption switches from edit to
    ''' display.
    ''' </summary>
    Public Property CanEdit As Boolean = True
#End Region

#Region "Properties"
    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBeobachtung)
            _Beobachtung = value

            ' Observation and location exclude each other, so setting an observation clears the
            ' location; the caller's location object itself is left alone. Otherwise RefreshGrid,
            ' which checks the observation first, could keep a stale location.
            If (Not _Beobachtung Is Nothing) Then
                _Ort = Nothing
            End If
        End Set
    End Property
    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value

            ' Mirror of the Beobachtung setter: a non-null location drops the observation.
            If (Not _Ort Is Nothing) Then
                _Beobachtung = Nothing
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value

            ' Every assignment reruns InitForm; the grid stays empty until RefreshGrid is called.
            InitForm()
        End Set
    End Property
    Private ReadOnly Property KorrekturElementeList As clsKorrekturElementeList
        Get
            ' Built with whatever _App holds at first access; assigning another application later
            ' does not rebuild it.
            If (_KorrekturElementeList Is Nothing) Then _KorrekturElementeList = New clsKorrekturElementeList(_App)
            Return _KorrekturElementeList
        End Get
    End Property

    Public ReadOnly Property Anzahl() As Integer
        Get
            ' Counts the rows of the view, not of the bound table.
            Return viewItems.RowCount
        End Get
    End Property
    Public ReadOnly Property HatAuswahl As Boolean
        Get
            ' A negative focused handle, such as the one ClearSelection sets, yields an empty
            ' value, so this reads False.
            Return Not GUID_Empty(WertDerZeile(viewItems.FocusedRowHandle, "GUID_KorrekturElement"))
        End Get
    End Property
    Public Property IsShowClosedItems As Boolean
        Get
            If (_App Is Nothing) Then Return False

            ' The default "0" keeps status 2 hidden until the user turns the setting on.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowClosedItems", "0")
        End Get
        Set(value As Boolean)
            If (_App Is Nothing) Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowClosedItems", IIf(value, "1", "0"))
            ' Saving reloads straight away, so the grid reflects the new setting.
            RefreshGrid()
        End Set
    End Property
#End Region

#Region "Init"
    Private Sub InitForm()
        If (_App Is Nothing) Then Exit Sub

        FuelleStatusbilder()
        ApplyListenschrift()
        CreateContextMenu()
    End Sub
    Private Sub FuelleStatusbilder()
        ' The images are added only once; a later InitForm leaves the image list and combo items
        ' as they are.
        If (BilderStatus.Images.Count > 0) Then Exit Sub

        Dim oRessourcen As clsRessourcen = _App.NetObjects.RessourcenFiles
        BilderStatus.AddImage(oRessourcen.GetImage(eIcons16.eiconPunktGruen))
        BilderStatus.AddImage(oRessourcen.GetImage(eIcons16.eiconPunktGelb))
        BilderStatus.AddImage(oRessourcen.GetImage(eIcons16.eiconPunktRot))

        ' Each item maps status value n to image n, so 0, 1 and 2 show the green, yellow and red
        ' dots added above.
        With editStatus.Items
            .Clear()
            .Add(New ImageComboBoxItem("", 0, 0))
            .Add(New ImageComboBoxItem("", 1, 1))
            .Add(New ImageComboBoxItem("", 2, 2))
        End With
    End Sub
    Private Sub ApplyListenschrift()
        If (_App Is Nothing) Then Exit Sub
        If (_App.Optionen Is Nothing) Then Exit Sub

        ' Also called from RefreshGrid, so changed list options take effect on the next reload.
        NORNERIO.Standard.Controls.clsFunctions.SetGridViewFont(viewItems, _App.Optionen.ViewSettings.ListItemSize, _App.Optionen.ViewSettings.ListItemFont)
        viewItems.OptionsView.EnableAppearanceEvenRow = _App.Optionen.AppSettings.IsShowGrid2Farbig
        viewItems.OptionsView.ShowVerticalLines = If(_App.Optionen.AppSettings.IsShowGridLines, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        ' Horizontal lines follow the vertical setting, so one option switches both.
        viewItems.OptionsView.ShowHorizontalLines = viewItems.OptionsView.ShowVerticalLines
    End Sub
    Private Sub CreateContextMenu()
        ' The two items carry the constants as tags and share Menu_Clicked as their handler.
        _ContextMenu = _MenuHelfer.AddContextMenu(gridItems)
        _MenuHelfer.AddContextMenuItem("Kopieren", cCMenu_CopyValue, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.eiconCopiereWert, "Kopiert den Wert der Zelle in die Zwischenablage", Keys.None, True, True, False, False, New EventHandler(AddressOf Menu_Clicked))
        _MenuHelfer.AddContextMenuItem("Korrektureintrag bearbeiten", cCMenu_EditKorrekturElement, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.eiconMetaDatenZeichnung, "Öffnet den gewählten Korrektureintrag", Keys.None, True, True, False, True, New EventHandler(AddressOf Menu_Clicked))
    End Sub
#End Region

#Region "Fill Data"
    Public Sub RefreshGrid()
        Dim sStatusListe As String = ""

        If (_App Is Nothing) Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Try
            KorrekturElementeList.Reset()
            ApplyListenschrift()

            ' Status 2 is queried only when the setting is on; with it off the filter reads
            ' "ID_Status IN (0,1) AND ...".
            If (IsShowClosedItems) Then
                sStatusListe = "0,1,2"
            Else
                sStatusListe = "0,1"
            End If

            ' The observation is checked first; the setters keep only one of the two set.
            If (Not _Beobachtung Is Nothing) Then
                KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & sStatusListe & ") AND tblKorrekturElemente.GUID_Daten=" & FormatGUID(Me.Beobachtung.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
            ElseIf (Not _Ort Is Nothing) Then
                KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & sStatusListe & ") AND tblKorrekturElemente.GUID_Ort=" & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True)
            Else
                ' "1=0" matches no row, so with neither key set the grid is bound to an empty
                ' result.
                KorrekturElementeList.WhereClause = "1=0"
            End If

            Dim oDS = KorrekturElementeList.Dataset
            ' Without a dataset the previous data source stays bound and no event is raised;
            ' Finally still restores the cursor.
            If (oDS Is Nothing OrElse oDS.Tables.Count < 1) Then Exit Sub

            SetDataTable(oDS.Tables(0))
        Finally
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub
    Public Sub SetDataTable(oTable As DataTable)
        ' Public, so a caller can bind its own table; selection, editing and copying need the
        ' GUID_KorrekturElement and KorrekturInfo columns, since WertDerZeile returns "" for a
        ' missing column.
        gridItems.DataSource = oTable

        viewItems.LayoutChanged()
        ' Focus is cleared after each load, so the event below reports no selection.
        ClearSelection()

        RaiseEvent AuswahlGeaendert()
    End Sub
    Private Sub viewItems_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles viewItems.FocusedRowChanged
        RaiseEvent AuswahlGeaendert()
    End Sub
    Private Sub ClearSelection()
        If (viewItems.RowCount < 1) Then Exit Sub

        viewItems.ClearSelection()
        ' Integer.MinValue is a negative handle, so WertDerZeile returns "" and nothing counts as
        ' selected until the user picks a row.
        viewItems.FocusedRowHandle = Integer.MinValue
    End Sub
    ''' <summary>
    ''' Scans rows in view order and returns the first match, so a key found in the third row gives
    ''' 2; no match gives -1.
    ''' </summary>
    Public Function GetRowIndex(ByVal KeyValue As String) As Integer
        For Index As Integer = 0 To viewItems.RowCount - 1
            If (GUID_Equal(WertDerZeile(Index, "GUID_KorrekturElement"), KeyValue)) Then Return Index
        Next
        Return -1
    End Function
    Private Function WertDerZeile(iZeile As Integer, sFeld As String) As String
        ' Negative handles, such as no focus, return "" instead of reading a row.
        If (iZeile < 0) Then Return ""

        Dim oRowView As DataRowView = TryCast(viewItems.GetRow(iZeile), DataRowView)
        If (oRowView Is Nothing) Then Return ""
        If (Not oRowView.Row.Table.Columns.Contains(sFeld)) Then Return ""

        ' NZ turns a database null into "", so callers only ever get a string.
        Return NZ(oRowView.Row(sFeld), "").ToString
    End Function
    Public Sub EditSelectedKorrekturElement()
        Dim sGUIDKorrekturElement As String = WertDerZeile(viewItems.FocusedRowHandle, "GUID_KorrekturElement")
        ' The message reads _App.Version, so this path needs Application to be set.
        If (GUID_Empty(sGUIDKorrekturElement)) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Korrektureintrag ausgewählt",
                                       "Bitte wählen Sie zuerst einen Korrektureintrag in der Liste aus.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        EditKorrekturElement(sGUIDKorrekturElement)
    End Sub
    Private Sub EditKorrekturElement(GUID_KorrekturElement As String)
        ' An empty key, for example from a row without GUID_KorrekturElement, opens nothing.
        If (GUID_Empty(GUID_KorrekturElement)) Then Exit Sub

        Using oForm As New frmEditKorrekturElement
            With oForm
                .Application = _App
                .GUID_KorrekturElement = GUID_KorrekturElement
                .NurAnsehen = Not CanEdit
                ' Only OK reloads; because RefreshGrid clears focus, the user's selection is lost
                ' after a save, while Cancel keeps grid and focus as they were.
                If (.ShowDialog(Me) = DialogResult.OK) Then RefreshGrid()
            End With
        End Using
    End Sub
    Private Sub viewItems_DoubleClick(sender As Object, e As EventArgs) Handles viewItems.DoubleClick
        ' DoubleClick carries no location, so the current mouse position is converted to grid
        ' coordinates to find the row.
        Dim oHitInfo As GridHitInfo = viewItems.CalcHitInfo(gridItems.PointToClient(Control.MousePosition))
        If (oHitInfo Is Nothing OrElse Not oHitInfo.InRow) Then Exit Sub

        EditKorrekturElement(WertDerZeile(oHitInfo.RowHandle, "GUID_KorrekturElement"))
    End Sub
#End Region

#Region "Context Menü"
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oMenuItem As DXMenuItem = TryCast(sender, DXMenuItem)
        If (oMenuItem Is Nothing) Then Exit Sub
        If (oMenuItem.Tag Is Nothing) Then Exit Sub
        ' Items whose Tag is missing or not numeric are ignored, so CInt below never sees a
        ' non-number.
        If (Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oMenuItem.Tag)) Then Exit Sub

        Select Case CInt(oMenuItem.Tag)
            Case cCMenu_CopyValue
                Dim sValue As String = WertDerZeile(viewItems.FocusedRowHandle, "KorrekturInfo")
                ' Copies the focused row's KorrekturInfo; a blank or whitespace-only value leaves
                ' the clipboard unchanged.
                If (sValue.Trim = "") Then Exit Sub

                Clipboard.SetText(sValue)

            Case cCMenu_EditKorrekturElement
                EditSelectedKorrekturElement()
        End Select
    End Sub

    Private Sub gridItems_MouseDown(sender As Object, e As MouseEventArgs) Handles gridItems.MouseDown
        If (Not e.Button = Windows.Forms.MouseButtons.Right) Then Exit Sub
        If (_ContextMenu Is Nothing) Then Exit Sub

        ' A right-click on a row moves focus there first, so the menu acts on that row; a click
        ' outside rows keeps the previous focus.
        Dim oHitInfo As GridHitInfo = viewItems.CalcHitInfo(e.Location)
        If (Not oHitInfo Is Nothing AndAlso oHitInfo.InRow) Then
            viewItems.FocusedRowHandle = oHitInfo.RowHandle
        End If

        ' Both items are enabled only when the focused row has a non-empty key.
        Dim bIsFilled As Boolean = Not GUID_Empty(WertDerZeile(viewItems.FocusedRowHandle, "GUID_KorrekturElement"))
        Call SetMenuEnabled(cCMenu_CopyValue, bIsFilled)
        Call SetMenuEnabled(cCMenu_EditKorrekturElement, bIsFilled)

        Dim oMI As DXMenuItem = _MenuHelfer.GetMenuItem(_ContextMenu, cCMenu_EditKorrekturElement)
        ' The caption is reset on every right-click, so it follows CanEdit changes made after
        ' setup.
        If (Not oMI Is Nothing) Then oMI.Caption = If(CanEdit, "Korrektureintrag bearbeiten", "Korrektureintrag anzeigen")
    End Sub
    Private Sub gridItems_MouseUp(sender As Object, e As MouseEventArgs) Handles gridItems.MouseUp
        If (Not e.Button = Windows.Forms.MouseButtons.Right) Then Exit Sub
        If (_ContextMenu Is Nothing) Then Exit Sub

        ' Shown on release, after MouseDown has set focus and item states.
        _ContextMenu.ShowPopup(gridItems, e.Location)
    End Sub
    Private Sub SetMenuEnabled(nMenu As Integer, bEnabled As Boolean)
        Dim oMI As DXMenuItem = _MenuHelfer.GetMenuItem(_ContextMenu, nMenu)
        ' An unknown menu id is ignored.
        If (oMI Is Nothing) Then Exit Sub

        oMI.Enabled = bEnabled
    End Sub
#End Region

#Region "Dispose"
    Public Overloads Sub Dispose()
        ' Resets and drops the list, so any later access through KorrekturElementeList builds a
        ' new one.
        _KorrekturElementeList?.Reset()
        _KorrekturElementeList = Nothing
    End Sub
#End Region

End Class
End Namespace
