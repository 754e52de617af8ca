' Runs the FFH analysis tools for this control and provides its grid context menu.
' ParameterUebernehmen copies every setting from an FFH_Analysis_Selector into the control's
' properties and resets the per-run caches (_ErloscheneOrte, _UGOrte, CancelRequested), so it must
' run before a tool reads those properties. EingabenPruefen combines that copy with the per-tool
' checks in EingabenGueltig, while Ausfuehren copies and then dispatches to a DoTool_ method.
' Tools run between Analysis_Start and Analysis_Stop, and _DoWork blocks a second run while one is
' active. The shown tools put their result either in GridControl, whose Menu_Clicked entries
' export it, or in a lazily created ctlFFHBewertungsverlauf.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors

Namespace DevEx
    Partial Public Class ctlFFHAnalysis
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Deklarationen"

        ''' <summary>
        ''' Menu ids; Menu_Clicked matches the clicked entry's Tag against these values, so the two
        ''' constants must stay distinct.
        ''' </summary>
        Private Const cMenu_Export_XLS As Integer = 100001
        Private Const cMenu_Export_PDF As Integer = 100002

#End Region

#Region "Manuelle Deklarationen"

        ''' <summary>
        ''' Kontextmenü anlegen
        ''' </summary>
        Private Sub CreateContextMenu()
            Dim oCtlHlp As New clsControls
            ' Builds the menu bound to the grid; both entries below route to the same handler,
            ' which tells them apart only by their id.
            _ContextMenu = _MenuHelfer.MenueAnlegen(GridControl)

            _MenuHelfer.EintragAnlegen(
                _ContextMenu,
                cMenu_Export_PDF,
                "Als PDF-Datei exportieren...",
                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Dateityp_PDF),
                "Als PDF-Datei exportieren...",
                AddressOf Menu_Clicked
            )

            _MenuHelfer.EintragAnlegen(
                _ContextMenu,
                cMenu_Export_XLS,
                "Als XLS-Datei exportieren...",
                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Dateityp_XLS),
                "Als XLS-Datei exportieren...",
                AddressOf Menu_Clicked
            )
            ' Attaching the finished menu to the grid is what makes it appear there; entries added
            ' to _ContextMenu after this line would still be part of the same object.
            GridControl.ContextMenuDev = _ContextMenu

        End Sub
        ''' <summary>
        ''' Klick auf Kontextmenü
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs)
            Dim oTag As Object = Nothing
            Dim oMenuEntry As DXMenuItem
            Dim nTag As Integer

            ' Senders that are not DXMenuItem leave oTag as Nothing.
            oMenuEntry = TryCast(sender, DXMenuItem)
            If oMenuEntry IsNot Nothing Then
                oTag = oMenuEntry.Tag
            End If

            ' Only a tag accepted by IsNumber reaches the integer conversion below; anything else
            ' ends the click without action.
            If IsNumber(oTag) = False Then Exit Sub
            nTag = oTag

            ' An id not listed here falls through and nothing happens.
            Select Case nTag
                Case cMenu_Export_XLS
                    ExportToXLSX("")
                Case cMenu_Export_PDF
                    ExportToPDF("")
            End Select
        End Sub
        ''' <summary>
        ''' Grid für die Anzeige vorbereiten
        ''' </summary>
        Private Sub SetGridStyle()
            ' Makes the grid a read-only, single-selection list without sorting, row headers or
            ' filter bar; size, font, alternating colours and grid lines come from the application
            ' options, so they follow the user's settings on each call.
            With Me.GridControl
                .BildlaufWaagerecht = GridEx.eBildlauf.Automatisch
                .BildlaufSenkrecht = GridEx.eBildlauf.Immer
                .SortierenErlaubt = False
                .MultiSelect = False
                .ShowRowHeaders = False
                .SelectionBackColor = _App.System.SelectionColor
                .SelectionTextColor = Color.Black
                .IsReadOnly = True
                .BreiteAusfuellen = GridEx.eBreiteAusfuellen.AnDatenAnpassen
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, False)
                .IsShowFilterBar = False
            End With
        End Sub


