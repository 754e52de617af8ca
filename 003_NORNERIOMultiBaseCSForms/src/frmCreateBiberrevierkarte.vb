' A Windows Forms dialog that collects options for a beaver territory map PDF for the location in
' GUID_Ort, and remembers those options between sessions. Assigning Application (done by the
' constructor) runs InitData, which fills every combo box and checkbox from stored form settings.
' Changing the map mode rebuilds the map type list from either the WMTS provider catalogue or the
' WMS service groups. OK writes every control value back to the settings store and then calls
' CreateBiberrevierkarte. That method copies the choices onto a clsPDFMaps instance, builds the
' document and shows it in a viewer window that this form keeps as its only open viewer.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports Syncfusion.Pdf
Imports NORNERIO.Standard.PDF.SyncfusionPDF
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Interfaces

Public Class frmCreateBiberrevierkarte

#Region "Deklarationen"

    ''' <summary>
    ''' Section name under the application title where every setting of this form is read and
    ''' written; load and save must use the same value names for choices to survive a restart.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmCreateBiberrevierkarte"

    Private _App As clsApplication
    ''' <summary>
    ''' Holds the viewer for the last created map so the next creation can dispose it before opening
    ''' a new one.
    ''' </summary>
    Private _frmShowPDF As NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF = Nothing
    ''' <summary>
    ''' True only while InitData fills the controls, so cboMapMode_ValueChanged does not rebuild the
    ''' map type list in the middle of loading.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Private _GMapMap As clsGMapMaps = Nothing
    Private _WMSServices As clsWMSServices = Nothing

    ''' <summary>
    ''' One menu instance, rebuilt in InitData, serves the button click, the Enter key and Alt+Down
    ''' on the date box.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As ContextMenuStrip = New ContextMenuStrip()

    ''' <summary>
    ''' Each value serves as the item key and as the Tag that Menu_Clicked reads back to decide
    ''' which action to run.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002

    ''' <summary>
    ''' Must be set to a non-empty GUID before OK is pressed, otherwise CreateBiberrevierkarte
    ''' returns without doing anything.
    ''' </summary>
    Public Property GUID_Ort As String = ""

#End Region

#Region "Eigenschaften"

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the form keeps its previous application and does not
            ' reload its controls.
            If value Is Nothing Then Exit Property
            _App = value
            InitData()
        End Set
    End Property

    Private ReadOnly Property GMapMaps() As clsGMapMaps
        Get
            ' Created on first use and cached, so the WMTS provider catalogue is fetched once per
            ' form even when the map mode is switched back and forth.
            If _GMapMap Is Nothing Then _GMapMap = _App.NetObjects.GetWMTSProvider()
            Return _GMapMap
        End Get
    End Property

    Private ReadOnly Property WMSServices() As clsWMSServices
        Get
            ' Returns Nothing while no application is set; the WMS branch of RefreshMapTypes
            ' relies on the application being assigned first.
            If _WMSServices Is Nothing AndAlso Not _App Is Nothing Then
                _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.Kartendienst)
            End If
            Return _WMSServices
        End Get
    End Property

#End Region

