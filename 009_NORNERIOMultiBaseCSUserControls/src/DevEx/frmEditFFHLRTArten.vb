' Lets the user choose which species belong to one habitat-type record and returns the choice in
' IDs_LRTArt, a list of ID_LRTArt values that the caller passes in and reads back after the dialog
' closes. Setting Application runs Init, which configures the grid and calls RefreshForm.
' RefreshForm loads the species allowed for the current list, LRT, year, state and region into
' _DataTable_Arten, and RefreshList builds _DataTable_Liste as the grid's source. When that table
' has no more rows than FFHLRTMaxArtenForCheckboxes, the grid shows every allowed species with a
' Flag_Use checkbox, and the OK handler writes the ticks back into IDs_LRTArt; otherwise the grid
' shows only the selected species, which are edited through the add, remove and clear header
' buttons. On Shown the form reports selected species that are not in the allowed table, and a
' header button copies selections from the most recent earlier reporting period that has any.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraEditors
Imports System.Text

Namespace DevEx
Public Class frmEditFFHLRTArten

    ''' <summary>
    ''' Key passed to the grid as RegistryName for its saved layout, and used by
    ''' cmdExportArten_Click to store and reread the last export file path.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmEditFFHLRTArten"

    ' Variables
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Filter handed to GetFFHLRTArten together with _BioGeoRegion; both stay Unbekannt unless the
    ''' caller sets them before assigning Application.
    ''' </summary>
    Private _Bundesland As Standard.BaseClasses.Enums.eBundeslaender = BaseClasses.clsEnums.eBundeslaender.Unbekannt
    Private _BioGeoRegion As BaseClasses.clsEnums.eBioGeogrRegion = BaseClasses.clsEnums.eBioGeogrRegion.Unbekannt
    ''' <summary>
    ''' Zero means no list is chosen; RefreshForm leaves _DataTable_Arten at Nothing and returns
    ''' when this or _ID_LRT is zero.
    ''' </summary>
    Private _ID_LRTArtenliste As Integer = 0
    Private _ID_LRT As Integer = 0
    ''' <summary>
    ''' Year passed to GetFFHLRTArten, and the starting point from which cmdAddArtenFromLastBZ_Click
    ''' steps back through reporting periods.
    ''' </summary>
    Private _Jahr As Integer = 0
    ''' <summary>
    ''' Allowed species for the current selection, rebuilt by RefreshForm. Its row count decides
    ''' between checkbox mode and list mode, and the OK, add, Shown, export and import handlers all
    ''' read it.
    ''' </summary>
    Private _DataTable_Arten As DataTable = Nothing
    ''' <summary>
    ''' Source bound to the grid. It is disposed and rebuilt on every RefreshList, so its columns
    ''' can differ between the two modes.
    ''' </summary>
    Private _DataTable_Liste As DataTable = Nothing
    ''' <summary>
    ''' Created once by BuildBars; holds the single status panel keyed by eBars.Status.
    ''' </summary>
    Private _Bars As Standard.DevEx.clsBars

    ' Eigenschaften
    Public Property GUID_Ort As String = ""
    Public Property ID_KBSLRT As Integer = 0
    ''' <summary>
    ''' True means checkbox mode. With a limit of 50, a table of 50 rows gives True and 51 rows
    ''' gives False. It reads _DataTable_Arten.Rows, so it may only be evaluated after RefreshForm
    ''' has loaded the table.
    ''' </summary>
    Private ReadOnly Property IsShowCheckboxes As Boolean
        Get
            ' Soviele Zeilen werden mit Checkboxen dargestellt. Darüber mit Grid und mit Zeilen der tatsächlichen Selektionen
            If _DataTable_Arten.Rows.Count > Application.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The setter runs Init, which loads data at once. ID_LRT, ID_LRTArtenliste, Jahr, Bundesland,
    ''' BioGeoRegion and IDs_LRTArt must therefore already hold their values, and every further
    ''' assignment runs Init again.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            Init()
        End Set
    End Property
    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
        End Set
    End Property
    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(value As Integer)
            _ID_LRT = value
        End Set
    End Property
    Public Property ID_LRTArtenliste As Integer
        Get
            Return _ID_LRTArtenliste
        End Get
        Set(value As Integer)
            _ID_LRTArtenliste = value
        End Set
    End Property
    Public Property BioGeoRegion As BaseClasses.clsEnums.eBioGeogrRegion
        Get
            Return _BioGeoRegion
        End Get
        Set(value As BaseClasses.clsEnums.eBioGeogrRegion)
            _BioGeoRegion = value
        End Set
    End Property
    Public Property Bundesland As Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(value As Standard.BaseClasses.Enums.eBundeslaender)
            _Bundesland = value
        End Set
    End Property
    ''' <summary>
    ''' Selected ID_LRTArt values. RefreshForm, the header buttons and the OK handler change this
    ''' list in place, so whoever supplied it sees the result. RefreshForm tolerates Nothing, but
    ''' RefreshList, the Shown handler and the buttons read the list directly.
    ''' </summary>
    Public Property IDs_LRTArt As List(Of Integer)
    ''' <summary>
    ''' When False, the edit handlers return at once, OK and the editing buttons are hidden, Cancel
    ''' reads Schließen, and the OK handler yields Cancel.
    ''' </summary>
    Public Property CanEdit As Boolean = True

    ' Header-Controls
    Private cmdAddArtenFromLastBZ As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdAddArt As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdRemoveArt As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdClearArten As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdExportArten As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing

    ''' <summary>
    ''' Only builds controls; no data is read until Application is assigned.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Header-Controls
        CreateHeaderButtons()
    End Sub

    ''' <summary>
    ''' Public, and also run by each assignment of Application. BuildBars returns once _Bars exists,
    ''' so the status bar is built only on the first run. Init ends with RefreshForm, so all filter
    ''' properties must be set beforehand.
    ''' </summary>
    Public Sub Init()

        ' Kopfsymbole setzen
        SetzeKopfsymbole()

        ' Statusleiste erstellen
        BuildBars()

        ' Überschrift des Formulars setzen
        Text = "Arten des Lebensraumtyps"

        ' Schaltflächen der Fußleiste 
        FormFooter.OKButtonVisible = True
        FormFooter.CancelButtonVisible = True
        ' The footer starts with OK and Cancel; RefreshForm later hides OK again in read-only
        ' mode.
        FormFooter.ApplyButtonVisible = False

        ' Einstellungen des Grid
        With GridGroupingEx
            ' Registry
            .AppTitle = _App.Version.AppTitle
            ' The grid's column layout is stored per application title under cRegistryName.
            .RegistryName = cRegistryName

            ' Kontextmenü im Kopf anbieten
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = False

            ' Optionen der Anwendung setzen
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Eigenschaften setzen
            .IsShowFilterBar = False
            .ShowRowHeaders = False
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            ' Flag_Use exists only in checkbox mode, where it gets a fixed width of 50; other
            ' columns are sized automatically.
            .FixedColumnWidths_Set("Flag_Use", 50)

            ' Ausgeblendete Spalten
            .ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
            .ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
            .ColumnCaptions.Add("Anzeigename", "bisherige Artbezeichnung")
            .ColumnCaptions.Add("BfN_Code", "BfN-Code")
            .ColumnCaptions.Add("Flag_Use", "Verwenden")

            ' ID_LRTArt stays in the data source because the remove, click and OK handlers read it
            ' from the rows, but it is kept out of the visible columns; Flag_Use is listed as
            ' always visible.
            .ExcludeColumns.Clear()
            .ExcludeColumns.Add("ID_LRTArt")
            .AllwaysVisibleColumns.Clear()
            .AllwaysVisibleColumns.Add("Flag_Use")
        End With

        ' Formular aktualisieren
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Called from RefreshList before each rebinding, so changes to the application's view options
    ''' take effect on the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()

        ' Einstellungen der Anwendung anwenden
        With GridGroupingEx
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Reloads the allowed species, maps the selection onto them, and sets the caption and button
    ''' visibility. It then rebuilds the grid and the status bar. Callers must run it again after
    ''' changing the filter properties.
    ''' </summary>
    Public Sub RefreshForm()

        Dim sFilter As String = ""

        ' Ausgabedaten ungültig setzen
        If _DataTable_Arten IsNot Nothing Then _DataTable_Arten.Dispose()
        ' The table is cleared before the guards, so an early exit leaves no table from an earlier
        ' selection.
        _DataTable_Arten = Nothing

        ' Liste ausgewählt?
        If ID_LRTArtenliste = Nothing Then Exit Sub

        ' Merkmal ausgewählt?
        If ID_LRT = Nothing Then Exit Sub

        ' Arten einlesen
        _DataTable_Arten = Application.NetObjects.Functions.GetFFHLRTArten(_App, ID_LRT, ID_LRTArtenliste, Jahr,
                                                                           Bundesland, BioGeoRegion, sFilter)

        ' Anzuzeigende Arten markieren
        If IDs_LRTArt IsNot Nothing Then

            ' Maps the incoming selection onto the loaded table. The list contents are replaced in
            ' place rather than by assigning a new list, so the caller's reference receives the
            ' mapped IDs.
            Dim cListIDs_LRTArt = Application.NetObjects.Functions.LRTArtenAuswahlAufListe(_App, _DataTable_Arten, IDs_LRTArt)

            IDs_LRTArt.Clear()
            IDs_LRTArt.AddRange(cListIDs_LRTArt)
        End If

        ' Bezeichnung setzen
        grpArten.Text = Standard.Controls.DevEx.Beschriftung.Wortgetreu(sFilter)

        ' Checkboxen anzeigen
        If IsShowCheckboxes Then
            cmdAddArt.Visible = False
            cmdRemoveArt.Visible = False
            cmdClearArten.Visible = False
        Else
            cmdAddArt.Visible = True
            cmdRemoveArt.Visible = True
            cmdClearArten.Visible = True
        End If

        ' Schaltflächen der Fußleiste 
        FormFooter.OKButtonVisible = CanEdit
        ' In read-only mode only the cancel button remains, labelled as a close button, and it
        ' returns Cancel.
        FormFooter.CancelButtonText = If(CanEdit, "&Abbrechen", "&Schließen")

        ' Symbolleiste bzw. Kopfknöpfe einstellen (nicht bei Lesemodus anzeigen)
        cmdAddArt.Visible = CanEdit AndAlso Not IsShowCheckboxes
        cmdClearArten.Visible = CanEdit AndAlso Not IsShowCheckboxes
        cmdRemoveArt.Visible = CanEdit AndAlso Not IsShowCheckboxes

        ' Copying from an earlier period is offered whenever editing is allowed, in both modes;
        ' the export button is not changed here.
        cmdAddArtenFromLastBZ.Visible = CanEdit

        ' Liste aktualisieren
        RefreshList()

        ' StatusStrip aktualisieren
        RefreshStatusStrip()

    End Sub
    ''' <summary>
    ''' Key of the only status panel; BuildBars and RefreshStatusStrip must use the same value.
    ''' </summary>
    Private Enum eBars
        Status = 1
    End Enum

    Private Sub BuildBars()

        ' Prevents a second status bar from being created when Init runs again.
        If _Bars IsNot Nothing Then Exit Sub

        _Bars = New Standard.DevEx.clsBars(Me, Nothing)

        With _Bars

            Dim cBar As DevExpress.XtraBars.Bar = .CreateStatusBar()

            _Bars.AddStatus(cBar, eBars.Status, 0, True, Nothing, "Anzahl der ausgewählten Arten")
        End With
    End Sub

    ''' <summary>
    ''' Writes "x von y Arten ausgewählt", where y is the number of allowed species. Example: 12
    ''' allowed rows with 3 ticked boxes give "3 von 12 Arten ausgewählt". It reads
    ''' _DataTable_Arten, so the table must be loaded.
    ''' </summary>
    Private Sub RefreshStatusStrip()
        Dim nAnzahlArten As Integer = 0
        Dim nAnzahlAuswahl As Integer = 0

        nAnzahlArten = _DataTable_Arten.Rows.Count

        ' In checkbox mode the count comes from the ticks in the grid rows, which can differ from
        ' IDs_LRTArt until OK. In list mode every grid row is a selected species, so the row count
        ' is the selection count.
        If IsShowCheckboxes Then
            For Each cRow As DataRowView In GridGroupingEx.Zeilen
                If cRow("Flag_Use") Then
                    nAnzahlAuswahl += 1
                End If
            Next
        Else
            nAnzahlAuswahl = GridGroupingEx.AnzahlZeilen
        End If

        If _Bars IsNot Nothing Then
            _Bars.Caption(eBars.Status) = nAnzahlAuswahl & " von " & nAnzahlArten & " Arten ausgewählt"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _DataTable_Liste from scratch and binds it to the grid. In checkbox mode every
    ''' allowed species becomes a row, with Flag_Use set from IDs_LRTArt. In list mode only the IDs
    ''' in IDs_LRTArt are read from the database, joined with tblArten, and these can include
    ''' species outside the allowed table.
    ''' </summary>
    Private Sub RefreshList()

        Dim oStringBuilder As StringBuilder = New StringBuilder()
        Dim oStringBuilderArtDecl As StringBuilder = New StringBuilder()
        Dim cDataSet As DataSet = Nothing
        Dim sSQL As String = ""

        ' Ounterstützte Arteninformationen von der Datenbank abrufen
        ' -----------------------------------------------------------------------------------

        ' Spalten der Datenquelle einrichten
        ' -------------------------------------------------------------------
        If _DataTable_Liste IsNot Nothing Then _DataTable_Liste.Dispose()
        _DataTable_Liste = Nothing
        _DataTable_Liste = New DataTable()

        ' Flag_Use is added first and only in checkbox mode, so in list mode there is no checkbox
        ' column to click or toggle.
        If IsShowCheckboxes Then
            _DataTable_Liste.Columns.Add(New DataColumn("Flag_Use", Type.GetType("System.Boolean")))
        End If

        ' FFH-Merkmale, Drop-Down
        _DataTable_Liste.Columns.Add(New DataColumn("ID_LRTArt", Type.GetType("System.Int32")))
        _DataTable_Liste.Columns.Add(New DataColumn("Artengruppe", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Anzeigename", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("BfN_Code", Type.GetType("System.String")))

        ' Inhalt füllen
        ' -------------------------------------------------------------------

        Dim cDataRow As DataRow

        If IsShowCheckboxes Then

            ' Alle Arten der Datatable durchsuchen 
            For Each oDataRow As DataRow In _DataTable_Arten.Rows

                ' Zeichenkette für die Darstellung zusammensetzen
                ' ------------------------------------------------------------------------------------------------
                oStringBuilderArtDecl.Clear()
                oStringBuilderArtDecl.Append(Application.NetObjects.Functions.GetArtDisplayText(clsGlobalFunctions.NZ(oDataRow("Art_Deutsch"), ""), clsGlobalFunctions.NZ(oDataRow("Art_Wissenschaftlich"), ""), clsGlobalFunctions.NZ(oDataRow("Autor"), "")))
                If clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "").ToString.Trim <> "" Then oStringBuilderArtDecl.Append(" (" & clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "").ToString.Trim & ")")

                cDataRow = _DataTable_Liste.NewRow()

                With cDataRow
                    ' Ticks are recomputed from IDs_LRTArt on every rebuild. Ticks changed in the
                    ' grid therefore reach IDs_LRTArt only through the OK handler, and any action
                    ' that calls RefreshList before OK shows the ticks as IDs_LRTArt holds them.
                    .Item("Flag_Use") = IDs_LRTArt.Contains(clsGlobalFunctions.NZ(oDataRow("ID_LRTArt"), 0))

                    ' FFH-Merkmale, Drop-Down
                    .Item("ID_LRTArt") = clsGlobalFunctions.NZ(oDataRow("ID_LRTArt"), 0)
                    ' Artengruppe combines the two results derived from BfN_Code as "type: name".
                    ' The grid is later sorted by this column, so species of one group sit
                    ' together.
                    .Item("Artengruppe") = Application.NetObjects.Functions.GetFFHBFNTaxTyp(clsGlobalFunctions.NZ(oDataRow("BfN_Code"), "")) & ": " & Application.NetObjects.Functions.GetFFHBFNTaxTypName(clsGlobalFunctions.NZ(oDataRow("BfN_Code"), ""))
                    .Item("Art_Deutsch") = clsGlobalFunctions.NZ(oDataRow("Art_Deutsch"), "")
                    .Item("Art_Wissenschaftlich") = clsGlobalFunctions.NZ(oDataRow("Art_Wissenschaftlich"), "")
                    .Item("Autor") = clsGlobalFunctions.NZ(oDataRow("Autor"), "")
                    .Item("Anzeigename") = clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "")
                    .Item("BfN_Code") = clsGlobalFunctions.NZ(oDataRow("BfN_Code"), "")
                End With

                _DataTable_Liste.Rows.Add(cDataRow)
            Next

        Else

            ' Die Arten Stück für Stück von der Datenbank auslesen
            For nIndex As Integer = 0 To IDs_LRTArt.Count - 1

                If oStringBuilder.Length > 0 Then oStringBuilder.Append(",")
                oStringBuilder.Append(IDs_LRTArt(nIndex))

                'MaxLength erreicht ?
                If oStringBuilder.Length > _App.Database.MaxQueryLength OrElse nIndex = IDs_LRTArt.Count - 1 Then

                    sSQL = "SELECT ID_LRTArt AS ID_LRTArt, Art_Deutsch AS Art_Deutsch, " &
                    "Art_Wissenschaftlich AS Art_Wissenschaftlich, " &
                        "Autor AS Autor, " &
                    "Anzeigename AS Anzeigename, " &
                    "BfN_Code AS BfN_Code " &
                    "FROM tblFFHLRTArten INNER JOIN tblArten ON tblFFHLRTArten.ID_Art = tblArten.ID_Art " &
                    "WHERE ID_LRTArt IN (" & oStringBuilder.ToString() & ")"

                    ' Abfrage ausführen
                    cDataSet = _App.Database.GetDataset(sSQL)

                    ' Alle Artdatensätze durchsuchen
                    For Each oDataRow As DataRow In cDataSet.Tables(0).Rows

                        ' Zeichenkette für die Darstellung zusammensetzen
                        ' ------------------------------------------------------------------------------------------------
                        oStringBuilderArtDecl.Clear()
                        oStringBuilderArtDecl.Append(Application.NetObjects.Functions.GetArtDisplayText(clsGlobalFunctions.NZ(oDataRow("Art_Deutsch"), ""), clsGlobalFunctions.NZ(oDataRow("Art_Wissenschaftlich"), ""), clsGlobalFunctions.NZ(oDataRow("Autor"), "")))
                        If clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "").ToString.Trim <> "" Then oStringBuilderArtDecl.Append(" (" & clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "").ToString.Trim & ")")

                        ' Datenzeile erstellen
                        cDataRow = _DataTable_Liste.NewRow()

                        With cDataRow

                            ' FFH-Merkmale, Drop-Down
                            .Item("ID_LRTArt") = clsGlobalFunctions.NZ(oDataRow("ID_LRTArt"), 0)
                            .Item("Artengruppe") = Application.NetObjects.Functions.GetFFHBFNTaxTyp(clsGlobalFunctions.NZ(oDataRow("BfN_Code"), "")) & ": " & Application.NetObjects.Functions.GetFFHBFNTaxTypName(clsGlobalFunctions.NZ(oDataRow("BfN_Code"), ""))
                            .Item("Art_Deutsch") = clsGlobalFunctions.NZ(oDataRow("Art_Deutsch"), "")
                            .Item("Art_Wissenschaftlich") = clsGlobalFunctions.NZ(oDataRow("Art_Wissenschaftlich"), "")
                            .Item("Autor") = clsGlobalFunctions.NZ(oDataRow("Autor"), "")
                            .Item("Anzeigename") = clsGlobalFunctions.NZ(oDataRow("Anzeigename"), "")
                            .Item("BfN_Code") = clsGlobalFunctions.NZ(oDataRow("BfN_Code"), "")

                        End With

                        _DataTable_Liste.Rows.Add(cDataRow)

                    Next

                    oStringBuilder.Clear()
                End If
            Next

            ' Ressourcen freigeben
            ' -------------------------------------------------------------------
            If cDataSet IsNot Nothing Then cDataSet.Dispose()
            cDataSet = Nothing
        End If

        ' Einstellungen der Anwendung anwenden
        SetGridOptions()

        ' Daten einfügen
        ' -------------------------------------------------------------------
        With GridGroupingEx
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .BeginUpdate()
            .SetDataSource(_DataTable_Liste, False, True) ' true: Bei jedem Aufruf Raster neu anlegen!
            .SortColumn("Artengruppe", False) ' Sortieren nach der Sortierreihenfolge
        End With

        ' Änderungen anzeigen
        GridGroupingEx.EndUpdate(True)

        ' Breiten anpassen
        GridGroupingEx.SpaltenbreitenAutomatischAnpassen(400)

        ' Neu darstellen
        GridGroupingEx.Refresh()

    End Sub

    ''' <summary>
    ''' In checkbox mode, merges the grid's ticks into IDs_LRTArt, then closes. In list mode
    ''' IDs_LRTArt has already been changed by the header buttons and is left as it is.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim cHashSetOFLRT_Ignore As HashSet(Of Integer)

        ' Alle Indizes merken, die in der DataTable_Arten enthalten sind, diese dürfen nicht beim Auffüllen
        ' der Liste hinterher ausgelesen werden. Nur die Zeilen, welche in der Grid dargestellt werden durch die
        ' Benutzer verändert werden.
        ' So können auch nicht erreichbare Arten innerhalb des Grid nicht ausgelesen werden, sollten diese in sehr
        ' seltenen Fällen ausgewählt gewesen sein.
        ' ------------------------------------------------------------------------------------------
        If _DataTable_Arten.Rows.Count <= Application.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then

            ' Alle Indizes der angezeigten Arten vormerken
            cHashSetOFLRT_Ignore = New HashSet(Of Integer)

            For Each oDataRow As DataRow In _DataTable_Arten.Rows
                cHashSetOFLRT_Ignore.Add(clsGlobalFunctions.NZ(oDataRow("ID_LRTArt"), 0))
            Next

            ' Aus Liste in "DB-Programmcode" entfernen
            IDs_LRTArt.RemoveAll(Function(ByVal ID_LRTArt As Integer) cHashSetOFLRT_Ignore.Contains(ID_LRTArt))

            ' Neue ausgewählten Arten anhängen
            For Each oDataRowView As DataRowView In GridGroupingEx.Zeilen
                If oDataRowView("Flag_Use") Then
                    IDs_LRTArt.Add(oDataRowView("ID_LRTArt"))
                End If
            Next
        End If

        ' Ergebnis des Formulars
        If CanEdit Then
            DialogResult = DialogResult.OK

            ' Formular verbergen
            Close()
        Else
            DialogResult = DialogResult.Cancel

            ' Formular verbergen
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes with Cancel without restoring IDs_LRTArt. Edits made through the header buttons in
    ''' list mode, and the mapping done in RefreshForm, are already in the list.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        ' Ergebnis des Formulars
        DialogResult = DialogResult.Cancel

        ' Formular verbergen
        Close()
    End Sub

    ''' <summary>
    ''' Releases both tables and then the form; Overloads makes this a separate parameterless method
    ''' that ends by calling MyBase.Dispose.
    ''' </summary>
    Public Overloads Sub Dispose()

        ' Ressourcen freigeben
        ' -------------------------------------------------------------------
        If _DataTable_Arten IsNot Nothing Then _DataTable_Arten.Dispose()
        _DataTable_Arten = Nothing

        If _DataTable_Liste IsNot Nothing Then _DataTable_Liste.Dispose()
        _DataTable_Liste = Nothing

        ' Basisklasse aufrufen
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Opens a multi-select search over all allowed species and appends the chosen IDs that are
    ''' numeric and not yet selected, then rebuilds the grid. Its header button is shown only in
    ''' list mode.
    ''' </summary>
    Private Sub cmdAddArt_Click()

        If CanEdit = False Then Exit Sub

        ' Klassenreferenzen
        ' -----------------------------------------------------------------------------------    
        Using oListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

            ' Einstellungen der Anwanedung
            ' -----------------------------------------------------------------------------------    
            With Application.NetObjects.Functions
                .SetStyle_ListSearch(oListSearch, _App)
            End With

            ' Voreinstellungen
            ' -------------------------------------------------------------------
            With oListSearch
                ' The search lists _DataTable_Arten, so only species allowed for the current
                ' selection can be added here.
                .Datatable = _DataTable_Arten
                .IndexColumn = "ID_LRTArt"
                .HeaderTitle = "Art hinzufügen"
                .Text = "MultiBaseCS"

                ' Anzuzeigende Spalten
                .ShowIndexColumn = False
                .SortedColumn = "Art_Deutsch"
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Anzeigename")
                .VisibleColumns.Add("Art_Deutsch")
                .VisibleColumns.Add("Art_Wissenschaftlich")
                .VisibleColumns.Add("Autor")
                .VisibleColumns.Add("BfN_Code")
                .ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                .ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                .ColumnCaptions.Add("Anzeigename", "bisherige Artbezeichnung")
                .ColumnCaptions.Add("BfN_Code", "BfN-Code")

                ' Mehrfachauswahl
                .MultiSelect = True
            End With

            ' Formular anzeigen
            If oListSearch.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Prüfen, ob ein Wert ausgewählt wurde
            If oListSearch.SelectedValues.Count = 0 Then Exit Sub

            ' Ergebnis der Liste
            For nIndex As Integer = 1 To oListSearch.SelectedValues.Count
                ' SelectedValues is read with zero-based indexes, hence nIndex - 1 in a loop that
                ' runs from 1 to Count; non-numeric values are skipped.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oListSearch.SelectedValues(nIndex - 1)) = True Then
                    'Wert übernehmen
                    If IDs_LRTArt.Contains(oListSearch.SelectedValues(nIndex - 1)) Then
                        ' Dieser Wert wurd schon ausgewählt
                        Continue For
                    End If

                    IDs_LRTArt.Add(oListSearch.SelectedValues(nIndex - 1))
                End If
            Next

        End Using

        ' Liste aktualisieren
        RefreshList()

        ' StatusStrip aktualisieren
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Empties IDs_LRTArt after one confirmation and rebuilds the grid and the status bar.
    ''' </summary>
    Private Sub cmdClearArten_Click()

        If CanEdit = False Then Exit Sub

        ' Alle Elemente in der Liste löschen
        ' ----------------------------------------------------------------------------------

        Select Case IDs_LRTArt.Count

            ' Bestätigung zur Löschung anzeigen
            ' ------------------------------------------------------------------------------
            Case 1
                ' Bestätigung zum Löschen anzeigen
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Art löschen?",
                                                                      "Möchten Sie diese Art löschen?",
                                                                      _App.Version.AppTitle,
                                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                                      MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            Case Else
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Alle Arten löschen?",
                                                                      "Möchten Sie alle Arten löschen?",
                                                                      _App.Version.AppTitle,
                                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                                      MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        End Select

        ' Array löschen
        IDs_LRTArt.Clear()

        ' Liste aktualisieren
        RefreshList()

        ' StatusStrip aktualisieren
        RefreshStatusStrip()

    End Sub
    ''' <summary>
    ''' After confirmation, removes the IDs of the rows highlighted in the grid from IDs_LRTArt. In
    ''' list mode the grid rows are the selection, so the rebuild drops them from view.
    ''' </summary>
    Private Sub cmdRemoveArt_Click()

        If CanEdit = False Then Exit Sub

        ' Alle Elemente in der Liste löschen
        ' ----------------------------------------------------------------------------------

        ' Feststellen, ob überhaupt ein Eintrag markiert wurde.
        ' -------------------------------------------------------------------
        Select Case GridGroupingEx.AnzahlAusgewaehlt

            ' Bestätigung zur Löschung anzeigen
            ' ------------------------------------------------------------------------------
            Case 1

                ' Bestätigung zum Löschen anzeigen
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Markierte Art löschen?",
                                                             "Möchten Sie die markierten Art löschen?",
                                                             _App.Version.AppTitle,
                                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                             MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Case Else

                ' Bestätigung zum Löschen anzeigen
                If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Markierte Arten löschen?",
                                                                  "Möchten Sie alle markierten Arten löschen?",
                                                                  _App.Version.AppTitle,
                                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                                  MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End Select

        ' Alle markierten Zeilen durchlaufen und entfernen
        For Each cRowView As DataRowView In GridGroupingEx.AusgewaehlteZeilen

            ' Remove deletes one occurrence per highlighted row; IDs that are not in the list are
            ' skipped.
            If IDs_LRTArt.Contains(cRowView("ID_LRTArt")) = False Then Continue For
            IDs_LRTArt.Remove(cRowView("ID_LRTArt"))
        Next

        ' Liste aktualisieren
        RefreshList()

        ' StatusStrip aktualisieren
        RefreshStatusStrip()
    End Sub

    Private Sub ListArtenChecked_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' A refresh request from the grid rebuilds the source from IDs_LRTArt, which also resets ticks
    ''' not yet confirmed with OK.
    ''' </summary>
    Private Sub GridGroupingEx_RefreshGrid() Handles GridGroupingEx.RefreshGrid
        RefreshList()
    End Sub

    ''' <summary>
    ''' In checkbox mode, a left click in the Flag_Use column toggles the tick; clicks in other
    ''' columns and with other buttons do nothing.
    ''' </summary>
    Private Sub GridGroupingEx_CellClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer,
                                         CellValue As Object) Handles GridGroupingEx.CellClick

        Select Case Button

            Case MouseButtons.Left

                If CanEdit = False Then Exit Sub

                If _DataTable_Arten.Rows.Count <= Application.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then

                    ' Verwenden
                    If ColumnIndex >= 0 AndAlso GridGroupingEx.SpaltenNamen(ColumnIndex).Trim.ToUpper = "Flag_Use".ToUpper Then
                        ' The toggle changes only the grid row; IDs_LRTArt follows at OK.
                        GridGroupingEx.Wert(RowIndex, "Flag_Use") = Not CBool(GridGroupingEx.Wert(RowIndex, "Flag_Use"))

                        ' StatusStrip aktualisieren
                        RefreshStatusStrip()
                    End If
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Applies the same toggle as a click to the first highlighted row; Space is the only key
    ''' handled.
    ''' </summary>
    Private Sub GridGroupingEx_TasteGedrueckt(e As KeyEventArgs) Handles GridGroupingEx.TasteGedrueckt

        ' Bestimmte Funktionen auch über Tastatur bereitstellen
        ' -----------------------------------------------------------------------------------
        Select Case e.KeyCode

            ' Umschalten der Checkbox mit Leertaste beim ausgewählten Datensatz. Weiter mit Pfeiltasten!
            Case Keys.Space

                If CanEdit = False Then Exit Sub
                If Not IsShowCheckboxes Then Exit Sub

                ' Tabellendaten prüfen
                ' -----------------------------------------------------------------------------------

                Dim nRowIndex As Integer = GridGroupingEx.AusgewaehlterZeilenindex(0)

                ' A negative index means no row is highlighted.
                If nRowIndex < 0 Then Exit Sub

                GridGroupingEx.Wert(nRowIndex, "Flag_Use") = Not CBool(GridGroupingEx.Wert(nRowIndex, "Flag_Use"))

                ' StatusStrip aktualisieren
                RefreshStatusStrip()
        End Select
    End Sub

    ''' <summary>
    ''' After the form appears, reports selected IDs that the allowed table for the chosen state
    ''' does not contain, listing each species once. Nothing is removed from IDs_LRTArt; the message
    ''' only informs.
    ''' </summary>
    Private Sub frmEditFFHLRTArten_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim cListIDs_LRTArt_Cache As List(Of Integer) = New List(Of Integer)
        Dim sSQL As StringBuilder = New StringBuilder()
        Dim cHashSetArtenNichtGueltig As New SortedSet(Of String)
        Dim cDataSet As DataSet

        ' Prüfen, ob bei einigen Arten keine Gültigkeit mehr besteht
        ' ----------------------------------------------------------------------------------

        ' Es besteht noch eine Verbindung für bestimmte Arten
        If IDs_LRTArt.Count > 0 Then

            ' IDs_LRTArt_Cache aufzählen und aufbereiten
            For Each nID_LRTArt As Integer In IDs_LRTArt
                ' Works on a copy, so IDs_LRTArt itself is left untouched.
                cListIDs_LRTArt_Cache.Add(nID_LRTArt)
            Next

            ' alle IDs_LRTArt aus der Liste entfernen, welche in der Liste der aktuellen Arten vorkommen (_DataTable_Arten)
            For Each oRow As DataRow In _DataTable_Arten.Rows

                ' Remove takes out one occurrence per matching table row; whatever remains is
                ' selected but not allowed.
                If cListIDs_LRTArt_Cache.Contains(clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0)) Then
                    cListIDs_LRTArt_Cache.Remove(clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0))
                End If
            Next

            ' Sind noch IDs_LRTArt vorhanden, so kommen die Arten in der Grid-Liste "_DataTable_Arten" nicht mehr vor
            ' Gibt es noch Elemente?
            If cListIDs_LRTArt_Cache.Count <= 0 Then Exit Sub

            ' Anhand der NICHT in den _DataTable_Arten befindlichen IDs_LRTArt die Detailinformationen der Arten
            ' auslesen und die Kopftexte aufbereiten.

            ' Elemente übertragen, welche nicht mehr in der _DataTable_Arten vorhanden sind.
            ' -----------------------------------------------------------------------------------------------------------------

            ' Kopfdaten füllen
            sSQL.Clear()

            ' The same builder holds, in turn, the comma-joined ID batch, each species' text and
            ' finally the message list, so every Clear between these uses is needed. The batching
            ' follows the same rule as in RefreshList.
            For nIndexKopf As Integer = 0 To cListIDs_LRTArt_Cache.Count - 1

                ' Abfrage vorbereiten
                If sSQL.Length > 0 Then sSQL.Append(",")

                ' Wert anfügen
                sSQL.Append(cListIDs_LRTArt_Cache(nIndexKopf))

                'MaxLength erreicht?
                If sSQL.Length > _App.Database.MaxQueryLength OrElse nIndexKopf = cListIDs_LRTArt_Cache.Count - 1 Then

                    ' Abfrage "REIFE" machen
                    cDataSet = _App.Database.GetDataset("SELECT tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblArten.BfN_Code AS BfN_Code " &
                                                        "FROM tblFFHLRTArten INNER JOIN tblArten ON tblFFHLRTArten.ID_Art=tblArten.ID_Art " &
                                                        "WHERE ID_LRTArt IN (" & sSQL.ToString & ")")

                    ' Alle Arten durchsuchen, und prüfen, ob sie in der Liste enthalten sind
                    For Each oRow As DataRow In cDataSet.Tables(0).Rows

                        ' Clearing here is possible because the batch text has already been sent
                        ' with the query.
                        sSQL.Clear()
                        sSQL.Append(clsGlobalFunctions.NZ(oRow("Art_Wissenschaftlich"), ""))
                        If clsGlobalFunctions.NZ(oRow("Autor"), "").ToString.Trim <> "" Then sSQL.Append(" " & clsGlobalFunctions.NZ(oRow("Autor"), "").ToString.Trim)
                        ' The text is "scientific name author / German name". The author is left
                        ' out when empty, and the German part is left out when it equals the
                        ' scientific name after trimming. Example: "Abc def", "Xy", "Ghi" give
                        ' "Abc def Xy / Ghi"; "Abc def", "", "Abc def" give "Abc def".
                        If clsGlobalFunctions.NZ(oRow("Art_Wissenschaftlich"), "").ToString.Trim <> clsGlobalFunctions.NZ(oRow("Art_Deutsch"), "").ToString.Trim Then
                            sSQL.Append(" / " & clsGlobalFunctions.NZ(oRow("Art_Deutsch"), "").ToString.Trim)
                        End If
                        ' The SortedSet drops duplicate texts and returns them in sorted order, so
                        ' the count in the message is the number of distinct texts, not of IDs.
                        cHashSetArtenNichtGueltig.Add(sSQL.ToString)
                    Next

                    cDataSet.Dispose()
                    cDataSet = Nothing

                    ' Liste leeren
                    sSQL.Clear()
                End If
            Next

            ' Hinweis auf Anzahl der Arten
            ' -----------------------------------------------------------------------------------------------------------------
            If cHashSetArtenNichtGueltig.Count > 0 Then

                ' Liste der nicht verbundenen Elemente zusammenstellen
                sSQL.Clear()

                ' Entries are separated by line breaks, one species per line.
                For Each sArt As String In cHashSetArtenNichtGueltig
                    If sSQL.Length > 0 Then sSQL.Append(vbNewLine)
                    sSQL.Append(sArt)
                Next

                ' Hinweis auf nicht übertragene Arten
                Select Case cHashSetArtenNichtGueltig.Count

                    Case 1
                        ' 1 Art konnte nicht übernommen werden
                        _App.ShowMsgBox_Info("Ungültige Art hinterlegt",
                                             "Für dieses Merkmal ist 1 Art hinterlegt, die für dieses Merkmal in dem ausgewählten Bundesland nicht gültig sind." & vbNewLine & vbNewLine &
                                             "Bitte prüfen Sie die Bundeslandauswahl." & vbNewLine & vbNewLine &
                                             "Nicht gültige Art:" & vbNewLine &
                                             sSQL.ToString)
                    Case Else
                        ' Mehrere Arten konnten nicht übernommen werden
                        _App.ShowMsgBox_Info("Ungültige Arten hinterlegt",
                                             "Für dieses Merkmal sind " & cHashSetArtenNichtGueltig.Count & " Arten hinterlegt, die für dieses " &
                                             "Merkmal in dem ausgewählten Bundesland nicht gültig sind." & vbNewLine & vbNewLine &
                                             "Bitte prüfen Sie die Bundeslandauswahl." & vbNewLine & vbNewLine &
                                             "Nicht gültige Arten:" & vbNewLine &
                                             sSQL.ToString)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes all allowed species, plus a Verwenden column, to a spreadsheet file chosen by the
    ''' user. It reports failure when an old file cannot be replaced or when no file is produced.
    ''' </summary>
    Private Sub cmdExportArten_Click()
        Dim cSaveFileDialog As SaveFileDialog = New SaveFileDialog()
        Dim sFileFullName As String
        Dim sListVisibleColumns As New List(Of String)

        ' Dateinamen ermitteln
        ' -----------------------------------------------------------------------------------------------------------------
        sFileFullName = Application.NetObjects.Functions.GetFFHBFNLRTCode(_App, ID_LRT) & " " & grpArten.Text & ".xlsx"

        ' Zeichen entfernen, welche in Dateinamen nicht erlaubt sind
        sFileFullName = clsGlobalFunctions.GetValidFileName(sFileFullName)

        ' Datei wählen
        ' -----------------------------------------------------------------------------------------------------------------
        With cSaveFileDialog

            ' Voreinstellungen zur Datei
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", "").Trim <> "" Then
                .InitialDirectory = IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", ""))
            End If
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .FileName = sFileFullName

            ' Dateidialog öffnen
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Einstellung merken
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", .FileName)

            ' Datei-Dateinamen ändern
            sFileFullName = .FileName
        End With

        ' Bestehende Datei löschen
        ' -----------------------------------------------------------------------------
        Try
            ' IO and access errors are swallowed here; the existence check below turns them into
            ' the error message.
            If IO.File.Exists(sFileFullName) = True Then IO.File.Delete(sFileFullName)
        Catch ex As IO.IOException
        Catch ex As UnauthorizedAccessException
        End Try


        ' Keine Datei löschbar?
        ' -----------------------------------------------------------------------------
        If IO.File.Exists(sFileFullName) = True Then

            ' Information ausgeben
            ' -----------------------------------------------------------------------------------------------------------------
            Application.ShowMsgBox_Error("Ausgabedatei nicht überschrieben", "Die Ausgabedatei konnte nicht überschrieben werden.")

            ' Funktion abbrechen
            ' -----------------------------------------------------------------------------------------------------------------
            Exit Sub

        End If

        ' Spalten, die als Zeichenketten formatiert werden
        ' -----------------------------------------------------------------------------------------------------------------
        sListVisibleColumns.Add("ID_LRTArt")

        ' DataTable incl. Ausgewählt exportieren -> Typ Boolean oder Integer?
        ' _DataTable_Arten sortieren, damit die Ausgabe ähnlich dargestellt wird, wie in der Anwendung
        ' -----------------------------------------------------------------------------------------------------------------
        Dim cDataTable As DataTable

        ' The sort is set on the default view of _DataTable_Arten and stays set after the export;
        ' ToTable copies the rows in that order. The lower-case w in Art_wissenschaftlich still
        ' resolves, because DataTable column lookup falls back to a case-insensitive match.
        _DataTable_Arten.DefaultView.Sort = "BfN_Code ASC, Art_wissenschaftlich ASC"

        cDataTable = _DataTable_Arten.DefaultView.ToTable 'Gibt eine neue Datatable zurück

        ' Spalte einfügen
        cDataTable.Columns.Add("Verwenden", Type.GetType("System.Int32"))

        ' Verwenden is 1 for IDs in IDs_LRTArt and 0 otherwise, so in checkbox mode ticks count
        ' only after OK.
        For Each oRow As DataRow In cDataTable.Rows
            If IDs_LRTArt.Contains(clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0)) Then
                oRow("Verwenden") = 1
            Else
                oRow("Verwenden") = 0
            End If
        Next

        ' Ausgabedatei erzeugen
        ' -----------------------------------------------------------------------------------------------------------------
        Application.NetObjects.Access.DataTableToExcelFile(cDataTable, sFileFullName, "LRT-Arten", sListVisibleColumns)

        ' Ressourcen freigeben
        ' -----------------------------------------------------------------------------------------------------------------
        If cDataTable IsNot Nothing Then
            cDataTable.Dispose()
        End If
        cDataTable = Nothing

        ' Datei erzeugt?
        If Not IO.File.Exists(sFileFullName) Then

            ' Information ausgeben
            Application.ShowMsgBox_Error("Ausgabedatei nicht erzeugt", "Die Ausgabedatei konnte nicht erzeugt werden.")

            ' Funktion abbrechen
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Finds the most recent earlier reporting period with species recorded for GUID_Ort and
    ''' ID_KBSLRT. Those of its species that the allowed table contains are added to IDs_LRTArt; the
    ''' rest are counted and reported.
    ''' </summary>
    Private Sub cmdAddArtenFromLastBZ_Click()
        Dim cDataSet_BezugBewertungArten As DataSet = Nothing
        Dim sSQL As New System.Text.StringBuilder()
        Dim cIDs_LRTArt_Bezug As List(Of Integer)
        Dim nJahrLast As Integer = 0, nPeriodNumberBezugJahrLast As Integer = 0
        Dim cHashSet As HashSet(Of Integer)
        Dim cListImported As List(Of Integer)
        Dim nAnzahlArten As Integer

        ' Daten übertragen werden?
        If _DataTable_Arten Is Nothing Then Exit Sub

        ' Bezugsjahr auf vorherigen Berichtszeitraum ermitteln
        nJahrLast = Jahr
        ' Each pass steps one period back from nJahrLast and queries the end year of that period.
        ' Example: if Jahr lies in period 5, the first pass queries the end year of period 4. With
        ' no rows the next pass queries period 3. The next number would then be 2, which is below
        ' 3, so the search stops.
        Do
            nPeriodNumberBezugJahrLast = Application.NetObjects.Functions.GetFFHDataPeriodNumber(nJahrLast) - 1

            ' Berichtszeitraum ungültig?
            If nPeriodNumberBezugJahrLast < 3 Then Exit Do

            nJahrLast = Application.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(nPeriodNumberBezugJahrLast)

            ' Arten im letzten Berichtzeitraum auslesen
            sSQL.Clear()
            ' The subquery collects all assessments of the place, the record and the year; the
            ' outer query lists their species IDs, which can repeat across assessments.
            sSQL.Append("SELECT ID_LRTArt AS ID_LRTArt FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (")

            sSQL.Append("SELECT GUID_Bewertung FROM tblFFHLRTBewertung WHERE " &
                                   "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.DBMS, ",", True) & " AND " &
                                                                    "ID_KBSLRT=" & ID_KBSLRT & " AND Jahr=" & nJahrLast & ")")

            ' Abfrage ausführen
            cDataSet_BezugBewertungArten = _App.Database.GetDataset(sSQL.ToString)

            ' Arten gefunden?
            If cDataSet_BezugBewertungArten.Tables(0).Rows.Count > 0 Then Exit Do
        Loop

        ' Datenbank nicht erfolgreich abgefragt?
        If cDataSet_BezugBewertungArten Is Nothing Then Exit Sub

        ' IDs_LRTArt_Bezug aufbereiten
        cIDs_LRTArt_Bezug = New List(Of Integer)

        For Each oRow As DataRow In cDataSet_BezugBewertungArten.Tables(0).Rows

            ' Nicht ein Feld (Zeile) oder "keine Angabe"?
            If clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0) = 0 Then Continue For

            ' Liste kopieren
            cIDs_LRTArt_Bezug.Add(clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0))
        Next

        ' Ressourcen freigeben
        cDataSet_BezugBewertungArten.Dispose()
        cDataSet_BezugBewertungArten = Nothing

        ' Liste der aktuell gültigen IDs_LRTArt ermitteln
        ' -----------------------------------------------------------------------------------------------------------------
        cHashSet = New HashSet(Of Integer)

        For Each oRow As DataRow In _DataTable_Arten.Rows
            cHashSet.Add(clsGlobalFunctions.NZ(oRow("ID_LRTArt"), 0))
        Next

        ' Elemente übertragen, welche in der _DataTable_Arten vorhanden sind.
        ' -----------------------------------------------------------------------------------------------------------------
        cListImported = New List(Of Integer)

        ' The earlier IDs are first mapped onto the allowed table. Results found in the table are
        ' appended if not yet selected; the others are collected for the message.
        For Each nID_LRTArt In Application.NetObjects.Functions.LRTArtenAuswahlAufListe(_App, _DataTable_Arten, cIDs_LRTArt_Bezug)

            ' Alle Werte übertragen, welcher in _DataTable_LRTArtenListe vorkommen
            ' -----------------------------------------------------------------------------------------------------------------

            ' Wert aufnehmen?
            If cHashSet.Contains(nID_LRTArt) = False Then

                ' Diese ID_LRTArt soll aufgenommen werden, sie ist in den Informationen des Bezugsjahres vorhanden,
                ' aber nicht in "_DataTable_Arten".
                cListImported.Add(nID_LRTArt)
            Else

                ' Wert verknüpfen?
                If IDs_LRTArt.Contains(nID_LRTArt) = True Then

                    ' Dieser Wert wurd schon ausgewählt 
                    Continue For
                End If

                ' Wert übernehmen
                IDs_LRTArt.Add(nID_LRTArt)
            End If
        Next

        ' Liste aktualisieren
        RefreshList()

        ' StatusStrip aktualisieren
        RefreshStatusStrip()

        ' Elemente übertragen, welche nicht mehr in der _DataTable_Arten vorhanden sind.
        ' -----------------------------------------------------------------------------------------------------------------
        If cListImported.Count <= 0 Then Exit Sub

        ' Hinweis auf Anzahl der Arten
        nAnzahlArten = Application.NetObjects.Functions.GetFFHLRTArtenAnzahl(_App, cListImported)

        ' Case Else also receives a count of zero.
        Select Case nAnzahlArten

            Case 1
                ' 1 Art konnte nicht übernommen werden
                _App.ShowMsgBox_Info("Art nicht übernommen", "Es konnte 1 Art nicht übernommen werden, da sie in diesem Berichtszeitraum nicht gültig ist.")
            Case Else
                ' Mehrere Arten konnten nicht übernommen werden
                _App.ShowMsgBox_Info("Arten nicht übernommen", "Es konnten " & nAnzahlArten & " Arten nicht übernommen werden, da sie in diesem Berichtszeitraum nicht gültig sind.")
        End Select

    End Sub

    ''' <summary>
    ''' Runs from the constructor; the check on cmdAddArtenFromLastBZ keeps a second call from
    ''' adding the buttons and handlers twice.
    ''' </summary>
    Private Sub CreateHeaderButtons()

        ' Prüfen, ob sie schon initialisiert sind
        ' -----------------------------------------------------------------------------------    
        If cmdAddArtenFromLastBZ IsNot Nothing Then Exit Sub

        ' Controls erzeugen
        ' -----------------------------------------------------------------------------------    
        cmdAddArtenFromLastBZ = NeuerKopfknopf("Arten aus dem letzten Berichtszeitraum übernehmen", False)
        cmdAddArt = NeuerKopfknopf("Art hinzufügen", False)
        cmdRemoveArt = NeuerKopfknopf("Art entfernen", False)
        cmdClearArten = NeuerKopfknopf("Alle Arten entfernen", False)
        cmdExportArten = NeuerKopfknopf("Arten ausgeben", False)

        ' Header-Leiste belegen
        ' -----------------------------------------------------------------------------------    
        grpArten.CustomHeaderButtons.Clear()
        grpArten.CustomHeaderButtons.Add(cmdAddArtenFromLastBZ)
        grpArten.CustomHeaderButtons.Add(cmdAddArt)
        grpArten.CustomHeaderButtons.Add(cmdRemoveArt)
        grpArten.CustomHeaderButtons.Add(cmdClearArten)
        grpArten.CustomHeaderButtons.Add(cmdExportArten)


        ' Ereignishandler
        ' -----------------------------------------------------------------------------------    
        AddHandler grpArten.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpArten.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpArten.CustomButtonUnchecked, AddressOf HeaderButton_Click
    End Sub

    ''' <summary>
    ''' Every call here passes False, so all header buttons are plain push buttons. The text serves
    ''' as caption and tooltip, but only the image is shown.
    ''' </summary>
    Private Function NeuerKopfknopf(ByVal sToolTip As String,
                                       ByVal bUmschalter As Boolean) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        Dim oButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        oButton = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton()

        With oButton

            ' Text
            .Caption = sToolTip
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True

            ' Symbol
            ' -----------------------------------------------------------------------------------    
            .Visible = True

            If bUmschalter Then
                .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
            End If
        End With

        Return oButton
    End Function

    ''' <summary>
    ''' Dispatches by comparing e.Button with the stored button fields by reference; unknown buttons
    ''' and missing arguments are ignored.
    ''' </summary>
    Private Sub HeaderButton_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)

        ' Voraussetzungen prüfen
        ' -----------------------------------------------------------------------------------    
        If e Is Nothing Then Exit Sub
        If e.Button Is Nothing Then Exit Sub

        If e.Button Is cmdAddArtenFromLastBZ Then

            ' Arten aus letzten Berichtszeitraum hinzufügen
            cmdAddArtenFromLastBZ_Click()

        ElseIf e.Button Is cmdAddArt Then

            ' Art hinzufügen_Click
            cmdAddArt_Click()

        ElseIf e.Button Is cmdRemoveArt Then

            ' Art entfernen_Click
            cmdRemoveArt_Click()

        ElseIf e.Button Is cmdClearArten Then

            ' Alle Arten entfernen_Click
            cmdClearArten_Click()

        ElseIf e.Button Is cmdExportArten Then

            ' Arten exportieren
            cmdExportArten_Click()

        End If


    End Sub
    ''' <summary>
    ''' Needs both _App and the buttons, so it runs from Init rather than the constructor; the
    ''' checks return before any resource is read.
    ''' </summary>
    Private Sub SetzeKopfsymbole()
        ' Legt die Symbole für die Kopfknöpfe fest
        ' ---------------------------------------------------------------------------

        ' Prüfen, ob sie existieren
        ' ---------------------------------------------------------------------------
        If _App Is Nothing Then Exit Sub
        If cmdAddArtenFromLastBZ Is Nothing Then Exit Sub

        ' Bilder einfügen
        cmdAddArtenFromLastBZ.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.IbaS_Import_16x16)
        cmdAddArt.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.stamm_new_Green_16x16)
        cmdRemoveArt.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.a_red_16x16)
        cmdClearArten.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.a_back_fill_16x16)
        cmdExportArten.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.ExcelExport_16x16)

    End Sub
End Class
End Namespace
