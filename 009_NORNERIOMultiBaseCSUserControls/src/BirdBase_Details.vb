' A details panel for one ring number and, optionally, one selected Wiederfund: a property grid
' lists ring, Beringung and Wiederfund data, and a second area switched by DisplayMode shows a
' map, a change-log grid or a Briefe list, with a KorrekturInformationen list beside the grid when
' ShowErrors is set. The host must assign Application first, because that setter binds the child
' controls, runs InitControl and clears the grid, and almost every other member reads _App. It
' then calls SetBeobachtungen to choose the ring and recovery, followed by RefreshData.
' RefreshData asks every view to refresh, but each view returns early unless its panel is switched
' on. All display switches, splitter positions and collapsed grid categories are persisted through
' the registry helper under cRegistryName, and RefreshDesign turns those stored flags into panel
' layout.
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PropertyGridEx
Imports NORNERIO.Standard.RessourcenFiles
Imports System.ComponentModel
Imports GMap.NET.WindowsForms

Public Class BirdBase_Details
    ''' <summary>
    ''' Registry section name shared by every persisted setting here, and also handed to
    ''' GMapViewer.SetApplication.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.BirdBase_Details"

    ''' <summary>
    ''' The numeric values are written to the registry by DisplayMode, so renumbering them would
    ''' change what settings already stored mean.
    ''' </summary>
    Public Enum eDisplayMode
        Map = 1
        Logs = 2
        NoData = 3
        Briefe = 4
    End Enum

    ''' <summary>
    ''' Declared WithEvents so that _ContextMenu_Modus_Opening can set the check marks each time the
    ''' menu opens.
    ''' </summary>
    Private WithEvents _ContextMenu_Modus As New ContextMenuStrip
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Backing field for Beobachtungen; it stays Nothing until it is either assigned or first read.
    ''' </summary>
    Private _Beobachtungen As clsBirdBaseBeobachtungen = Nothing

    Private _DatenLogs As clsDatenLog = Nothing
    ''' <summary>
    ''' Created on first use from the current _App, so it should not be read before Application has
    ''' been set.
    ''' </summary>
    Private ReadOnly Property DatenLog As clsDatenLog
        Get
            If _DatenLogs Is Nothing Then _DatenLogs = New clsDatenLog(_App)
            Return _DatenLogs
        End Get
    End Property

    ''' <summary>
    ''' Toggles the lower panel of SplitContainerLogs. The setter only calls RefreshDesign, because
    ''' the logs grid itself does not depend on this flag. Without an application the getter reports
    ''' False and the setter does nothing.
    ''' </summary>
    Public Property ShowDetailsLog As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetailsLog", 0)
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetailsLog", IIf(value, "1", "0"))
            Call RefreshDesign()
        End Set
    End Property

    Public Property ShowDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            ' The default is 1, so the detail grid is shown until the user hides it; ShowErrors
            ' and ShowDetailsLog instead default to 0.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", 1)
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", IIf(value, "1", "0"))
            ' Data is refreshed before the layout, so a grid that has just been switched on is
            ' filled as it becomes visible.
            Call RefreshData()
            Call RefreshDesign()
        End Set
    End Property

    Public Property ShowErrors As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowErrors", 0)
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowErrors", IIf(value, "1", "0"))
            Call RefreshData()
            Call RefreshDesign()
        End Set
    End Property

    Public Property DisplayMode As eDisplayMode
        Get
            If _App Is Nothing Then Return eDisplayMode.NoData
            ' Falls back to NoData when nothing is stored, which collapses the lower panel of
            ' SplitContainerMain.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", eDisplayMode.NoData)
        End Get
        Set(value As eDisplayMode)
            If _App Is Nothing Then Exit Property

            ' The enum is stored as its number; reading it back relies on the registry helper's
            ' return value converting to eDisplayMode.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayMode", value)

            Call RefreshData()
            Call RefreshDesign()
        End Set
    End Property

    <Browsable(False)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so the control keeps the application it was last
            ' given.
            If value Is Nothing Then Exit Property

            _App = value
            ' The map viewer and both lists receive the application before InitControl runs,
            ' because InitControl configures those same lists.
            Me.GMapViewer.SetApplication(_App, cRegistryName)

            Me.Briefe_List.Application = _App
            Me.KorrekturInformationen_List.Application = _App

            ' InitControl applies saved splitter positions and builds the menu; Clear then empties
            ' any grid content left over from before.
            Call InitControl()
            Call Clear()
        End Set
    End Property

    Public Property GMap_ToolBarVisible As Boolean
        Get
            Return GMapViewer.ToolBarVisible
        End Get
        Set(value As Boolean)
            GMapViewer.ToolBarVisible = value
        End Set
    End Property

    Public Property GMap_StatusBarVisible As Boolean
        Get
            Return GMapViewer.StatusBarVisible
        End Get
        Set(value As Boolean)
            GMapViewer.StatusBarVisible = value
        End Set
    End Property

    Public Property Beobachtungen As clsBirdBaseBeobachtungen
        Get
            ' Lazily created from _App when first read, so its application is whatever had been
            ' set by that moment.
            If _Beobachtungen Is Nothing Then _Beobachtungen = New clsBirdBaseBeobachtungen(_App)
            Return _Beobachtungen
        End Get
        Set(value As clsBirdBaseBeobachtungen)
            _Beobachtungen = value
        End Set
    End Property

    ''' <summary>
    ''' The recovery currently selected. When it is Nothing, the grid section E is left out, and the
    ''' map, logs, errors and letters all use the Beringung record instead.
    ''' </summary>
    Public Property Wiederfund As clsBirdBaseBeobachtung = Nothing

    Public ReadOnly Property hWnd As Integer
        Get
            ' Reading Handle makes WinForms create the window handle if it does not exist yet.
            Return CInt(Me.Handle)
        End Get
    End Property

    ''' <summary>
    ''' Starts as True and becomes False only at the end of InitControl, so splitter moves are never
    ''' saved before an application has been assigned.
    ''' </summary>
    Private _LoadingInProgress As Boolean = True
    Public ReadOnly Property LoadingInProgress As Boolean
        Get
            Return _LoadingInProgress
        End Get
    End Property

    ''' <summary>
    ''' ReloadData only affects the two list controls, which reread their data; the grid, map and
    ''' logs rebuild from Beobachtungen on every call regardless. Each Refresh* method checks its
    ''' own visibility switch, so only the views on screen do any work.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadData As Boolean = False)
        If ReloadData Then Call Me.Briefe_List.ReloadData()
        If ReloadData Then Call Me.KorrekturInformationen_List.ReloadData()
        Call RefreshGrid()
        Call RefreshMap()
        Call RefreshLogs()
        Call RefreshErrors()
        Call RefreshBriefe()
    End Sub

    ''' <summary>
    ''' Only does work in Map mode. It redraws the flight path, the recovery point and the ringing
    ''' point, then centres the map on one point.
    ''' </summary>
    Private Sub RefreshMap()
        Dim dX As Double = 0
        Dim dY As Double = 0

        If DisplayMode <> eDisplayMode.Map Then Exit Sub
        With GMapViewer
            .SuspendLayout()
            .ClearOverlays()
            .ClearFundpunkt()
            ' The geometry is added with SRID 4326, so its coordinates are treated as WGS84
            ' longitude/latitude.
            If Beobachtungen.Flugstrecke() IsNot Nothing Then
                GMapViewer.AddGeometrie("BirdBase_Flugstrecke", Beobachtungen.Flugstrecke(), 4326, Nothing, "")
            End If
            If Wiederfund IsNot Nothing Then
                GMapViewer.AddBeobachtung(Wiederfund.xWGS84, Wiederfund.yWGS84, "", Nothing)
                ' The recovery's position takes priority when choosing the zoom centre.
                dX = Wiederfund.xWGS84
                dY = Wiederfund.yWGS84
            End If
            If Beobachtungen.Beringung IsNot Nothing Then
                If Beobachtungen.Beringung_Point IsNot Nothing Then
                    GMapViewer.AddGeometrie("Beringung", Beobachtungen.Beringung_Point, 4326, Nothing, "")
                    GMapViewer.Overlay("Beringung").Marker = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red_dot
                    ' The ringing point is used as the centre only when no recovery set a non-zero
                    ' centre. For example, with no Wiederfund and a ringing point at (8.5, 53.1),
                    ' the map zooms to (8.5, 53.1). With neither point present, it zooms to (0,
                    ' 0).
                    If dX = 0 And dY = 0 Then
                        dX = Beobachtungen.Beringung_Point.X
                        dY = Beobachtungen.Beringung_Point.Y
                    End If
                End If
            End If
            .ZoomToPoint(dX, dY)
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The menu code comes from the sender's Tag (menu item or toolbar button), unless sTag is
    ''' given, in which case sTag takes precedence. A code that is not numeric is ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional ByVal sTag As String = "")
        Dim oModus As Object = Nothing

        If sTag.Trim = "" Then
            Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If oItem IsNot Nothing Then oModus = oItem.Tag
            Dim oButton As ToolStripButton = TryCast(sender, ToolStripButton)
            If oButton IsNot Nothing Then oModus = oButton.Tag
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oModus) = False Then Exit Sub
        Else
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            oModus = sTag
        End If

        ' Lets pending UI messages, such as the menu closing, be processed before the possibly
        ' slow refresh that the property setters below start.
        System.Windows.Forms.Application.DoEvents()

        ' The four display choices replace DisplayMode, whose setter persists the value and
        ' refreshes. Errors and Details flip their flags, and those setters also persist and
        ' refresh.
        Select Case CInt(oModus)
            Case cMenu_Modus_Logs
                DisplayMode = eDisplayMode.Logs

            Case cMenu_Modus_Map
                DisplayMode = eDisplayMode.Map

            Case cMenu_Modus_NoData
                DisplayMode = eDisplayMode.NoData

            Case cMenu_Modus_Briefe
                DisplayMode = eDisplayMode.Briefe

            Case cMenu_Modus_Errors
                ShowErrors = Not ShowErrors

            Case cMenu_Modus_Details
                ShowDetails = Not ShowDetails
        End Select
        ' The wait cursor is reset after every path through the Select Case, including codes that
        ' match no case.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CreateContextMenu()
        Dim lMenu As Integer

        With _ContextMenu_Modus
            ' Cleared first so that repeated calls through InitControl do not add duplicate items.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The value 1 cast to ToolStripItemDisplayStyle is Text, so the items show their captions.
        lMenu = 1
        ' Each item's key is its menu code converted to a string, which is the same key
        ' _ContextMenu_Modus_Opening looks up. Its tag value is the numeric code that Menu_Clicked
        ' dispatches on.
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_Details.ToString, "Details anzeigen", cMenu_Modus_Details, Nothing, "Details anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_Errors.ToString, "Fehlerprotokoll anzeigen", cMenu_Modus_Errors, Nothing, "Fehlerprotokoll anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)
        Call _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Modus, "", Nothing)
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_Logs.ToString, "Änderungsprotokoll anzeigen", cMenu_Modus_Logs, Nothing, "Änderungsprotokoll anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_Briefe.ToString, "Briefe anzeigen", cMenu_Modus_Briefe, Nothing, "Briefe anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_Map.ToString, "Karte anzeigen", cMenu_Modus_Map, Nothing, "Karte anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)
        Call _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Modus, cMenu_Modus_NoData.ToString, "Keine weiteren Daten anzeigen", cMenu_Modus_NoData, Nothing, "Keine weiteren Daten anzeigen", CType(lMenu, ToolStripItemDisplayStyle), AddressOf Menu_Clicked)

    End Sub

    ''' <summary>
    ''' Returns False, leaving Wiederfund unchanged, when Beobachtungen cannot switch to the given
    ''' ring. It does not redraw anything, so the caller has to call RefreshData afterwards.
    ''' </summary>
    Public Function SetBeobachtungen(Zentrale As String, Ringserie As String, Ringnummer As String, Optional GUID_Daten As String = "") As Boolean
        If Beobachtungen.SetNewRingnummer(Zentrale, Ringserie, Ringnummer, True, "", True, False) = False Then Return False

        ' An empty GUID_Daten selects only the ring, so the views then show the Beringung record.
        If GUID_Empty(GUID_Daten) Then
            Wiederfund = Nothing
        Else
            Wiederfund = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Empties only the property grid; the map, logs and lists keep what they last showed until the
    ''' next RefreshData.
    ''' </summary>
    Public Sub Clear()
        With PropertyGridEx
            .Items.Clear()
            .ResumeLayout()
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Menu codes used both as item tags and, converted with ToString, as item keys. They must stay
    ''' numeric and distinct for Menu_Clicked and the Opening handler to match them.
    ''' </summary>
    Private Const cMenu_Modus_Map As Integer = 1101
    Private Const cMenu_Modus_Logs As Integer = 1102
    Private Const cMenu_Modus_NoData As Integer = 1103
    Private Const cMenu_Modus_Errors As Integer = 1104
    Private Const cMenu_Modus_Briefe As Integer = 1105
    Private Const cMenu_Modus_Details As Integer = 1106

    ''' <summary>
    ''' Maps the persisted flags onto the split containers: SplitContainerErrors holds details and
    ''' errors, and its panel sits in the upper panel of SplitContainerMain, while the lower panel
    ''' hosts the DisplayMode panels.
    ''' </summary>
    Private Sub RefreshDesign()
        If ShowDetails Then
            SplitContainerErrors.Panel1Collapsed = False
        Else
            SplitContainerErrors.Panel1Collapsed = True
        End If
        If ShowErrors Then
            SplitContainerErrors.Panel2Collapsed = False
        Else
            SplitContainerErrors.Panel2Collapsed = True
        End If
        If ShowDetails = False And ShowErrors = False Then
            SplitContainerMain.Panel1Collapsed = True
        Else
            SplitContainerMain.Panel1Collapsed = False
        End If
        ' When only the errors part is visible, the outer header shows the errors heading and
        ' HeaderErrors is hidden, so the same title does not appear twice.
        If ShowDetails = False And ShowErrors = True Then
            KryptonHeader.Values.Heading = "Fehlerprotokoll"
            HeaderErrors.Visible = False
        Else
            KryptonHeader.Values.Heading = "Details"
            HeaderErrors.Visible = True
        End If
        Select Case DisplayMode
            Case eDisplayMode.Logs
                SplitContainerMain.Panel2Collapsed = False
                PanelMap.Visible = False
                PanelLogs.Visible = True
                PanelBriefe.Visible = False

            Case eDisplayMode.Map
                SplitContainerMain.Panel2Collapsed = False
                PanelMap.Visible = True
                PanelLogs.Visible = False
                PanelBriefe.Visible = False

            Case eDisplayMode.Briefe
                SplitContainerMain.Panel2Collapsed = False
                PanelMap.Visible = False
                PanelLogs.Visible = False
                PanelBriefe.Visible = True

            ' NoData only collapses the area and leaves the panels' Visible flags as they were.
            Case eDisplayMode.NoData
                SplitContainerMain.Panel2Collapsed = True

        End Select

        If ShowDetailsLog Then
            SplitContainerLogs.Panel2Collapsed = False
            cmdShowDetailsLogs.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            SplitContainerLogs.Panel2Collapsed = True
            cmdShowDetailsLogs.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Beobachtungen and Wiederfund, then restores the collapsed categories
    ''' and the selected row. Categories carry the prefixes A to E, which keep the sections in that
    ''' order when sorted.
    ''' </summary>
    Private Sub RefreshGrid()
        Dim oSelected As GridItem = Nothing
        Dim sLastCategory As String = ""
        Dim sLastValue As String = ""
        Dim bFound As Boolean
        Dim sText1 As String
        Dim sText2 As String
        Dim sColored As String
        Dim oString As New StringBuilder
        Dim lStatus As Integer

        If Not ShowDetails Then
            Exit Sub
        End If

        ' The selection is remembered before Clear, so that the row with the same label can be
        ' selected again afterwards.
        If PropertyGridEx.SelectedGridItem IsNot Nothing Then
            oSelected = PropertyGridEx.SelectedGridItem
        End If

        PropertyGridEx.Items.Clear()

        If Beobachtungen Is Nothing Then Exit Sub

        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

        sText1 = "A: Ringnummer"
        PropertyGridEx.Items.Add("Ringnummer", NZ(Beobachtungen.RingnummerText(False, False, ""), ""), True, sText1, "", True)
        PropertyGridEx.Items.Add("Ringnummer (Alias)", Beobachtungen.RingnummerAlias(clsEnums.eSprache.German), True, sText1, "", True)

        sText1 = "B: Allgemeine Angaben"

        ' An empty Beringung_GUID_Daten is taken to mean there is no ringing record. The same test
        ' decides between section D with details and the placeholder row.
        If GUID_Empty(Beobachtungen.Beringung_GUID_Daten) Then
            PropertyGridEx.Items.Add("Beringung vorhanden", "Nein", True, sText1, "", True)
        Else
            PropertyGridEx.Items.Add("Beringung vorhanden", "ja", True, sText1, "", True)

        End If
        PropertyGridEx.Items.Add("Wiederfunde", Beobachtungen.Wiederfunde_Count, True, sText1, "", True)

        sText1 = "C: Fehlerprüfung"
        ' Section C appears only when there is a ringing or at least one recovery, and the error
        ' count only once Flag_KorrekturDataValid is set.
        If Beobachtungen.HasBeringung Or Beobachtungen.HasWiederfunde Then
            If Beobachtungen.Flag_KorrekturDataValid = True Then
                PropertyGridEx.Items.Add("Fehlerprüfung durchgeführt", "Ja", True, sText1, "", True)
                PropertyGridEx.Items.Add("Fehleranzahl", Beobachtungen.CountErrors, True, sText1, "", True)
            Else
                PropertyGridEx.Items.Add("Fehlerprüfung durchgeführt", "Nein", True, sText1, "", True)
            End If
        End If

        With Beobachtungen
            If Not GUID_Empty(.Beringung_GUID_Daten) Then
                If .Beringung.Aktenzeichen.Trim <> "" Then
                    ' The Aktenzeichen is part of the category name, so a category collapsed for
                    ' one record does not match the category name of another record.
                    sText1 = "D: Beringung (AZ: " & .Beringung.Aktenzeichen & ")"
                Else
                    sText1 = "D: Beringung"
                End If

                sText2 = .Beringung.Beobachter_Zentrale
                If sText2.Trim <> "" Then
                    PropertyGridEx.Items.Add("Beringer", .Beringung.Beobachter & " (" & sText2 & ")", True, sText1, "", True)
                Else
                    PropertyGridEx.Items.Add("Beringer", .Beringung.Beobachter, True, sText1, "", True)
                End If

                PropertyGridEx.Items.Add("Ort: Ortsbezeichnung", NZ(.Beringung.Ortsbezeichnung, ""), True, sText1, "", True)

                Dim oPoint As NetTopologySuite.Geometries.Point = .Beringung.Point
                If oPoint IsNot Nothing Then
                    ' Y is formatted first with True and X second with False, producing a single
                    ' "Y, X" text.
                    PropertyGridEx.Items.Add("Ort: Koordinate", _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oPoint.Y, True) & ", " & _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oPoint.X, False), True, sText1, "", True)
                End If

                If .Beringung.Ort IsNot Nothing Then
                    ' Any quality other than Kontrolliert is labelled as unchecked. The suffix is
                    ' shown only for Fundort places, and a place of neither type adds no status
                    ' row.
                    sColored = " (ungeprüft)"
                    lStatus = CInt(.Beringung.Ort.ID_Qualitaet)
                    Select Case lStatus
                        Case clsEnums.eOrtsstatus.Kontrolliert
                            sColored = " (geprüft)"

                    End Select

                    If .Beringung.Ort.IsOrtstyp(clsEnums.eOrtstypen.BirdBase_Referenzort) Then
                        PropertyGridEx.Items.Add("Ort: Status", "BirdBase: Referenzort", True, sText1, "", True)
                    ElseIf .Beringung.Ort.IsOrtstyp(clsEnums.eOrtstypen.BirdBase_Fundort) Then
                        PropertyGridEx.Items.Add("Ort: Status", "BirdBase: Fundort" & sColored, True, sText1, "", True)
                    End If
                End If

                ' Builds "Art_Deutsch / Art_BirdBase", falling back to Art_Wissenschaftlich_Autor
                ' when Art_BirdBase is blank.
                sText2 = NZ(.Beringung.Art.Art_Deutsch, "")
                If NZ(.Beringung.Art.Art_BirdBase, "").ToString.Trim <> "" Then
                    sText2 &= " / " & NZ(.Beringung.Art.Art_BirdBase, "")
                Else
                    sText2 &= " / " & NZ(.Beringung.Art.Art_Wissenschaftlich_Autor, "")
                End If
                ' If both parts are empty, the text is " / "; removing the slash and trimming
                ' leaves "", so no Art row is added.
                If sText2.Replace("/", "").Trim = "" Then sText2 = ""
                If sText2.Trim <> "" Then
                    PropertyGridEx.Items.Add("Art", sText2, True, sText1, "", True)
                End If

                PropertyGridEx.Items.Add("Datum", NZ(.Beringung.Datum, ""), True, sText1, "", True)

            Else
                sText1 = "D: Beringung"
                PropertyGridEx.Items.Add("Beringung", "keine Beringung vorhanden", True, sText1, "", True)
            End If

        End With

        If Not Wiederfund Is Nothing Then
            If Wiederfund.Aktenzeichen.Trim <> "" Then
                ' Wiederfund_Get_Index is shifted by one for display, so index 0 is shown as "1.
                ' Wiederfund".
                sText1 = "E: " & CStr(Beobachtungen.Wiederfund_Get_Index(Wiederfund.GUID_Daten) + 1) & ". Wiederfund (AZ: " & Wiederfund.Aktenzeichen & ")"
            Else
                sText1 = "E: " & CStr(Beobachtungen.Wiederfund_Get_Index(Wiederfund.GUID_Daten) + 1) & ". Wiederfund"
            End If

            sColored = ""
            ' The Zentrale is appended to the finder only when the finder's person type is
            ' BirdBase_Beringer.
            Select Case Wiederfund.Beobachter_ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Beringer
                    sColored = Wiederfund.Beobachter_Zentrale
            End Select

            If sColored.Trim <> "" Then
                PropertyGridEx.Items.Add("Finder", Wiederfund.Beobachter & " (" & sColored & ")", True, sText1, "", True)
            Else
                PropertyGridEx.Items.Add("Finder", Wiederfund.Beobachter, True, sText1, "", True)
            End If

            PropertyGridEx.Items.Add("Ort: Ortsbezeichnung", NZ(Wiederfund.Ortsbezeichnung, ""), True, sText1, "", True)
            Dim oPoint As NetTopologySuite.Geometries.Point = Wiederfund.Point
            If oPoint IsNot Nothing Then
                PropertyGridEx.Items.Add("Ort: Koordinate", _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oPoint.Y, True) & ", " & _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oPoint.X, False), True, sText1, "", True)
            End If

            If Wiederfund.Ort IsNot Nothing Then
                sColored = " (ungeprüft)"
                lStatus = CInt(Wiederfund.Ort.ID_Qualitaet)
                Select Case lStatus
                    Case clsEnums.eOrtsstatus.Kontrolliert
                        sColored = " (geprüft)"

                End Select

                If Wiederfund.Ort.IsOrtstyp(clsEnums.eOrtstypen.BirdBase_Referenzort) Then
                    PropertyGridEx.Items.Add("Ort: Status", "BirdBase: Referenzort", True, sText1, "", True)
                ElseIf Wiederfund.Ort.IsOrtstyp(clsEnums.eOrtstypen.BirdBase_Fundort) Then
                    PropertyGridEx.Items.Add("Ort: Status", "BirdBase: Fundort" & sColored, True, sText1, "", True)
                End If
            Else
                ' Unlike section D, a recovery without an Ort still gets a status row, reading
                ' "kein Ort angegeben".
                PropertyGridEx.Items.Add("Ort: Status", "kein Ort angegeben", True, sText1, "", True)
            End If

            ' The three Sonderkennzeichen rows are added only when their text is not blank.
            If NZ(Wiederfund.Sonderkennzeichen, "").ToString.Trim <> "" Then PropertyGridEx.Items.Add("Sonderkennzeichen:", NZ(Wiederfund.Sonderkennzeichen, ""), True, sText1, "", True)
            If NZ(Wiederfund.SonderkennzeichenArt(clsEnums.eSprache.German), "").ToString.Trim <> "" Then PropertyGridEx.Items.Add("Sonderkennzeichen (Art):", NZ(Wiederfund.SonderkennzeichenArt(clsEnums.eSprache.German), ""), True, sText1, "", True)
            If NZ(Wiederfund.SonderkennzeichenInhalt(clsEnums.eSprache.German), "").ToString.Trim <> "" Then PropertyGridEx.Items.Add("Sonderkennzeichen (Inhalt):", NZ(Wiederfund.SonderkennzeichenInhalt(clsEnums.eSprache.German), ""), True, sText1, "", True)

            PropertyGridEx.Items.Add("Flug: Richtung", NZ(Wiederfund.Flugrichtung, ""), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug: Strecke", _App.NetObjects.Functions.Flugstrecke_Text(CStr(NZ(Wiederfund.Flugstrecke, ""))), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug: Tagesdifferenz", NZ(Wiederfund.Tagesdifferenz, ""), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug: Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(CStr(NZ(Wiederfund.Zeitdifferenz, ""))), True, sText1, "", True)

            ' The ww-prefixed values are listed as a second set of flight rows, next to the plain
            ' flight values above.
            PropertyGridEx.Items.Add("Flug (Wiederfund): Richtung", NZ(Wiederfund.wwFlugrichtung, ""), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug (Wiederfund): Strecke", _App.NetObjects.Functions.Flugstrecke_Text(CStr(NZ(Wiederfund.wwFlugstrecke, ""))), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug (Wiederfund): Tagesdifferenz", NZ(Wiederfund.wwTagesdifferenz, ""), True, sText1, "", True)
            PropertyGridEx.Items.Add("Flug (Wiederfund): Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(CStr(NZ(Wiederfund.wwZeitdifferenz, ""))), True, sText1, "", True)

            sText2 = NZ(Wiederfund.Art.Art_Deutsch, "")
            If NZ(Wiederfund.Art.Art_BirdBase, "").ToString.Trim <> "" Then
                sText2 &= " / " & NZ(Wiederfund.Art.Art_BirdBase, "")
            Else
                sText2 &= " / " & NZ(Wiederfund.Art.Art_Wissenschaftlich_Autor, "")
            End If
            If sText2.Replace("/", "").Trim = "" Then sText2 = ""
            If sText2.Trim <> "" Then
                PropertyGridEx.Items.Add("Art", sText2, True, sText1, "", True)
            End If

            PropertyGridEx.Items.Add("Datum", NZ(Wiederfund.Datum, ""), True, sText1, "", True)

        End If

        ' Collapse state is applied before the selection is restored, so that selecting a row can
        ' expand its category again.
        Call ApplyCollapseStatus()

        bFound = False
        If oSelected IsNot Nothing Then
            ' Rows are matched by label only. A label used in both D and E, such as "Datum",
            ' reselects the first matching row in item order.
            For Each oItem As Object In PropertyGridEx.Items
                Dim oSelProperty As CustomProperty = TryCast(oItem, CustomProperty)
                If oSelProperty IsNot Nothing AndAlso oSelProperty.Name = oSelected.Label Then
                    PropertyGridEx.SelectPropertyGridItem(oSelProperty.Name)
                    bFound = True
                    Exit For
                End If
            Next
        End If

        ' Fallback when nothing matched: pick the smallest category by string comparison, then the
        ' smallest name within it. For example, "A: Ringnummer" is below "B: Allgemeine Angaben",
        ' and "Ringnummer" is below "Ringnummer (Alias)", so "Ringnummer" is selected.
        If Not bFound Then
            oSelected = Nothing
            For Each oItem As Object In PropertyGridEx.Items
                Dim oCustomProperty As CustomProperty = TryCast(oItem, CustomProperty)

                If oCustomProperty IsNot Nothing Then
                    ' Moving to a smaller category resets sLastValue, so that only names from the
                    ' category finally kept are compared.
                    If oCustomProperty.Category < sLastCategory Or sLastCategory = "" Then
                        sLastCategory = oCustomProperty.Category
                        sLastValue = ""
                    End If
                    If oCustomProperty.Category = sLastCategory Then
                        If oCustomProperty.Name < sLastValue Or sLastValue = "" Then
                            sLastValue = oCustomProperty.Name
                        End If
                    End If
                End If
            Next
            If sLastValue.Trim <> "" Then
                PropertyGridEx.SelectPropertyGridItem(sLastValue)
            End If
        End If

        PropertyGridEx.ShowCustomProperties = True
        PropertyGridEx.Refresh()
    End Sub

    ''' <summary>
    ''' Only in Briefe mode and only when the ring has text. The list is filtered by the GUID of the
    ''' selected recovery, or by the ringing record's GUID when there is none.
    ''' </summary>
    Private Sub RefreshBriefe()
        If Not DisplayMode = eDisplayMode.Briefe Then Exit Sub

        If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Exit Sub

        With Briefe_List
            ' MaxItems 0 is set before each refresh, the same value InitControl uses.
            .MaxItems = 0
            If Wiederfund Is Nothing Then
                ' The GUID is written into the filter through FormatGUID using the application's
                ' OLE DB connection.
                .WhereClause = "tblBriefe.GUID_Daten=" & FormatGUID(Beobachtungen.Beringung_GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                If Beobachtungen.Beringung.Aktenzeichen.Trim <> "" Then
                    HeaderBriefe.Values.Heading = "Briefe (AZ: " & Beobachtungen.Beringung.Aktenzeichen & ")"
                Else
                    HeaderBriefe.Values.Heading = "Briefe"
                End If
            Else
                .WhereClause = "tblBriefe.GUID_Daten=" & FormatGUID(Wiederfund.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                If Wiederfund.Aktenzeichen.Trim <> "" Then
                    HeaderBriefe.Values.Heading = "Briefe (AZ: " & Wiederfund.Aktenzeichen & ")"
                Else
                    HeaderBriefe.Values.Heading = "Briefe"
                End If
            End If
            .RefreshData(False)
        End With
    End Sub

    ''' <summary>
    ''' Follows the same pattern as RefreshBriefe, but is driven by ShowErrors instead of
    ''' DisplayMode, so it runs in any display mode.
    ''' </summary>
    Private Sub RefreshErrors()
        If Not ShowErrors Then Exit Sub

        If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Exit Sub

        With KorrekturInformationen_List

            .MaxItems = 0
            If Wiederfund Is Nothing Then
                .WhereClause = "tblKorrekturInformationen.GUID_Daten=" & FormatGUID(Beobachtungen.Beringung_GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                If Beobachtungen.Beringung.Aktenzeichen.Trim <> "" Then
                    HeaderErrors.Values.Heading = "Fehlerprotokoll (AZ: " & Beobachtungen.Beringung.Aktenzeichen & ")"
                Else
                    HeaderErrors.Values.Heading = "Fehlerprotokoll"
                End If
            Else
                .WhereClause = "tblKorrekturInformationen.GUID_Daten=" & FormatGUID(Wiederfund.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                If Wiederfund.Aktenzeichen.Trim <> "" Then
                    HeaderErrors.Values.Heading = "Fehlerprotokoll (AZ: " & Wiederfund.Aktenzeichen & ")"
                Else
                    HeaderErrors.Values.Heading = "Fehlerprotokoll"
                End If
            End If
            .RefreshData(False)
        End With
    End Sub

    ''' <summary>
    ''' Only in Logs mode: loads the change log of either the selected recovery or the ringing
    ''' record into the grid.
    ''' </summary>
    Private Sub RefreshLogs()
        If Not DisplayMode = eDisplayMode.Logs Then Exit Sub

        If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Exit Sub

        With GridGroupingLogs
            ' BeginUpdate suspends redrawing while the data source, options and sort change;
            ' EndUpdate(True) below resumes it.
            .BeginUpdate()

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            If Wiederfund Is Nothing Then
                .SetDataSource(DatenLog.GetLogsFromDataBase(Beobachtungen.Beringung_GUID_Daten), False, True)
                If Beobachtungen.Beringung.Aktenzeichen.Trim <> "" Then
                    HeaderLogs.Values.Heading = "Änderungsprotokoll (AZ: " & Beobachtungen.Beringung.Aktenzeichen & ")"
                Else
                    HeaderLogs.Values.Heading = "Änderungsprotokoll"
                End If
            Else
                .SetDataSource(DatenLog.GetLogsFromDataBase(Wiederfund.GUID_Daten), False, True)
                If Wiederfund.Aktenzeichen.Trim <> "" Then
                    HeaderLogs.Values.Heading = "Änderungsprotokoll (AZ: " & Wiederfund.Aktenzeichen & ")"
                Else
                    HeaderLogs.Values.Heading = "Änderungsprotokoll"
                End If
            End If
            ' Sorts by the Änderungsdatum column. Its caption is "Datum", as set in InitControl.
            .SortColumn("Änderungsdatum", True)
        End With
        ' The detail text box is emptied because it may still hold a cell of the previous data.
        txtLogItem.Clear()

        GridGroupingLogs.EndUpdate(True)
        GridGroupingLogs.Refresh()
    End Sub

    ''' <summary>
    ''' Persists every grid category that is currently collapsed as one "|"-joined string, for
    ''' example "C: Fehlerprüfung|D: Beringung", which ApplyCollapseStatus reads back.
    ''' </summary>
    Private Sub SaveCollapseStatus()
        Dim lCount As New clsControls
        Dim lCategory As New List(Of String)

        Dim sString As New StringBuilder
        For Each oItem In PropertyGridEx.Items
            Dim oProp As CustomProperty = oItem
            ' Categories are trimmed and deduplicated, so each category is checked once, however
            ' many rows it holds.
            If Not (lCategory.Contains(oProp.Category.Trim)) Then
                lCategory.Add(oProp.Category.Trim)
            End If
        Next

        For Each sCat As String In lCategory
            If Not (lCount.IsCategoryExpanded(PropertyGridEx, sCat)) Then
                If sString.ToString() = "" Then
                    sString.Append(sCat)
                Else
                    sString.Append("|" & sCat)
                End If
            End If
        Next
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "CollapsedCategories", sString.ToString)
    End Sub

    ''' <summary>
    ''' Expands every category first and then collapses those stored by SaveCollapseStatus. An empty
    ''' stored value leaves all categories expanded.
    ''' </summary>
    Private Sub ApplyCollapseStatus()
        Dim lControls As New clsControls
        Dim sString As String
        Dim lString() As String

        PropertyGridEx.ExpandAllGridItems()
        sString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "CollapsedCategories", "")
        If sString <> "" Then
            lString = sString.Split("|"c)
            For Each sCategory In lString
                Call lControls.ExpandCategory(PropertyGridEx, sCategory, False)
            Next
        End If
    End Sub

    Private Sub InitControl()
        ' Set during setup so that the SplitterMoved handlers ignore the programmatic splitter
        ' changes below and do not overwrite the stored values.
        _LoadingInProgress = True

        ' When no value is stored, each splitter is placed relative to the container's current
        ' height: 300 pixels from the bottom for Main and Errors, and 100 for Logs.
        SplitContainerMain.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistanceMain", SplitContainerMain.Height - 300)
        SplitContainerErrors.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistanceErrors", SplitContainerErrors.Height - 300)
        SplitContainerLogs.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistanceLogs", SplitContainerLogs.Height - 100)

        cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_0081A_16)
        cmdShowDetailsLogs.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_0108B_16)

        ' All four panels fill their containers; RefreshDesign chooses which ones are visible.
        PanelErrors.Dock = DockStyle.Fill
        PanelLogs.Dock = DockStyle.Fill
        PanelMap.Dock = DockStyle.Fill
        PanelBriefe.Dock = DockStyle.Fill

        Dim oLocal As New NORNERIO.Standard.Controls.Localizer
        ' Assigns a static Syncfusion provider, so the Localizer applies to every Syncfusion
        ' control in the process, not only this one.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = oLocal

        With GridGroupingLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' set aside: GridGroupingEx.RegistryType is a String key; clsGridGroupingEx.eRegistryType exists nowhere
            '.RegistryType = clsGridGroupingEx.eRegistryType.Persönlich
            .IsReadOnly = True
            ' The change log is view-only; columns can be chosen and removed through the header
            ' context menu.
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            ' Captions for database column names; the key "Änderungsdatum" must match the column
            ' that RefreshLogs sorts by.
            .ColumnCaptions_Set("AlterWert", "Alter Wert")
            .ColumnCaptions_Set("NeuerWert", "Neuer Wert")
            .ColumnCaptions_Set("LogText", "Log-Text")
            .ColumnCaptions_Set("Änderungsdatum", "Datum")

        End With
        With Briefe_List
            .IsShowSimpleFilterBar = False
            .MaxItems = 0
            .RegistryType = "BirdBase_Details"
        End With
        With KorrekturInformationen_List
            .IsShowSimpleFilterBar = False
            .MaxItems = 0
            .RegistryType = "BirdBase_Details"
        End With
        ' The menu must exist before the first RefreshDesign, and _LoadingInProgress is cleared
        ' only after both have run.
        Call CreateContextMenu()
        Call RefreshDesign()

        _LoadingInProgress = False
    End Sub

    ''' <summary>
    ''' Collapse state is saved whenever the selected row changes, which includes the reselection
    ''' that RefreshGrid performs.
    ''' </summary>
    Private Sub PropertyGridEx_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles PropertyGridEx.SelectedGridItemChanged
        Call SaveCollapseStatus()
    End Sub

    Private Sub SplitContainerMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerMain.SplitterMoved
        ' Ignored while InitControl is applying stored distances.
        If _LoadingInProgress Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceMain", SplitContainerMain.SplitterDistance)
    End Sub

    Private Sub SplitContainerErrors_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerErrors.SplitterMoved
        If _LoadingInProgress Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceErrors", SplitContainerErrors.SplitterDistance)
    End Sub

    Private Sub cmdShowMap_Click(sender As Object, e As EventArgs) Handles cmdMenu.Click
        Dim ptDonePosition As New Point
        ' Anchors the menu 2 pixels inside the header's right edge and 27 pixels below its top.
        ' These coordinates are converted with SplitContainerMain.PointToScreen, and BelowLeft
        ' makes the menu open down and to the left.
        ptDonePosition = New Point(KryptonHeader.Left + KryptonHeader.Width - 2, KryptonHeader.Top + 27)
        ptDonePosition = SplitContainerMain.PointToScreen(ptDonePosition)
        _ContextMenu_Modus.Show(ptDonePosition, ToolStripDropDownDirection.BelowLeft)
    End Sub

    ''' <summary>
    ''' Looks items up by the string keys given in CreateContextMenu and sets their check marks from
    ''' the stored settings. An item that is not found is skipped.
    ''' </summary>
    Private Sub _ContextMenu_Modus_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Modus.Opening
        Dim oItem As ToolStripMenuItem

        oItem = _ContextMenu_Modus.Items(cMenu_Modus_Map.ToString)
        If oItem IsNot Nothing Then oItem.Checked = (DisplayMode = eDisplayMode.Map)
        oItem = _ContextMenu_Modus.Items(cMenu_Modus_Logs.ToString)
        If oItem IsNot Nothing Then oItem.Checked = (DisplayMode = eDisplayMode.Logs)
        oItem = _ContextMenu_Modus.Items(cMenu_Modus_NoData.ToString)
        If oItem IsNot Nothing Then oItem.Checked = (DisplayMode = eDisplayMode.NoData)
        oItem = _ContextMenu_Modus.Items(cMenu_Modus_Errors.ToString)
        If oItem IsNot Nothing Then oItem.Checked = ShowErrors
        oItem = _ContextMenu_Modus.Items(cMenu_Modus_Briefe.ToString)
        If oItem IsNot Nothing Then oItem.Checked = (DisplayMode = eDisplayMode.Briefe)
        oItem = _ContextMenu_Modus.Items(cMenu_Modus_Details.ToString)
        If oItem IsNot Nothing Then oItem.Checked = ShowDetails
    End Sub

    Private Sub cmdShowDetailsLogs_Click(sender As Object, e As EventArgs) Handles cmdShowDetailsLogs.Click
        ' The setter persists the flipped value and calls RefreshDesign, which also updates this
        ' button's check state.
        ShowDetailsLog = Not ShowDetailsLog
    End Sub

    Private Sub SplitContainerLogs_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerLogs.SplitterMoved
        ' Ignored while InitControl is applying stored distances.
        If _LoadingInProgress Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceLogs", SplitContainerLogs.SplitterDistance)
    End Sub

    ''' <summary>
    ''' Copies the trimmed text of the clicked cell into txtLogItem, so that long old or new values
    ''' can be read in full.
    ''' </summary>
    Private Sub GridGroupingLogs_CellClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingLogs.CellClick
        txtLogItem.Text = GridGroupingLogs.CellValue(RowIndex, ColumnIndex).ToString.Trim
    End Sub

End Class