#Region "Methoden"

    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    Private Sub RefreshMapTypes()
        ' Rebuilds the list from scratch for the current cboMapMode value; any other mode value
        ' leaves the list empty.
        Me.cboMapType.Clear()
        Select Case CInt(cboMapMode.Value)
            Case clsEnums.eMapImageModus.WMTS
                For Each mapgroup As KeyValuePair(Of String, String) In GMapMaps.GetMapProviderGroupsSorted(Nothing)
                    For Each MapInfo As KeyValuePair(Of String, GMapProvider) In GMapMaps.GetMapProvidersSorted(mapgroup.Key, Nothing)
                        ' The stored value is the provider Id as a string, which
                        ' CreateBiberrevierkarte later passes on as MapImageProviderGUID; the
                        ' display text is the sorted key.
                        Me.cboMapType.AddItem(MapInfo.Value.Id.ToString, MapInfo.Key, "", Nothing)
                    Next
                Next
            Case clsEnums.eMapImageModus.WMS
                ' Groups is a 1-based Collection; copying it into a SortedList orders the names
                ' alphabetically, and since each name is used as a key it must appear only once
                ' for Add to succeed.
                Dim WMSListSort As New SortedList
                Dim groups As Collection = WMSServices.Groups
                For n As Integer = 1 To groups.Count
                    WMSListSort.Add(groups(n), groups(n))
                Next n
                For n As Integer = 0 To WMSListSort.Count - 1
                    ' Key and display text are both the group name, so cboMapType.Value holds the
                    ' name that CreateBiberrevierkarte compares against "Luftbild" and
                    ' "Topographische Karte".
                    Me.cboMapType.AddItem(WMSListSort.Values(n).ToString, WMSListSort.Values(n).ToString, "", Nothing)
                Next n
        End Select
        ' Preselects the first entry so the combo never stays without a value; InitData overwrites
        ' this with the stored MapType afterwards.
        Me.cboMapType.SetFirstValue()
    End Sub

    Private Sub InitData()
        If _App Is Nothing Then Exit Sub

        ' Items are cleared first because InitData runs again each time Application is assigned,
        ' which would otherwise add the two entries a second time.
        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            .AddToolStripMenuItem( _
                _ContextMenu_Datum, _
                cMenu_Datum_Heute.ToString, _
                "Heute", _
                cMenu_Datum_Heute, _
                Nothing, _
                "Heutiges Datum verwenden", _
                ToolStripItemDisplayStyle.Text, _
                AddressOf Menu_Clicked, _
                Keys.None)
            .AddToolStripMenuItem( _
                _ContextMenu_Datum, _
                cMenu_Datum_Calender.ToString, _
                "Kalender", _
                cMenu_Datum_Calender, _
                Nothing, _
                "Kalender...", _
                ToolStripItemDisplayStyle.Text, _
                AddressOf Menu_Clicked, _
                Keys.None)
        End With

        txtDatumHistory.ContextMenuStrip = _ContextMenu_Datum
        ' The menu is attached both as the standard ContextMenuStrip and through the control's own
        ' ContextMenuInt property.
        txtDatumHistory.ContextMenuInt = _ContextMenu_Datum

        ' Set before any combo value is assigned so that setting cboMapMode.Value does not trigger
        ' a second RefreshMapTypes; the list is built explicitly on the next lines instead.
        _IsLoading = True

        Me.cboMapMode.Clear()
        Me.cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WMTS), "WebTile-Karten", "", Nothing)
        Me.cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WMS), "WMS-Dienste", "", Nothing)
        Me.cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(CInt(clsEnums.eMapImageModus.WMTS)))
        ' The map type list must exist before the stored MapType is assigned, otherwise that value
        ' has no entry to select.
        RefreshMapTypes()
        ' The last argument is the value used when no MapType has been stored yet.
        Me.cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

        Me.cboDatumTyp.Clear()
        Me.cboDatumTyp.AddItem(1, "aktive Biberrevierkarte (Ortsstatus [aktiv] oder [verdacht])", "", Nothing)
        Me.cboDatumTyp.AddItem(2, "zeitbezogene Biberrevierkarte (Karte zu einem bestimmten Zeitpunkt)", "", Nothing)
        ' cboDatumTyp_ValueChanged does not check _IsLoading, so this assignment also sets the
        ' read-only and button state of txtDatumHistory for the loaded value.
        Me.cboDatumTyp.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumType", CStr(1))

        Me.cboPaperSize.Clear()
        Me.cboPaperSize.AddItem(CInt(clsPDFMaps.ePaperSize.A4), "A4", "", Nothing)
        Me.cboPaperSize.AddItem(CInt(clsPDFMaps.ePaperSize.A3), "A3", "", Nothing)
        Me.cboPaperSize.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperSize", CStr(CInt(clsPDFMaps.ePaperSize.A4)))

        Me.cboPaperOrientation.Clear()
        Me.cboPaperOrientation.AddItem(CInt(clsPDFMaps.ePaperOrientation.Automatic), "Automatisch", "", Nothing)
        Me.cboPaperOrientation.AddItem(CInt(clsPDFMaps.ePaperOrientation.Landscape), "Querformat", "", Nothing)
        Me.cboPaperOrientation.AddItem(CInt(clsPDFMaps.ePaperOrientation.Portrait), "Hochformat", "", Nothing)
        Me.cboPaperOrientation.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperOrientation", CStr(CInt(clsPDFMaps.ePaperOrientation.Landscape)))

        Me.cboBuffer.Clear()
        Me.cboBuffer.AddItem("100", "100", "", Nothing)
        Me.cboBuffer.AddItem("250", "250", "", Nothing)
        Me.cboBuffer.AddItem("500", "500", "", Nothing)
        Me.cboBuffer.AddItem("1000", "1000", "", Nothing)

        ' A stored date is applied only if it parses as a date, so an empty or damaged value
        ' leaves the box unchanged.
        If IsDate(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", "")) Then
            Me.txtDatumHistory.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", "")
        End If

        ' Flags are stored as the strings "1" and "0"; VB converts them implicitly to True and
        ' False when assigned to Checked.
        Me.chkPrintReviergrenze.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintReviergrenze", "1")
        Me.chkPrintBiberdaemmeLinien.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmeLinien", "1")
        Me.chkPrintBiberdaemmePunkte.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmePunkte", "1")
        Me.chkPrintBiberbau.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberbau", "1")
        Me.chkPrintGefaehrungen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintGefaehrungen", "0")
        Me.chkPrintKonflikte.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintKonflikte", "0")
        Me.chkPrintMassnahmen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintMassnahmen", "0")
        Me.chkPrintOtherElements.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherElements", "1")
        Me.chkPrintOtherData.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherData", "0")

        Me.chkUseDruckbereich.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseDruckbereich", "0")

        Me.chkUsePuffer.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", "0")
        ' The buffer combo is set only when the stored value is numeric; otherwise it keeps
        ' whatever it already shows.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")) Then Me.cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")
        Me.chkUseMassstabsleiste.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", "1")
        Me.chkUseSimpleLegend.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseSimpleLegend", "0")

        _IsLoading = False
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Every setting is written before CreateBiberrevierkarte runs its checks, so the choices
        ' are kept even when creation stops early, for example on a missing date.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", Me.cboMapMode.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", Me.cboMapType.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperSize", Me.cboPaperSize.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperOrientation", Me.cboPaperOrientation.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumType", Me.cboDatumTyp.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", Me.txtDatumHistory.Value)

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintReviergrenze", IIf(Me.chkPrintReviergrenze.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmeLinien", IIf(Me.chkPrintBiberdaemmeLinien.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmePunkte", IIf(Me.chkPrintBiberdaemmePunkte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberbau", IIf(Me.chkPrintBiberbau.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintGefaehrungen", IIf(Me.chkPrintGefaehrungen.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintKonflikte", IIf(Me.chkPrintKonflikte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintMassnahmen", IIf(Me.chkPrintMassnahmen.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherElements", IIf(Me.chkPrintOtherElements.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherData", IIf(Me.chkPrintOtherData.Checked, "1", "0"))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseDruckbereich", IIf(Me.chkUseDruckbereich.Checked, "1", "0"))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", IIf(Me.chkUsePuffer.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", IIf(Me.chkUseMassstabsleiste.Checked, "1", "0"))
        ' Puffer is saved as the raw combo value, with no number check; InitData applies it on the
        ' next load only if it is numeric.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", Me.cboBuffer.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseSimpleLegend", IIf(Me.chkUseSimpleLegend.Checked, "1", "0"))

        CreateBiberrevierkarte()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Accepts the action either as sTag or from the Tag of the clicked menu item; a tag that is
    ''' not numeric ends the call without any action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim iValue As Object = Nothing
        If sTag.Trim = "" Then
            Dim mnuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If Not mnuItem Is Nothing Then iValue = mnuItem.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(iValue) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            iValue = sTag
        End If

        ' Processes pending window messages before acting on the chosen item.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(iValue)
            Case cMenu_Datum_Heute
                ' Writes today's date in the same dd.MM.yyyy format that ShowDatePicker uses, so
                ' the box always holds one format.
                Me.txtDatumHistory.Value = Now.Date.ToString("dd.MM.yyyy")
            Case cMenu_Datum_Calender
                ShowDatePicker()
        End Select

    End Sub

    Private Sub ShowDatePicker()
        Using frmDatePicker As New NORNERIO.Standard.Components.Forms.frmDatePicker()
        ' PointToScreen turns the text box position, which is relative to panData1, into screen
        ' coordinates; the offset then moves the picker one pixel left and to the bottom edge of
        ' the box. For a box at (120, 40) with height 22, the picker opens at the screen point of
        ' (119, 61).
        Dim control_screen As Point = Me.panData1.PointToScreen(Me.txtDatumHistory.Location)
        control_screen.Offset(-1, Me.txtDatumHistory.Height - 1)
        With frmDatePicker
            .Location = control_screen
            ' MaxDate blocks future dates, since a time-based map can only show a date up to
            ' today.
            .MaxDate = Now.Date
            .Width = 200
            ' The picker starts on the date already in the box when that text parses; otherwise it
            ' keeps its own default.
            If IsDate(Me.txtDatumHistory.Value) Then .Datum = CDate(Me.txtDatumHistory.Value)
            If .ShowDialog(Me) = DialogResult.OK Then
                Me.txtDatumHistory.Value = frmDatePicker.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        End Using
    End Sub

    Private Sub CreateBiberrevierkarte()
        Dim cActiveMapMode As String = ""
        Dim dtDatum As Nullable(Of Date) = Nothing

        ' Without a location GUID there is nothing to map, so the method returns without a
        ' message.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub

        Dim oClsPDFMaps As New clsPDFMaps(_App)

        With oClsPDFMaps
            .MapModus = Me.cboMapMode.Value
            ' Provider, user WMS group and buffer are cleared first; the branches below fill in
            ' only the field that matches the chosen mode.
            .MapImageProviderGUID = ""
            .MapImageWMSServiceGroupUser = ""
            .Puffer = 0
        End With

        cActiveMapMode = Me.cboMapMode.Value.Trim

        ' An empty map mode ends the call before any map source is set.
        If cActiveMapMode = "" Then Exit Sub

        Select Case oClsPDFMaps.MapModus
            Case clsEnums.eMapImageModus.WMTS
                oClsPDFMaps.MapImageProviderGUID = Me.cboMapType.Value.Trim
            Case clsEnums.eMapImageModus.WMS
                ' Both sides are lowercased, so the group names match regardless of case. The two
                ' named groups map to fixed enum values, and any other name is passed on as a
                ' user-defined WMS group.
                Select Case Me.cboMapType.Value.Trim.ToLower
                    Case "Luftbild".ToLower
                        oClsPDFMaps.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
                    Case "Topographische Karte".ToLower
                        oClsPDFMaps.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Topografie
                    Case Else
                        oClsPDFMaps.MapImageWMSServiceGroupUser = Me.cboMapType.Value.Trim
                End Select
        End Select

        ' Type 1 passes no date, which asks for the currently active territories. Type 2 needs a
        ' date that parses; if it does not, an error is shown and no document is created.
        Select Case Me.cboDatumTyp.Value
            Case 1
                dtDatum = Nothing
            Case 2
                If Not IsDate(Me.txtDatumHistory.Value.Trim) Then
                    _App.ShowMsgBox_Error("Es wurde kein Datum für die zeitbezogene Biberrevierkarte angegeben.")
                    Exit Sub
                Else
                    dtDatum = CDate(Me.txtDatumHistory.Value.Trim)
                End If
        End Select

        With oClsPDFMaps
            .PaperSize = Me.cboPaperSize.Value
            .PaperOrientation = Me.cboPaperOrientation.Value
            .Biberrevierkarte_DrawReviergrenze = Me.chkPrintReviergrenze.Checked
            .Biberrevierkarte_DrawBiberdaemme_Linien = Me.chkPrintBiberdaemmeLinien.Checked
            .Biberrevierkarte_DrawBiberdaemme_Punkte = Me.chkPrintBiberdaemmePunkte.Checked
            .Biberrevierkarte_DrawBiberbau = Me.chkPrintBiberbau.Checked
            .Biberrevierkarte_DrawOtherElements = Me.chkPrintOtherElements.Checked
            .Biberrevierkarte_DrawMassnahmen = Me.chkPrintMassnahmen.Checked
            .Biberrevierkarte_DrawKonflikte = Me.chkPrintKonflikte.Checked
            .Biberrevierkarte_DrawGefaehrdungen = Me.chkPrintGefaehrungen.Checked
            .Biberrevierkarte_DrawItemsOtherReviere = Me.chkPrintOtherData.Checked
            .Biberrevierkarte_DrawSimpleBiberbau = Me.chkUseSimpleLegend.Checked

            .UseDruckbereich = Me.chkUseDruckbereich.Checked

            .UsePuffer = Me.chkUsePuffer.Checked
            ' Puffer stays 0 when the combo value is not numeric, whether or not UsePuffer is
            ' checked.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboBuffer.Value) Then .Puffer = Me.cboBuffer.Value
            .UseMassstabsleiste = Me.chkUseMassstabsleiste.Checked

            .Biberrevierkarte_DatumType = Me.cboDatumTyp.Value
            .Biberrevierkarte_Datum = dtDatum
        End With

        Dim oPDFDocument As PDFDocument = oClsPDFMaps.GetDocument_Biberrevierkarte(GUID_Ort)

        ' A result of Nothing is treated as failure and reported as an exclamation message.
        If oPDFDocument Is Nothing Then
            System.Windows.Forms.Application.DoEvents()
            MessageBox.Show("Es konnte keine Biberrevierkarte erstellt werden.", _
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            System.Windows.Forms.Application.DoEvents()

            ' Disposing the previous viewer first means at most one map viewer from this form is
            ' open at any time.
            _frmShowPDF?.Dispose()
            _frmShowPDF = Nothing

            _frmShowPDF = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With _frmShowPDF
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Biberrevierkarte16)
                .ShowIcon = True
                ' Show with this form as owner opens the viewer without blocking, and the document
                ' is loaded into it after it becomes visible.
                .Show(Me)
                .LoadDocument(oPDFDocument.PDFDocumentInternStream)
            End With
        End If
    End Sub

#End Region

#Region "Steuerelemente"


    Private Sub txtDatumHistory_ButtonClick(Sender As Object) Handles txtDatumHistory.ButtonClick
        ' Opens the date menu at the current mouse position, which is where the button was just
        ' clicked.
        _ContextMenu_Datum.Show(MousePosition)
    End Sub

    Private Sub txtDatumHistory_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtDatumHistory.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter opens the menu at a fixed point (100, 21) in panData1 coordinates rather
                ' than at the mouse position, so the keyboard can reach it without a click.
                _ContextMenu_Datum.Show(panData1.PointToScreen(New Point(100, 21)))
            Case Keys.Down
                ' Down alone does nothing here; only Alt+Down opens the menu.
                If e.Alt Then _ContextMenu_Datum.Show(panData1.PointToScreen(New Point(100, 21)))
        End Select
    End Sub

    Private Sub cboMapMode_ValueChanged(Sender As Object) Handles cboMapMode.ValueChanged
        If _IsLoading Then Exit Sub
        ' Switching between WMTS and WMS rebuilds the map type list, and RefreshMapTypes then
        ' selects its first entry.
        RefreshMapTypes()
    End Sub

    Private Sub cboDatumTyp_ValueChanged(Sender As Object) Handles cboDatumTyp.ValueChanged
        ' Type 1 locks the date box and its button because the active map ignores any date. Type 2
        ' unlocks both. Other values leave the state as it is.
        Select Case Me.cboDatumTyp.Value
            Case 1
                Me.txtDatumHistory.IsReadOnly = True
                Me.txtDatumHistory.IsButtonEnabled = False
            Case 2
                Me.txtDatumHistory.IsReadOnly = False
                Me.txtDatumHistory.IsButtonEnabled = True
        End Select
    End Sub

#End Region

End Class