#Region "Arbeit mit UG-Infos"
        ''' <summary>
        ''' Soll verloschene Orte einbezogen werden?
        ''' </summary>
        Public Property IsErloscheneEinbeziehen As Boolean

        ''' <summary>
        ''' Ist der Ort im Sinne der gewählten Auswertungsoptionen auszuschließen?
        ''' </summary>
        Private Function IsUGAusgeschlossen(ByVal GUID_Ort As String) As Boolean
            ' Short-circuits so the list of extinct places is never loaded while extinct places
            ' are included; in that mode no place is excluded.
            If IsErloscheneEinbeziehen = True Then Return False

            ' Loaded lazily and cached until ParameterUebernehmen sets it back to Nothing, so each
            ' set of parameters loads the list at most once.
            If _ErloscheneOrte Is Nothing Then _ErloscheneOrte = _App.NetObjects.Functions.GetFFHErloscheneOrte(_App)
            ' The GUID is normalised with FormatGUID_Std before the lookup, so differently
            ' formatted spellings of one GUID give the same answer, provided the list holds GUIDs
            ' in that same standard form.
            Return _ErloscheneOrte.Contains(FormatGUID_Std(GUID_Ort))
        End Function


        ''' <summary>
        ''' Spalten für UG-Infos des Orts im DataRow füllen
        ''' </summary>
        ''' <param name="oDataRow">Zu füllende Zeile</param>
        ''' <param name="oOrt">Datenquelle/Untersuchungsgebiet</param>
        Private Sub UGSpaltenFuellen(oDataRow As DataRow, oOrt As clsOrt)
            Dim oTable As DataTable = oDataRow.Table

            ' The three UG columns are added once per table, when the first row is filled; later
            ' rows find "UG_Synonyme" and skip the block, so the three columns are treated as
            ' present or absent together.
            If oTable.Columns.Contains("UG_Synonyme") = False Then
                ' The table must already contain "Name Untersuchungsgebiet"; otherwise the column
                ' lookup yields Nothing and reading Ordinal throws.
                Dim pos = oTable.Columns("Name Untersuchungsgebiet").Ordinal

                oTable.Columns.Add(New DataColumn("UG_Synonyme", GetType(String)) With {.Caption = "Synonyme"})
                ' Each new column is moved directly behind the name column: if the name sits at
                ' ordinal 2, Synonyme goes to 3, BfN to 4 and Land to 5, and later columns shift
                ' right.
                oTable.Columns("UG_Synonyme").SetOrdinal(pos + 1)

                oTable.Columns.Add(New DataColumn("UG_Kennung_BfN", GetType(String)) With {.Caption = "Kennung BfN"})
                oTable.Columns("UG_Kennung_BfN").SetOrdinal(pos + 2)

                oTable.Columns.Add(New DataColumn("UG_Kennung_Land", GetType(String)) With {.Caption = "Kennung Land"})
                oTable.Columns("UG_Kennung_Land").SetOrdinal(pos + 3)
            End If



            ' The name cell is overwritten with the place's Ortsbezeichnung.
            oDataRow("Name Untersuchungsgebiet") = oOrt.Ortsbezeichnung
            ' ?.Trim gives Nothing for a missing value and If() turns that into "", so these cells
            ' hold an empty string rather than DBNull.
            oDataRow("UG_Synonyme") = If(oOrt.Synonyme?.Trim, "")
            oDataRow("UG_Kennung_BfN") = If(oOrt.ID_Ort_FFH_BfN?.Trim, "")
            oDataRow("UG_Kennung_Land") = If(oOrt.ID_Ort_FFH_Land?.Trim, "")

        End Sub

        ''' <summary>
        ''' Liefert zu einer GUID das zugehörige Ort-Objekt
        ''' </summary>
        Private Function UGOrt(GUID_Ort As String) As clsOrt
            Dim oOrt As clsOrt = Nothing
            ' The normalised GUID is the cache key, so all spellings of one GUID share a single
            ' clsOrt.
            GUID_Ort = FormatGUID_Std(GUID_Ort)

            ' _UGOrte is cleared by ParameterUebernehmen, so within one run each place is
            ' constructed at most once and reused for every row.
            If _UGOrte.TryGetValue(GUID_Ort, oOrt) = False Then
                oOrt = New clsOrt(_App, GUID_Ort, False)
                _UGOrte.Add(GUID_Ort, oOrt)
            End If
            Return oOrt
        End Function
