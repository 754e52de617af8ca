' Shows the details of one selected ring number as an accordion with five collapsible areas: ring
' data, error log, change log, letters and a map. Each area hosts one child control. Assigning
' Application passes the application object to those children, builds the accordion once and
' restores each area's expanded state from the registry. SetBeobachtungen selects the ring and an
' optional recovery record, and RefreshData then loads only the areas whose show switch is on and
' updates the headings. The show switches and the expanded states are stored per RegistryName, so
' several instances with different RegistryType values keep separate settings.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile.Steuerung
Imports DevExpress.XtraBars.Navigation

Namespace DevEx

    Public Class BirdBase_Details
        Inherits ctlBase

#Region "Konstanten"

        ' Registry-Name nur als Default – RegistryName bezieht den konkreten
        ' Namen aus RegistryType (siehe Property RegistryType)
        Private Const cRegistryName As String = "UserControls.BirdBase_Details"

        ' Prefix für Expand-Status pro Akkordeon-Gruppe, damit nicht alle
        ' Accordion-Einträge denselben Key in der Registry überschreiben
        Private Const cExpandPrefix As String = "Expanded_"

#End Region

#Region "Felder"

        ' -----------------------
        '   clsApplication
        '   --------------------
        Private _App As clsApplication = Nothing

        ' ---------------------------
        '   clsBirdBaseBeobachtungen
        '   ------------------------
        Private _Beobachtungen As clsBirdBaseBeobachtungen = Nothing

        ''' <summary>
        ''' Starts True so the control reports loading from construction on. Only the Finally block
        ''' of InitControl sets it to False.
        ''' </summary>
        Private _LoadingInProgress As Boolean = True
        ''' <summary>
        ''' Guards InitControl so the accordion and its event handler are created only once, even if
        ''' Application is assigned again.
        ''' </summary>
        Private _IsInit As Boolean = False

        ' ---------------------------------------------------------------------
        ' RegistryType ist ein Suffix, das wir an den Registry-Namen
        ' anhängen. Damit können mehrere BirdBase_Details gleichzeitig
        ' benutzt werden, ohne dass sich deren Einstellungen gegenseitig
        ' überschreiben (z.B. separate Einstellungen für Quick-Window).
        ' ---------------------------------------------------------------------
        Private _RegistryType As String = ""
        ''' <summary>
        ''' Set while ApplyExpandStatus changes Expanded, so Akkordeon_ExpandStateChanged does not
        ''' write the values it is restoring straight back to the registry.
        ''' </summary>
        Private _IsExpandIntern As Boolean = False

        ''' <summary>
        ''' The helper creates the accordion and adds the groups. The five group fields stay Nothing
        ''' until CreateAkkordeon runs, which is why every method that uses them checks for Nothing
        ''' first.
        ''' </summary>
        Private ReadOnly _AkkordeonHelfer As New clsAccordion()
        Private _Akkordeon As AccordionControl = Nothing
        Private _grpDetails As AccordionControlElement = Nothing
        Private _grpErrors As AccordionControlElement = Nothing
        Private _grpLogs As AccordionControlElement = Nothing
        Private _grpBriefe As AccordionControlElement = Nothing
        Private _grpMap As AccordionControlElement = Nothing

#End Region

#Region "Eigenschaften"

        Public Property IsShowDetails As Boolean
            Get
                ' Details is the only area shown by default. Before Application is set,
                ' LiesSchalter returns this default without touching the registry.
                Return LiesSchalter(NameOf(IsShowDetails), True)
            End Get
            Set(value As Boolean)
                SchreibeSchalter(NameOf(IsShowDetails), value)
            End Set
        End Property

        Public Property IsShowErrors As Boolean
            Get
                Return LiesSchalter(NameOf(IsShowErrors), False)
            End Get
            Set(value As Boolean)
                SchreibeSchalter(NameOf(IsShowErrors), value)
            End Set
        End Property

        Public Property IsShowLogs As Boolean
            Get
                Return LiesSchalter(NameOf(IsShowLogs), False)
            End Get
            Set(value As Boolean)
                SchreibeSchalter(NameOf(IsShowLogs), value)
            End Set
        End Property

        Public Property IsShowBriefe As Boolean
            Get
                Return LiesSchalter(NameOf(IsShowBriefe), False)
            End Get
            Set(value As Boolean)
                SchreibeSchalter(NameOf(IsShowBriefe), value)
            End Set
        End Property

        Public Property IsShowMap As Boolean
            Get
                Return LiesSchalter(NameOf(IsShowMap), False)
            End Get
            Set(value As Boolean)
                SchreibeSchalter(NameOf(IsShowMap), value)
            End Set
        End Property

        ''' <summary>
        ''' The default is passed to the registry as "1" or "0", and the stored string is converted
        ''' back with CBool. With no application yet, the default is returned unchanged.
        ''' </summary>
        Private Function LiesSchalter(sSchluessel As String, bVorgabe As Boolean) As Boolean
            If _App Is Nothing Then Return bVorgabe
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, sSchluessel, CStr(IIf(bVorgabe, "1", "0"))))
        End Function

        Private Sub SchreibeSchalter(sSchluessel As String, bWert As Boolean)
            ' Before Application is assigned, a switch change is dropped and not stored.
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, sSchluessel, CStr(IIf(bWert, "1", "0")))
            ' RefreshData runs first and reads the switch back from the registry, so a newly
            ' enabled area is loaded before RefreshDesign makes its group visible and updates the
            ' headings.
            RefreshData()
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Suffix zum Standard-Registry-Namen. Wird an "UserControls.BirdBase_Details"
        ''' angehängt, wenn gesetzt – z.B. "Quick" ergibt dann
        ''' "UserControls.BirdBase_Details_Quick". Muss vor Zuweisung der
        ''' Application gesetzt werden.
        ''' </summary>
        Public Property RegistryType As String
            Get
                Return _RegistryType
            End Get
            Set(value As String)
                _RegistryType = value
            End Set
        End Property

        Private ReadOnly Property RegistryName As String
            Get
                ' A value made only of spaces counts as empty, and surrounding spaces are removed:
                ' " Quick " gives the same name as "Quick".
                If _RegistryType.Trim = "" Then
                    Return cRegistryName
                Else
                    Return "UserControls.BirdBase_Details_" & _RegistryType.Trim
                End If
            End Get
        End Property

        '''-------------------------------------------------------------------------
        ''' <summary>
        ''' Die Klasse mit den Variablen, Funktionen für die Anwendung
        ''' </summary>
        '''-------------------------------------------------------------------------
        <Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(ByVal value As clsApplication)
                ' Assigning Nothing is ignored, so the previous application and all child
                ' assignments stay in place.
                If value Is Nothing Then Return
                _App = value

                ' MapViewer receives RegistryName at this moment. This is why RegistryType has to
                ' be set before Application; a later change does not reach the map.
                MapViewer.SetApplication(_App, RegistryName)
                Ringdaten.Application = _App
                Fehlerprotokoll.Application = _App
                Aenderungsprotokoll.Application = _App
                Briefe.Application = _App

                ' InitControl does nothing after the first call. Clear, however, runs on every
                ' assignment.
                InitControl()
                Clear()
            End Set
        End Property

        Public Property Map_ToolBarVisible As Boolean
            Get
                Return MapViewer.ToolBarVisible
            End Get
            Set(value As Boolean)
                MapViewer.ToolBarVisible = value
            End Set
        End Property

        Public Property Map_StatusBarVisible As Boolean
            Get
                Return MapViewer.StatusBarVisible
            End Get
            Set(value As Boolean)
                MapViewer.StatusBarVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Die Klasse mit den Daten der BirdBase-Wiederfunde
        ''' </summary>
        <Browsable(False)> Public Property Beobachtungen As clsBirdBaseBeobachtungen
            Get
                ' Created lazily with whatever _App holds at the first access. Assigning
                ' Application later does not rebuild an instance that already exists.
                If _Beobachtungen Is Nothing Then _Beobachtungen = New clsBirdBaseBeobachtungen(_App)
                Return _Beobachtungen
            End Get
            Set(ByVal value As clsBirdBaseBeobachtungen)
                _Beobachtungen = value
            End Set
        End Property

        ''' <summary>
        ''' Eigentlichen Wiederfund-Beobachtung falls auzuzeigenden Wiederfund kennen
        ''' </summary>
        <Browsable(False)> Public Property Wiederfund As clsBirdBaseBeobachtung = Nothing

        ''' <summary>
        ''' Die WindowsAPI-Handel des Controls 
        ''' </summary>
        Public ReadOnly Property hWnd As Integer
            Get
                Return CInt(Me.Handle)
            End Get
        End Property

        ''' <summary>
        ''' Liefert ob Ladevorgang am Laufen ist  (Beim Start ist das Control im Load-State, kann zum Bsp. ByVal Beobachtung als True geprüft werden
        ''' </summary>
        Public ReadOnly Property LoadingInProgress As Boolean
            Get
                Return _LoadingInProgress
            End Get
        End Property

        Private ReadOnly Property AktuelleGuid As String
            Get
                ' The GUID of a selected recovery record takes precedence. Otherwise the ringing
                ' record's GUID is used. The backing field is checked so that merely asking does
                ' not create a Beobachtungen instance.
                If Wiederfund IsNot Nothing Then Return Wiederfund.GUID_Daten
                If _Beobachtungen Is Nothing Then Return ""
                Return Beobachtungen.Beringung_GUID_Daten
            End Get
        End Property

        Private ReadOnly Property AktuellesAktenzeichen As String
            Get
                ' Used for the Details heading. Both sources are trimmed, so an Aktenzeichen made
                ' only of spaces gives the plain heading.
                If Wiederfund IsNot Nothing Then Return Wiederfund.Aktenzeichen.Trim
                If _Beobachtungen Is Nothing Then Return ""
                If Beobachtungen.Beringung Is Nothing Then Return ""
                Return Beobachtungen.Beringung.Aktenzeichen.Trim
            End Get
        End Property