#End Region

        ''' <summary>
        ''' Liste der vollständigen Gruppeninfos
        ''' </summary>
        ''' <remarks>Gesetzt beim Übernehmen der Parameter (Siehe ParameterUebernehmen). Weitere Werte sind über die Eigenschaften ID_Artengruppe und ID_SpezielleGruppe zu bekommen.</remarks>
        Public Property Gruppen As List(Of Integer)

#Region "Anzeige mit historischen Bewertungen"
        ''' <summary>
        ''' Sichtbarkeit des Verlaufs abfragen
        ''' </summary>
        Public ReadOnly Property IsVerlaufSichtbar As Boolean
            Get
                ' AndAlso guards the case before DoTool_Bewertungsverlauf has created the history
                ' control, so this and the two Can properties below return False instead of
                ' throwing.
                Return _Verlauf IsNot Nothing AndAlso _Verlauf.Visible
            End Get
        End Property
        ''' <summary>
        ''' Kann der Verlauf nach hinten geblättert werden?
        ''' </summary>
        Public ReadOnly Property CanVerlaufZurueck As Boolean
            Get
                Return IsVerlaufSichtbar AndAlso _Verlauf.CanZurueck
            End Get
        End Property
        ''' <summary>
        ''' Kann der Verlauf nach vorn geblättert werden?
        ''' </summary>
        Public ReadOnly Property CanVerlaufVor As Boolean
            Get
                Return IsVerlaufSichtbar AndAlso _Verlauf.CanVor
            End Get
        End Property
        ''' <summary>
        ''' Zurück blättern
        ''' </summary>
        Public Sub VerlaufZurueck()
            ' Paging is a no-op while the history is hidden or at its first entry; VerlaufVor
            ' below behaves the same at the other end.
            If Me.CanVerlaufZurueck = False Then Exit Sub
            _Verlauf.Zurueck()
        End Sub
        ''' <summary>
        ''' nach vorn blättern
        ''' </summary>
        Public Sub VerlaufVor()
            If Me.CanVerlaufVor = False Then Exit Sub
            _Verlauf.Vor()
        End Sub
        ''' <summary>
        ''' Historische Bewertungen anzeigen
        ''' </summary>
        Public Sub DoTool_Bewertungsverlauf()
            ' Returns silently while another analysis is running or no database connection exists,
            ' so nothing is started twice.
            If _DoWork = True Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            ' Validated here with no owner window because the method is public and can be called
            ' without going through EingabenPruefen.
            If EingabenGueltig(clsEnums.eFFHAnalysisTool.Bewertungsverlauf, Nothing) = False Then Exit Sub

            ' The same filter as in the validation, so after a successful check at least one place
            ' remains.
            Dim Orte = Me.Orte.Where(Function(sGUID) Not IsUGAusgeschlossen(sGUID)).ToList

            ' Started only after validation, so a failed check leaves the running state untouched.
            Analysis_Start()

            ' Created once, docked to fill grpAuswertung, and reused on later calls; it starts
            ' hidden and is shown below.
            If _Verlauf Is Nothing Then
                _Verlauf = New ctlFFHBewertungsverlauf With {.Name = "Verlauf", .Dock = Windows.Forms.DockStyle.Fill, .Visible = False}
                grpAuswertung.Controls.Add(_Verlauf)
            End If

            ' Grid and Sankey diagram are hidden so that only the history is visible in the group.
            GridControl.Visible = False
            SankeyDiagramControl.Visible = False
            _Verlauf.Visible = True
            _Verlauf.BringToFront()

            ' Min and Max keep the range ascending even when the years were entered in reverse:
            ' start 2020 and end 2010 give the period start for 2010 and the period end for 2020.
            Dim StartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Math.Min(Me.StartJahr, Me.EndJahr))
            Dim EndJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Math.Max(Me.StartJahr, Me.EndJahr))

            ' Receives the filtered place list, while GUID_Ort is passed unchanged from the
            ' selector.
            _Verlauf.Zeigen(_App, False, Me.ID_Art, Me.Mode, Orte, Me.Gruppen, StartJahr, EndJahr, Me.GUID_Ort)

            Analysis_Stop()

        End Sub