#End Region

#Region "Private Methode"

        Private Sub InitControl()
            If _IsInit Then Return
            _LoadingInProgress = True

            Try
                ' The children get a suffix without the "UserControls." prefix: RegistryType
                ' "Quick" gives "BirdBase_Details_Quick", while this control itself uses
                ' "UserControls.BirdBase_Details_Quick".
                Dim sRegistryType As String = "BirdBase_Details"
                If _RegistryType.Trim <> "" Then sRegistryType &= "_" & _RegistryType.Trim

                With Briefe
                    .IsShowSimpleFilterBar = False
                    .MaxItems = 0
                    .RegistryType = sRegistryType
                End With

                With Fehlerprotokoll
                    .IsShowSimpleFilterBar = False
                    .MaxItems = 0
                    .RegistryType = sRegistryType
                End With

                Ringdaten.RegistryType = sRegistryType
                Aenderungsprotokoll.RegistryType = sRegistryType

                CreateAkkordeon()

                ' Set before RefreshDesign and ApplyExpandStatus so that later user expand changes
                ' are saved. The restore itself is kept out of the registry by _IsExpandIntern.
                _IsInit = True
                RefreshDesign()
                ApplyExpandStatus()
            Finally
                ' Runs even if building the accordion throws, so LoadingInProgress does not stay
                ' True.
                _LoadingInProgress = False
            End Try
        End Sub

        ''' <summary>
        ''' Akkordeon anlegen und die Subcontrols einhängen. Die Bereiche selbst
        ''' werden in <see cref="RefreshDesign"/> je nach den Schaltern
        ''' <c>IsShowDetails</c>, <c>IsShowErrors</c>, <c>IsShowLogs</c>,
        ''' <c>IsShowBriefe</c> und <c>IsShowMap</c> ein- oder ausgeblendet.
        ''' </summary>
        Private Sub CreateAkkordeon()
            _Akkordeon = _AkkordeonHelfer.ErzeugeAkkordeon(Me)
            _Akkordeon.AccessibleName = "Angaben zur Ringnummer"
            _Akkordeon.AccessibleDescription = "Bereiche mit weiteren Angaben zur gewählten Ringnummer"

            ' Each group's expanded height is seven text lines of the control's font. For example,
            ' a font height of 13 pixels gives 91 pixels.
            Dim iExpandedHeight As Integer = CInt(Me.Font.Height * 7)

            ' All five groups are added here regardless of the switches. RefreshDesign only
            ' toggles their visibility later.
            _grpDetails = _AkkordeonHelfer.AddGruppe("Details", Ringdaten, eIcons16.Detail, True, iExpandedHeight)
            _grpErrors = _AkkordeonHelfer.AddGruppe("Fehlerprotokoll", Fehlerprotokoll, eIcons16.ToDo, True, iExpandedHeight)
            _grpLogs = _AkkordeonHelfer.AddGruppe("Änderungsprotokoll", Aenderungsprotokoll, eIcons16.Changelogs, True, iExpandedHeight)
            _grpBriefe = _AkkordeonHelfer.AddGruppe("Briefe", Briefe, eIcons16.Briefe, True, iExpandedHeight)
            _grpMap = _AkkordeonHelfer.AddGruppe("Karte", MapViewer, eIcons16.Map, True, iExpandedHeight)

            ' The handler is attached after all groups exist, so adding the groups triggers no
            ' save.
            AddHandler _Akkordeon.ExpandStateChanged, AddressOf Akkordeon_ExpandStateChanged
        End Sub

        ''' <summary>
        ''' The keys are registry key suffixes that do not depend on the visible titles. For
        ''' example, "Map" is stored as "Expanded_Map", so changing a heading text keeps the stored
        ''' state. A new dictionary is built on each call.
        ''' </summary>
        Private Function Bereiche() As Dictionary(Of String, AccordionControlElement)
            Return New Dictionary(Of String, AccordionControlElement) From {
                {"Details", _grpDetails},
                {"Errors", _grpErrors},
                {"Logs", _grpLogs},
                {"Briefe", _grpBriefe},
                {"Map", _grpMap}
            }
        End Function

        ''' <summary>
        ''' Akkordeon-Bereiche einblenden bzw. ausblenden, je nachdem welche
        ''' Schalter aktiv sind.
        ''' </summary>
        Public Sub RefreshDesign()
            ' Before InitControl has created the accordion, there is nothing to show or hide.
            If _Akkordeon Is Nothing Then Return

            ' The update lock is released in Finally, so the accordion does not stay locked if
            ' reading a switch throws.
            _Akkordeon.BeginUpdate()
            Try
                SetGruppeSichtbar(_grpDetails, IsShowDetails)
                SetGruppeSichtbar(_grpErrors, IsShowErrors)
                SetGruppeSichtbar(_grpLogs, IsShowLogs)
                SetGruppeSichtbar(_grpBriefe, IsShowBriefe)
                SetGruppeSichtbar(_grpMap, IsShowMap)
            Finally
                _Akkordeon.EndUpdate()
            End Try

            ' Runs after the visibility change and also when no switch changed, so headings follow
            ' the current data.
            RefreshUeberschriften()
        End Sub

        Private Shared Sub SetGruppeSichtbar(oGruppe As AccordionControlElement, bSichtbar As Boolean)
            If oGruppe Is Nothing Then Return
            oGruppe.Visible = bSichtbar
        End Sub

        ''' <summary>
        ''' Akkordeon-Überschriften an aktuellen Datenstand anpassen: bei
        ''' Details wird das Aktenzeichen eingeblendet, bei den drei
        ''' Unterlisten wird die Anzahl der Einträge in Klammern angehängt.
        ''' </summary>
        Private Sub RefreshUeberschriften()
            ' For example, Aktenzeichen " 123 " gives "Details (AZ: 123)". The map heading is
            ' never changed.
            Dim sAZ As String = AktuellesAktenzeichen
            If sAZ = "" Then
                SetzeUeberschrift(_grpDetails, "Details")
            Else
                SetzeUeberschrift(_grpDetails, "Details (AZ: " & sAZ & ")")
            End If

            ' Counts are read from the children even when their area is hidden, so they show
            ' whatever those lists last loaded.
            SetzeUeberschrift(_grpErrors, MitAnzahl("Fehlerprotokoll", Fehlerprotokoll.NumRows))
            SetzeUeberschrift(_grpLogs, MitAnzahl("Änderungsprotokoll", Aenderungsprotokoll.Anzahl))
            SetzeUeberschrift(_grpBriefe, MitAnzahl("Briefe", Briefe.NumRows))
        End Sub

        Private Shared Function MitAnzahl(sTitel As String, iAnzahl As Integer) As String
            ' A count of 0 or less gives the plain title. For example, 3 letters give "Briefe
            ' (3)".
            If iAnzahl > 0 Then Return sTitel & " (" & iAnzahl.ToString & ")"
            Return sTitel
        End Function

        Private Shared Sub SetzeUeberschrift(oGruppe As AccordionControlElement, sTitel As String)
            If oGruppe Is Nothing Then Return
            ' The text is only assigned when it differs, so repeated refreshes leave unchanged
            ' titles untouched.
            If oGruppe.Text <> sTitel Then oGruppe.Text = sTitel
        End Sub

        Private Sub ApplyExpandStatus()
            If _Akkordeon Is Nothing Then Return
            If _App Is Nothing Then Return

            _IsExpandIntern = True
            Try
                For Each oKv As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                    If oKv.Value Is Nothing Then Continue For
                    ' The default "1" means an area with no stored value starts expanded.
                    oKv.Value.Expanded = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & oKv.Key, "1"))
                Next
            Finally
                _IsExpandIntern = False
            End Try
        End Sub

        Private Sub SaveExpandStatus()
            If _App Is Nothing Then Return

            For Each oKv As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                If oKv.Value Is Nothing Then Continue For
                ' All five states are written on every change, not only the state of the group
                ' that was toggled.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & oKv.Key, CStr(IIf(oKv.Value.Expanded, "1", "0")))
            Next
        End Sub

        Private Sub Akkordeon_ExpandStateChanged(sender As Object, e As EventArgs)
            ' Ignores changes before initialisation is finished and changes made by
            ' ApplyExpandStatus itself.
            If Not _IsInit Then Return
            If _IsExpandIntern Then Return
            SaveExpandStatus()
        End Sub