#End Region

        Public Property Ueberschrift As String
            Get
                Return grpAuswertung.Text
            End Get
            Set(value As String)
                ' Nothing is stored as "", so the getter never returns Nothing.
                grpAuswertung.Text = If(value, "")
            End Set
        End Property
#Region "Eingaben"

        ''' <summary>
        ''' Die Eingabedaten eines Selector-Control übernehmen und prüfen ob sie gültig sind
        ''' </summary>
        Public Function EingabenPruefen(oAuswahl As FFH_Analysis_Selector, oEigentuemer As IWin32Window) As Boolean
            ' A missing selector fails without showing a message.
            If oAuswahl Is Nothing Then Return False

            ' The parameters are taken over even when the check then fails, so afterwards the
            ' control always holds the selector's values and fresh caches.
            ParameterUebernehmen(oAuswahl)
            Return EingabenGueltig(oAuswahl.SelectedTool, oEigentuemer)
        End Function
        ''' <summary>
        ''' Sammelt die eingestellten Parameter ein
        ''' </summary>
        Private Sub ParameterUebernehmen(oAuswahl As FFH_Analysis_Selector)
            ' A plain copy with no checks of its own; validation happens only in EingabenGueltig.
            Me.Mode = oAuswahl.Mode
            Me.GUID_Ort = oAuswahl.GUID_Ort

            Me.IsUsePartPlaces = oAuswahl.IsUsePartPlaces
            Me.IsUseRatings_Year = oAuswahl.IsUseRatingYear
            Me.IsUseCRatings = oAuswahl.IsUseCRatings
            Me.IsUseUGBewertungen = oAuswahl.IsUseUGBewertungen
            Me.IsUseTGInfos = oAuswahl.IsUseTGInfos
            Me.IsUseAnzahl = oAuswahl.IsUseAnzahl

            Me.TableModus = oAuswahl.TableModus
            Me.SanKeyMode = oAuswahl.SanKeyMode
            Me.EPSG = oAuswahl.EPSG
            Me.EndJahr = oAuswahl.Endjahr
            Me.StartJahr = oAuswahl.Startjahr
            Me.Jahr = oAuswahl.Jahr
            Me.ID_Art = oAuswahl.ID_Art
            Me.ID_Artengruppe = oAuswahl.ID_Artengruppe
            Me.ID_SpezielleGruppe = oAuswahl.ID_SpezielleGruppe
            Me.BioGeoReg = oAuswahl.BioGeoReg
            Me.Bundesland = oAuswahl.Bundesland
            Me.Ratings = oAuswahl.Ratings
            Me.Orte = oAuswahl.Orte


            ' IsUGAusgeschlossen depends on this flag and on the cache reset below, so clearing
            ' _ErloscheneOrte here makes the next check reload the extinct-place list.
            Me.IsErloscheneEinbeziehen = oAuswahl.IsErloscheneEinbeziehen
            _ErloscheneOrte = Nothing
            ' Place objects from an earlier run are discarded so the new run builds them again.
            _UGOrte.Clear()

            ' Resetting the flag keeps a cancel from the previous run from stopping the new one.
            Me.CancelRequested = False

            ' Gruppeninfos ermitteln:
            Me.Gruppen = oAuswahl.Gruppen
        End Sub
        ''' <summary>
        ''' Prüft ob die Eingabedaten gültig sind
        ''' </summary>
        ''' <param name="oEigentuemer">Grundlage für die Platzierung der Hinweis-Messagebox</param>
        Private Function EingabenGueltig(nTool As clsEnums.eFFHAnalysisTool, oEigentuemer As IWin32Window) As Boolean
            ' Each case returns at its first failing check, so the user sees one message at a
            ' time. Tools without a case here, such as Doppelte_Bewertungen, XML_Fehler or
            ' ABC_Auswertung, always pass.
            Select Case nTool

                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    ' Only places that IsUGAusgeschlossen keeps are counted, which may load the
                    ' extinct-place list. The Bestandsentwicklung and Sankey case below counts all
                    ' selected places instead.
                    If Orte.Where(Function(sGUID) Not IsUGAusgeschlossen(sGUID)).Any() = False Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte haken Sie mindestens ein Untersuchungsgebiet an.")


                Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung,
                     clsEnums.eFFHAnalysisTool.Sankey
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    If Me.Orte.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.")

                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flaechen
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    If Me.Ratings.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Erhaltungszustand ausgewählt", "Bitte wählen Sie mindestens einen Erhaltungszustand aus.")
                    If Me.BioGeoReg.Count = 0 Then Return Hinweis(oEigentuemer, "Keine Biogeographische Region ausgewählt", "Bitte wählen Sie mindestens eine Biogeographische Region aus.")

                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Detail
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    If Me.Jahr = 0 Then Return Hinweis(oEigentuemer, "Kein Jahr angegeben", "Bitte geben Sie ein Jahr an.")
                    If Me.EPSG = 0 Then Return Hinweis(oEigentuemer, "Kein Projektionssystem ausgewählt", "Bitte wählen Sie ein Projektionssystem aus.")
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    ' Passes with a single species or with a group that contains FFH species; see
                    ' FFHArtenErmitteln for which setting wins.
                    If FFHArtenErmitteln.Count = 0 Then Return Hinweis(oEigentuemer, "Keine FFH-Art ausgewählt", "Bitte wählen Sie eine Art oder eine Artengruppe mit FFH-Arten aus.")
                    If Me.EPSG = 0 Then Return Hinweis(oEigentuemer, "Kein Projektionssystem ausgewählt", "Bitte wählen Sie ein Projektionssystem aus.")
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    If GUID_Ort.Trim = "" Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie ein Untersuchungsgebiet aus.")
                    ' A year is required only when the output table shows ratings; the observation
                    ' table runs without one.
                    If TableModus = FFH_Analysis_5.eTableModus.Bewertungen Then
                        If Me.Jahr = 0 Then Return Hinweis(oEigentuemer, "Kein Jahr angegeben", "Bitte geben Sie ein Jahr an.")
                    End If
                Case clsEnums.eFFHAnalysisTool.Datenqualitaet
                    If ID_Art = 0 Then Return Hinweis(oEigentuemer, "Keine Art ausgewählt", "Bitte wählen Sie eine Art aus.")
                    If Me.Orte.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.")
                    ' 1753 is the smallest year accepted: 1752 is rejected and 1753 passes,
                    ' matching the text of the message.
                    If Me.Jahr < 1753 Then Return Hinweis(oEigentuemer, "Ungültiges Jahr", "Bitte geben Sie ein gültiges Jahr an (> 1752).")
            End Select

            Return True
        End Function
        ''' <summary>
        ''' MessageBox mit Hinweis anzeigen
        ''' </summary>
        Private Function Hinweis(oEigentuemer As IWin32Window, sTitel As String, sText As String) As Boolean
            ' Always returns False, so a caller can warn and fail in a single statement.
            clsTaskDialog.ZeigeMeldung(oEigentuemer, sTitel, sText, _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
            Return False
        End Function
        ''' <summary>
        ''' Liste aller FFH-Arten auflisten  (kann über die Eigenschaften ID_Art und ID_Artengruppe geholt worden sein)
        ''' </summary>
        Private Function FFHArtenErmitteln() As List(Of Integer)
            ' Precedence is species, then species group, then special group: ID_Art 5 with
            ' ID_Artengruppe 3 yields just {5}. Group lists are restricted by the application's
            ' Bundesland, and with nothing selected the result is empty, which makes the
            ' Art_Jahr_Zeitraum check fail.
            If ID_Art > 0 Then
                Return New List(Of Integer) From {ID_Art}
            ElseIf ID_Artengruppe > 0 Then
                Return (New clsArtengruppe(_App, ID_Artengruppe)).ID_Arten_FFH(_App.System.Bundesland)
            ElseIf ID_SpezielleGruppe > 0 Then
                Return (New clsSpezielleArtengruppe(_App, ID_SpezielleGruppe)).ID_Arten_FFH(_App.System.Bundesland)
            Else
                Return New List(Of Integer)
            End If
        End Function