#End Region

#Region "Public Methoden"

        ''' <summary>
        ''' Neue Ringnummer an die Controls übergeben und Daten anzeigen
        ''' </summary>
        Public Function SetBeobachtungen(Zentrale As String, Ringserie As String, Ringnummer As String,
                                         Optional GUID_Daten As String = "") As Boolean
            ' If the ring number cannot be set, the method returns False and leaves Wiederfund as
            ' it was. Nothing is redrawn here either way; callers must call RefreshData to show
            ' the new ring.
            If Not Beobachtungen.SetNewRingnummer(Zentrale, Ringserie, Ringnummer, True, "", True, False) Then Return False

            ' Without a GUID, Wiederfund is cleared and the ringing record drives the GUID and
            ' Aktenzeichen. Otherwise the matching recovery record is looked up in the newly
            ' loaded data.
            If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                Wiederfund = Nothing
            Else
                Wiederfund = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Alle Controls leeren
        ''' </summary>
        Public Sub Clear()
            ' Only Ringdaten is emptied; the other areas keep their content until the next
            ' RefreshData.
            Ringdaten.Clear()
        End Sub

        ''' <summary>
        ''' Alle Controls Refreshen 
        ''' </summary>
        Public Sub RefreshData(Optional ReloadData As Boolean = False)
            ' ReloadData affects only Briefe and Fehlerprotokoll. The other areas are always
            ' refreshed from the current Beobachtungen.
            If ReloadData Then Briefe.ReloadData()
            If ReloadData Then Fehlerprotokoll.ReloadData()

            ' Each Refresh method checks its own show switch, so hidden areas are not loaded. The
            ' headings are updated last so the counts come from the refreshed lists.
            RefreshRingdaten()
            RefreshMap()
            RefreshLogs()
            RefreshErrors()
            RefreshBriefe()
            RefreshUeberschriften()
        End Sub

        ''' <summary>
        ''' Beringungs- und Wiederfund-Daten im UserControl-Ringdaten laden
        ''' </summary>
        Private Sub RefreshRingdaten()
            If Not IsShowDetails Then Return
            With Ringdaten
                .Beobachtungen = Beobachtungen
                .Wiederfund = Wiederfund
                .RefreshData()
            End With
        End Sub

        ''' <summary>
        ''' Flugstrecke, Beringungspunkt, Wiederfundpunkt zeichnen
        ''' </summary>
        Private Sub RefreshMap()
            Dim xWGS84 As Double = 0
            Dim yWGS84 As Double = 0

            ' The return comes before SuspendLayout, so a hidden map never has its layout
            ' suspended.
            If Not IsShowMap Then Return

            With MapViewer
                .SuspendLayout()
                ' Earlier overlays and the found point are removed first; otherwise shapes from
                ' the previous ring would remain on the map.
                .ClearOverlays()
                .ClearFundpunkt()
            End With

            If Beobachtungen.Flugstrecke(Nothing, Nothing, False) IsNot Nothing Then
                ' 4326 is the EPSG code for WGS 84, matching the xWGS84 and yWGS84 coordinates
                ' used for the points.
                MapViewer.AddGeometrie("BirdBase_Flugstrecke", Beobachtungen.Flugstrecke(Nothing, Nothing, False), 4326, Nothing, "")
            End If

            If Wiederfund IsNot Nothing Then
                ' The recovery point also becomes the centre for zooming.
                MapViewer.AddBeobachtung(Wiederfund.xWGS84, Wiederfund.yWGS84, "", Nothing)
                xWGS84 = Wiederfund.xWGS84
                yWGS84 = Wiederfund.yWGS84
            End If

            If Beobachtungen.Beringung IsNot Nothing Then
                If Beobachtungen.Beringung_Point IsNot Nothing Then
                    MapViewer.AddGeometrie("Beringung", Beobachtungen.Beringung_Point, 4326, Nothing, "")
                    ' The ringing point is shown with a blue pin so it stands apart from the
                    ' recovery point.
                    MapViewer.Overlay("Beringung").Marker = Nadelart.PinBlau

                    ' The ringing point is used as the centre only when no recovery coordinates
                    ' were set. A recovery record at exactly 0,0 is treated the same way. If
                    ' neither source gives coordinates, the map zooms to 0,0.
                    If xWGS84 = 0.0 And yWGS84 = 0.0 Then
                        xWGS84 = Beobachtungen.Beringung_Point.X
                        yWGS84 = Beobachtungen.Beringung_Point.Y
                    End If
                End If
            End If

            With MapViewer
                ' Zooming happens before the map is redrawn, and ResumeLayout balances the
                ' SuspendLayout from above.
                .ZoomToPoint(xWGS84, yWGS84)
                .RefreshMap(False, False)
                .ResumeLayout(True)
                .Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Das Änderungsprotokoll aktualisieren
        ''' </summary>
        Private Sub RefreshLogs()
            If Not IsShowLogs Then Return
            ' Without ring number text the change log is not queried, and its previous content
            ' stays visible.
            If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Return

            With Aenderungsprotokoll
                ' Takes the recovery GUID when one is selected, otherwise the ringing GUID.
                .GUID_Daten = AktuelleGuid
                .RefreshData()
            End With
        End Sub

        ''' <summary>
        ''' Das Fehlerprotokoll Refreshen 
        ''' </summary>
        Private Sub RefreshErrors()
            If Not IsShowErrors Then Return
            If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Return

            With Fehlerprotokoll
                ' MaxItems is reset on every refresh, so a value set from outside does not
                ' survive.
                .MaxItems = 0
                ' The filter compares tblKorrekturInformationen.GUID_Daten with the current GUID.
                ' FormatGUID builds the literal for the application's OLEDB connection.
                .WhereClause = "tblKorrekturInformationen.GUID_Daten=" &
                                            clsGlobalFunctions.FormatGUID(AktuelleGuid, _App.Database.OLEDBConnection, ",", True)
                .RefreshData(False)
            End With
        End Sub

        ''' <summary>
        ''' Bereich Briefe aktualisieren
        ''' </summary>
        Private Sub RefreshBriefe()
            ' As with the other lists, an empty ring number skips the query and keeps the old
            ' rows.
            If Not IsShowBriefe Then Return
            If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Return

            With Briefe
                .MaxItems = 0
                ' The same GUID filter as the error log, applied to tblBriefe, so both lists
                ' belong to the same record.
                .WhereClause = "tblBriefe.GUID_Daten=" &
                                            clsGlobalFunctions.FormatGUID(AktuelleGuid, _App.Database.OLEDBConnection, ",", True)
                .RefreshData(False)
            End With
        End Sub

#End Region

    End Class

End Namespace