#End Region

        ''' <summary>
        ''' Das im Selector-Control gewählte Werkzeug ausführen
        ''' </summary>
        Public Sub Ausfuehren(oAuswahl As FFH_Analysis_Selector)
            If oAuswahl Is Nothing Then Exit Sub
            ' Ausfuehren does not call EingabenGueltig; callers are expected to check first
            ' through EingabenPruefen, although DoTool_Bewertungsverlauf also validates on its
            ' own.
            ParameterUebernehmen(oAuswahl)

            Try
                Select Case oAuswahl.SelectedTool
                    Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flaechen
                        DoTool_Anzahl_UG_Flaechen()
                    Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                        DoTool_Art_Jahr_Zeitraum()
                    Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                        DoTool_Bestandsentwicklung()
                    Case clsEnums.eFFHAnalysisTool.Datenausgabe
                        ' Other table modes start nothing.
                        Select Case oAuswahl.TableModus
                            Case FFH_Analysis_5.eTableModus.Beobachtungen
                                DoTool_Datenausgabe_Beobachtungen()
                            Case FFH_Analysis_5.eTableModus.Bewertungen
                                DoTool_Datenausgabe_Bewertungen()
                        End Select
                    Case clsEnums.eFFHAnalysisTool.Datenqualitaet
                        DoTool_Datenqualitaet()
                    Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen
                        DoTool_Doppelte_Bewertungen()
                    Case clsEnums.eFFHAnalysisTool.Art_Jahr_Detail
                        DoTool_Art_Jahr_Details()
                    Case clsEnums.eFFHAnalysisTool.XML_Fehler
                        DoTool_XML_Erros()
                    Case clsEnums.eFFHAnalysisTool.Sankey
                        DoTool_Sankey()
                    Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                        DoTool_ABC_Auswertung()
                    Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                        DoTool_Bewertungsverlauf()
                End Select
            Finally
                ' Runs even when a tool throws. It also covers exits after Analysis_Start that
                ' skip Analysis_Stop, such as the unknown-DBMS case or a missing dataset in
                ' DoTool_Doppelte_Bewertungen, so the control never stays marked as busy.
                If _DoWork = True Then Analysis_Stop()
            End Try
        End Sub

        ''' <summary>
        ''' Mehrfach vorhandene Bewertungen zu Art, Kriterium, Ort und Jahr anzeigen
        ''' </summary>
        Public Sub DoTool_Doppelte_Bewertungen()
            Dim sSQL As New StringBuilder
            If _DoWork = True Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            Analysis_Start()

            ' The three dialects build the same query. The inner part counts ratings per
            ' criterion, species, place and year within the data period of Jahr. MIN over grouped
            ' columns returns the group's own value, and the outer part keeps groups counted more
            ' than once and joins in names.
            Select Case Application.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.SQLite
                    ' '' AS Gruppe creates an empty column that the loop after loading fills with
                    ' text.
                    sSQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                    sSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(tblFFHBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                    ' The year filter takes the whole data period of Jahr as produced by
                    ' GetFFHDataPeriodJahrInSQL, not just the single year.
                    sSQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                    sSQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                    sSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                    sSQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                    sSQL.Append("WHERE A.Anzahl > 1 ")
                    sSQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")
                Case Standard.BaseClasses.Enums.eDBMS.PostgreSQL
                    sSQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                    ' GUID_Ort is cast to VARCHAR(36) here and in the tblGeometrie join below, so
                    ' the join compares text with text.
                    sSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(CAST(tblFFHBewertung.GUID_Ort AS VARCHAR(36))) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                    sSQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                    sSQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                    sSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = CAST(tblGeometrie.GUID_Ort AS VARCHAR(36)) ")
                    sSQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                    sSQL.Append("WHERE A.Anzahl > 1 ")
                    sSQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")
                Case Standard.BaseClasses.Enums.eDBMS.SQLServer
                    sSQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                    sSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(tblFFHBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                    sSQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                    sSQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                    sSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                    sSQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                    sSQL.Append("WHERE A.Anzahl > 1 ")
                    sSQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")
                ' Any other DBMS ends the method after Analysis_Start without a query.
                Case Else
                    Exit Sub
            End Select

            ' The grid is made visible and repainted before loading; BeginUpdate pairs with the
            ' EndUpdate calls on both exit paths below.
            SankeyDiagramControl.Visible = False
            GridControl.Visible = True
            Me.Refresh()
            GridControl.BeginUpdate()

            Dim oDataset As DataSet
            Dim oMasterData As clsMasterData

            ' On the first load only, the grid is bound once to the FFH_KBS master-data table and
            ' unbound again; _IsFirstLoad keeps this from repeating.
            If _IsFirstLoad = True Then
                oMasterData = New clsMasterData(_App, clsEnums.eMasterData.FFH_KBS)
                GridControl.DataSource = oMasterData.Dataset.Tables(0)
                GridControl.DataSource = Nothing
                _IsFirstLoad = False
            End If

            ' A missing dataset ends the grid update and leaves the method.
            oDataset = _App.Database.GetDataset(sSQL.ToString)
            If oDataset Is Nothing Then
                GridControl.EndUpdate(True)
                Exit Sub
            End If

            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ' NZ turns DBNull into 0, so a missing group shows as "Zusatzinformationen";
                ' ID_KBSGruppe 2 becomes "Habitatqualität", and values outside 0 to 3 keep the
                ' empty text.
                Select Case CInt(NZ(oRow("ID_KBSGruppe"), 0))
                    Case 0
                        oRow("Gruppe") = "Zusatzinformationen"
                    Case 1
                        oRow("Gruppe") = "Zustand der Population"
                    Case 2
                        oRow("Gruppe") = "Habitatqualität"
                    Case 3
                        oRow("Gruppe") = "Beeinträchtigungen"
                End Select
            Next

            ' Styling is applied before binding, so the new columns pick up the settings.
            SetGridStyle()
            GridControl.SetDataSource(oDataset.Tables(0), False, True)
            ' The ID columns are hidden in the grid but stay in the table, so they are still there
            ' for the row data.
            GridControl.SpalteSichtbar("ID_KBSGruppe") = False
            GridControl.SpalteSichtbar("ID_KBS") = False
            GridControl.SpalteSichtbar("GUID_Ort") = False
            GridControl.SpalteUeberschrift("UG_Synonyme") = "Synonyme"
            GridControl.SpalteUeberschrift("UG_Kennung_BfN") = "Kennung BfN"
            GridControl.SpalteUeberschrift("UG_Kennung_Land") = "Kennung Land"
            GridControl.SpalteSichtbar("ID_Art") = False
            GridControl.SpalteUeberschrift("Art_Wissenschaftlich") = "Art (wissenschaftlich)"
            GridControl.SpalteUeberschrift("Art_Deutsch") = "Art (deutsch)"
            GridControl.EndUpdate(True)
            GridControl.SpaltenbreitenAutomatischAnpassen(400)
            GridControl.Refresh()

            Analysis_Stop()
        End Sub

#End Region

    End Class
End Namespace
