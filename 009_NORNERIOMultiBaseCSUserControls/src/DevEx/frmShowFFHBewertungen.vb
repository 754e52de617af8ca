' Shows, read-only, the recorded assessments for one species (ID_Art) at one location (GUID_Ort),
' filtered by a federal state (Bundesland). Assigning Application runs Init, which restores the
' saved window size and position, sets up the grid and applies the saved panel layout. Changing
' any of the three selection properties runs RefreshData, which fills cboSelection with
' year/project pairs. RefreshData then calls RefreshList, RefreshRowStyle and RefreshStatusBar in
' that order. _LoadingInProgress keeps combo events from starting a second reload. _App must be
' set before a non-empty GUID_Ort, because the status summary queries the database through it.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports System.Text
Imports Cursor = System.Windows.Forms.Cursor
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions
Imports Point = System.Drawing.Point

Namespace DevEx
''' <summary>
''' Public entry points are Application and the three selection properties Bundesland, GUID_Ort and
''' ID_Art. Each selection property reloads data only when its value actually changes.
''' </summary>
Public Class frmShowFFHBewertungen

#Region "Steuerknöpfe und Optionen von Arbeitsbereichen"
    '#####################################################################################################

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value

            ' Setup that needs _App (icons, saved window geometry, grid options, panel state)
            ' happens here. Assigning the property again repeats that setup.
            Call Init()
        End Set
    End Property

    '#####################################################################################################

    Public Property IsShowParameterInfos As Boolean
        Get
            ' Without an application there is no registry access, so the parameter panel counts as
            ' hidden.
            If _App Is Nothing Then Return False

            ' Reads the per-user setting stored under the app title and cRegistryName, with "0" as
            ' the default. The returned string is converted implicitly to Boolean, so "1" reads as
            ' True and "0" as False.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "0")
        End Get
        Set(Value As Boolean)
            If _App Is Nothing Then Return

            ' Stored as "1" or "0" so the getter's conversion reads it back. RefreshDesign then
            ' applies the new value to the layout at once.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", If(Value, "1", "0"))

            Call RefreshDesign()
        End Set
    End Property
    '#####################################################################################################

    Public Sub RefreshDesign()
        ' The splitter's second panel and the header toggle are kept in step with the saved
        ' setting. KnopfSetzen changes the check state without running the click logic again.
        If IsShowParameterInfos Then
            Call PanelSichtbarSetzen(SplitterGrid, SplitFixedPanel.Panel2, True)
            Call KnopfSetzen(cmdShowParameterInfos, True)
        Else
            Call PanelSichtbarSetzen(SplitterGrid, SplitFixedPanel.Panel2, False)
            Call KnopfSetzen(cmdShowParameterInfos, False)
        End If

    End Sub
    '#####################################################################################################
#End Region

#Region "EigenschaftenInternal"

    ' Allgemeine Variablen
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Holds the GUID exactly as assigned; the public getter returns it in standard format on every
    ''' read.
    ''' </summary>
    Private _GUID_Ort As String = ""  'Ort mit Standortbezug (UG oder Ortstyp oder  Repräsentativer Ort)

    Private _ID_Art As Integer = 0 'Art der anzuzeigenden Bewertungen

    Private _Bundesland As eBundeslaender = eBundeslaender.kein_Wert

    ''' <summary>
    ''' The table bound to the grid. RefreshList disposes it and replaces it on every reload,
    ''' including the empty case.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' Key under which both the panel toggle and the window position and size are stored and
    ''' restored.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmShowFFHBewertungen"

    ''' <summary>
    ''' True while the combo is refilled or the grid rebuilt, so cboSelection_ValueChanged does not
    ''' start a nested RefreshList.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False

    ''' <summary>
    ''' Created once in the constructor; SetzeKopfsymbole and KnopfSetzen check it for Nothing
    ''' before use.
    ''' </summary>
    Private cmdShowParameterInfos As GroupBoxButton = Nothing

    ''' <summary>
    ''' Fixed pixel width shared by the two rating text columns.
    ''' </summary>
    Private Const cBreiteBewertungsspalte As Integer = 90
    ''' <summary>
    ''' Both fill weights are 50, so Kriterium and Wert_Grid split the remaining grid width evenly.
    ''' </summary>
    Private Const cGewicht_Kriterium As Integer = 50
    Private Const cGewicht_Wert As Integer = 50

    '#######################################################################################################

#End Region


#Region "EigenschaftenDefaultExternal"

    '#####################################################################################################

    Public Sub New()
        InitializeComponent()

        ' The header button is created straight after the designer setup. This way it exists
        ' before Application triggers Init, and SetzeKopfsymbole can give it an image.
        Call CreateHeaderButtons()
    End Sub
    '#####################################################################################################

    Private ReadOnly Property IsMonitoringUG As Boolean
        '
        'TRUE, wenn jetzt ein Monitoring-UG vorliegt
        '
        Get
            ' An empty location is never a monitoring area, and this check returns without
            ' touching _App.
            If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return False

            ' Counts rows in tblGeometrieOrtstypen that link this location to the monitoring type;
            ' any match returns True. The query runs again on every access, so RefreshData and
            ' RefreshStatusBar each reach the database.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=" & eFFHOrtstypen.Monitoringflaeche, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0 Then Return True

            Return False
        End Get
    End Property

    '#####################################################################################################

    Public Property Bundesland As eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal Value As eBundeslaender)
            ' An equal value is ignored, so setting the same state again does not reload.
            If Not _Bundesland = Value Then
                _Bundesland = Value

                Call RefreshData()
            End If
        End Set
    End Property
    '#####################################################################################################

    Public Property GUID_Ort As String
        Get
            ' Callers and all queries in this form use this standard-formatted value, not the raw
            ' field.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            ' Uses GUID_Equal instead of the = operator and reloads only when it reports a
            ' difference.
            If Not clsGlobalFunctions.GUID_Equal(_GUID_Ort, Value) Then
                _GUID_Ort = Value

                Call RefreshData()
            End If
        End Set
    End Property
    '#####################################################################################################

    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            ' An unchanged species ID does not trigger a reload.
            If Not _ID_Art = Value Then
                _ID_Art = Value

                Call RefreshData()
            End If
        End Set
    End Property
    '#####################################################################################################

    Public Sub Init()
        ' Icons go first; this and the following calls rely on _App, which the Application setter
        ' has just assigned.
        Call SetzeKopfsymbole()

        ' Restores the saved size and position. 900 by 600, centre-screen and normal state are
        ' passed as fallback values.
        Call _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        Me.Text = "Bewertungen der Art"

        ' Only the cancel button stays, and it just closes the form; nothing here writes data
        ' back.
        FormFooter.OKButtonVisible = False
        FormFooter.ApplyButtonVisible = False

        cmdShowParameterInfos.ToolTip = "Merkmalsinformationen anzeigen"

        ' The grid is locked against editing, reordering, resizing, filtering and horizontal
        ' scrolling. Column widths come only from the fixed widths and fill weights set in
        ' RefreshList.
        With DataGrid_Bewertungen
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .AllowUserFilterColumns = False
            .ShowRowHeaders = False
            .MultiSelect = False
            .IsReadOnly = True
            .IsCanEditCell = False
            .IsToolTipVisible = True
            .BildlaufWaagerecht = GridEx.eBildlauf.Aus

            ' Row height and font follow the user's view settings.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        ' Applies the saved panel state now that the button exists and the grid is configured.
        Call RefreshDesign()

    End Sub
    '#####################################################################################################

    Private Sub RefreshData()
        '
        'Liest eine Liste ALLER Jahre (mit Projekt) ein, in denen für die Art-UG-Kombination überhaupt Bewertungen vorliegen.
        '
        Dim ssql As String
        Dim ds As DataSet

        Dim SQL As New StringBuilder()
        Dim ListeDataTypes As String = ""

        ' Set before cboSelection is touched, so the ValueChanged events it raises are ignored
        ' until the reload finishes.
        _LoadingInProgress = True

        ' Both a species and a location are required. Without them the combo is emptied and the
        ' header shows a placeholder text.
        If ID_Art = 0 OrElse clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            '
            'noch keine Art ausgewählt
            '
            cboSelection.Clear()

            grpAuswahl.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"

            Call RefreshStatusBar()
            ' The flag must also be cleared on this early exit, or later user picks in the combo
            ' would be ignored.
            _LoadingInProgress = False
            Exit Sub
        End If

        '
        'Jetzt weitermachen
        '
        ssql = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

        '
        'Obere Überschrift
        '
        grpAuswahl.Text = Beschriftung.Wortgetreu(_App.NetObjects.ArtData.ArtData(ID_Art).DisplayText & "; " & ssql)   'Buchstähliche Darstellung von # in der Bezeichnung


        '
        'Datentypen zur Anzeige generieren
        '
        If IsMonitoringUG Then
            '
            'Monitoring UG
            '
            ListeDataTypes = "1,2,3,4,5,6,7,9,10,12,13,15,16,18,19,20,21,22,23,24,25,26"

        Else
            '
            'kein Monitoring UG
            '
            ListeDataTypes = "6,8,9,11,12,14,15,17"
        End If

        ' Selects each distinct year/project pair that has assessments with Flag_Zeitraum=0 for
        ' this species and location.
        SQL.Append("SELECT DISTINCT tblFFHBewertung.Jahr AS Jahr, tblFFHKBS.ID_Projekt As ID_Projekt FROM tblFFHBewertung ")
        SQL.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        SQL.Append("WHERE ")
        SQL.Append("tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHKBS.ID_Art=" & ID_Art &
                   " AND tblFFHBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                   " AND tblFFHKBS.ID_KBS > 0 ")
        ' The state's enum number selects the flag column. For example, a Bundesland value of 3
        ' produces Flag_3=1, so only criteria enabled for that state count.
        SQL.Append("AND tblFFHKBS.Flag_" & CInt(Bundesland) & "=1 ")
        ' Only visible criteria whose data type is in the list chosen above are included; the list
        ' differs for monitoring and other locations.
        SQL.Append("AND tblFFHKBS.Flag_Visible=1 AND tblFFHKBS.ID_DataType IN (" & ListeDataTypes & ") ")
        ' The sort makes the combo list years in ascending order, with projects ascending within a
        ' year.
        SQL.Append("ORDER BY tblFFHBewertung.Jahr, tblFFHKBS.ID_Projekt")

        ds = _App.Database.GetDataset(SQL.ToString)

        '
        'Jahre einlesen
        '
        cboSelection.Clear()

        ' Each item's value is "Jahr#ID_Projekt", which RefreshList splits again, and the display
        ' text gets a label chosen by the project. A null year or project becomes 0, which
        ' RefreshList treats as no valid selection.
        For Each DR As DataRow In ds.Tables(0).Rows
            Select Case CInt(clsGlobalFunctions.NZ(DR("ID_Projekt"), 0))
                Case eFFHProjects.EHYD
                    cboSelection.AddItem(CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & "#" & CInt(clsGlobalFunctions.NZ(DR("ID_Projekt"), 0)), CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & " (Sachsen)", "", Nothing)

                Case eFFHProjects.FFH_MV
                    cboSelection.AddItem(CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & "#" & CInt(clsGlobalFunctions.NZ(DR("ID_Projekt"), 0)), CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & " (Mecklenburg-Vorpommern)", "", Nothing)

                ' Any project other than the two named values gets the standard label.
                Case Else
                    cboSelection.AddItem(CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & "#" & CInt(clsGlobalFunctions.NZ(DR("ID_Projekt"), 0)), CInt(clsGlobalFunctions.NZ(DR("Jahr"), 0)) & " (BfN-Standard)", "", Nothing)
            End Select
        Next
        ' The rows have been copied into the combo, so the dataset is released here.
        ds.Dispose()
        ds = Nothing

        ' The first entry is picked while the flag still suppresses the change event. RefreshList
        ' is therefore called explicitly, and only once.
        cboSelection.SetFirstValue()

        Call RefreshList()
        ' RefreshList has already cleared the flag; it is reset here as well so this method always
        ' ends with it False.
        _LoadingInProgress = False
    End Sub
    '#####################################################################################################

    Private Sub RefreshList()
        '
        'Fülle die Liste mit den Bewertungen für das ausgewählte Jahr und Projekt
        '
        Dim ds As DataSet
        Dim selectionText As String
        Dim Jahre() As String
        Dim Jahr As Integer = 0
        Dim ID_Projekt As Integer = 0   'Projekt als Herkunftsnummer

        ' The combo value has the "Jahr#ID_Projekt" form built in RefreshData.
        selectionText = cboSelection.Value
        Jahre = selectionText.Split("#"c)
        ' Each part is taken only if it is numeric and otherwise stays 0. For example, a value
        ' "N#x" leaves ID_Projekt at 0, which produces an empty grid below.
        If Jahre.Length > 0 Then If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Jahre(0)) Then Jahr = Jahre(0)
        If Jahre.Length > 1 Then If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Jahre(1)) Then ID_Projekt = Jahre(1)

        ' When the user changes the combo the flag is False, so it is set here to keep events
        ' raised during the rebuild from re-entering.
        _LoadingInProgress = True

        '
        'DataTable aufräumen
        '
        _DataTable?.Dispose()
        ' The old table is released before any new one is bound, on both the empty path and the
        ' full path.
        _DataTable = Nothing
        ' Without a valid year and project, the grid is bound to an empty table so no stale rows
        ' remain, and the summary is recalculated.
        If Jahr = 0 OrElse ID_Projekt = 0 Then
            _DataTable = New DataTable
            DataGrid_Bewertungen.SetDataSource(_DataTable, False, False)
            Call RefreshStatusBar()
            _LoadingInProgress = False
            Exit Sub
        End If

        '
        'Dataset mit den Bewertungen einlesen
        '
        ds = _App.NetObjects.Functions.GetFFHBewertungenDataset(_App, ID_Art, GUID_Ort, Jahr, Bundesland, False, True, True, False, ID_Projekt)
        '
        'Daraus eine DataTable erzeugen
        '
        _DataTable = _App.NetObjects.Functions.CreateFFHDataTable(_App, ds, Jahr, True)
        '
        'Dataset wieder leeren und freigeben
        '
        If ds IsNot Nothing Then
            ' CreateFFHDataTable has already built its own table from the dataset, so the dataset
            ' is no longer needed.
            ds.Dispose()
            ds = Nothing
        End If

        With DataGrid_Bewertungen
            ' All the column settings below address columns by name, so they rely on the names
            ' CreateFFHDataTable produces. They are reapplied after every new binding.
            .SetDataSource(_DataTable, False, False)

            ' The three status image columns share the same image list.
            .SpalteBildliste("Img_Status") = BaseClasses.clsFunctions.FFHBilder()
            .SpalteBildliste("Img_Gutachterlich_Begruendung") = BaseClasses.clsFunctions.FFHBilder()
            .SpalteBildliste("Img_Bemerkung") = BaseClasses.clsFunctions.FFHBilder()

            .SpalteKopfbild("Img_Gutachterlich_Begruendung") = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Information)
            .SpalteKopfbild("Img_Bemerkung") = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Info)

            'Spalten ausblenden
            .SpalteSichtbar("ID_KBS") = False
            ' Keys, limits, raw database values and the _DB/_Grid copies stay in the table without
            ' being shown. GetFilledIDKBS, RefreshStatusBar, the row styling and the info bar
            ' still read them from there.
            .SpalteSichtbar("ID_KBSGruppe") = False
            .SpalteSichtbar("ID_Mapping") = False
            .SpalteSichtbar("ID_DataType") = False
            .SpalteSichtbar("ID_Projekt") = False
            .SpalteSichtbar("ID_RequiredGroup") = False
            .SpalteSichtbar("IDs_Required") = False
            .SpalteSichtbar("Flag_Begruendung") = False
            .SpalteSichtbar("Grenze_A") = False
            .SpalteSichtbar("Grenze_C") = False
            .SpalteSichtbar("A_Bedeutung") = False
            .SpalteSichtbar("B_Bedeutung") = False
            .SpalteSichtbar("C_Bedeutung") = False
            .SpalteSichtbar("A") = False
            .SpalteSichtbar("B") = False
            .SpalteSichtbar("C") = False

            .SpalteSichtbar("Kriterium_Info") = False
            .SpalteSichtbar("Wert_DB") = False
            .SpalteSichtbar("Bewertung_DB") = False
            .SpalteSichtbar("Bewertung_Grid") = False
            .SpalteSichtbar("Bewertung_Gutachterlich_DB") = False
            .SpalteSichtbar("Bewertung_Gutachterlich_Grid") = False

            .SpalteSichtbar("Bemerkung_DB") = False
            .SpalteSichtbar("Bemerkung_Grid") = False
            .SpalteSichtbar("Gutachterlich_Begruendung_DB") = False
            .SpalteSichtbar("Gutachterlich_Begruendung_Grid") = False
            .SpalteSichtbar("Einheit") = False
            .SpalteSichtbar("GUID_Beobachter") = False
            .SpalteSichtbar("GUID_Bewertung") = False
            .SpalteSichtbar("Anzahl_logs") = False
            .SpalteSichtbar("ID_RequiredGroup") = False
            .SpalteSichtbar("Flag_Veraltet") = False


            'Überschriften setzen
            .SpalteUeberschrift("Kriterium") = "Zusatzinformation / Merkmal"
            ' Visible columns get readable captions; the remaining visible columns keep the names
            ' from the data table.
            .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
            .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"
            .SpalteUeberschrift("Wert_Grid") = "Wert / Begründung"
            ' Icon columns get empty captions. Two of them show header images set above, and three
            ' get tooltip titles below.
            .SpalteUeberschrift("Img_Bundesland") = ""
            .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
            .SpalteUeberschrift("Img_Bemerkung") = ""
            .SpalteUeberschrift("Img_Status") = ""

            '
            'Kurzinfo
            '
            .SpalteKurzinfoUeberschrift("Img_Gutachterlich_Begruendung") = "Begründung für gutachterliche Bewertung"
            ' These titles are only tooltip headers; the columns' own captions stay empty.
            .SpalteKurzinfoUeberschrift("Img_Bemerkung") = "Bemerkung zum Merkmal"
            .SpalteKurzinfoUeberschrift("Img_Status") = "Status des Merkmals"

            '
            'Breiten
            '
            .SpalteBreiteFest("Img_Bundesland") = 40
            ' Every icon column is fixed at 40 pixels.
            .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
            .SpalteBreiteFest("Img_Bemerkung") = 40
            .SpalteBreiteFest("Img_Status") = 40

            ' Both rating text columns use the same fixed width from the constant.
            .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
            .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

            ' Only these two columns stretch, sharing the width left over after the fixed columns.
            .SpalteFuellgewicht("Kriterium") = cGewicht_Kriterium
            .SpalteFuellgewicht("Wert_Grid") = cGewicht_Wert

            ' Sorting is disabled on every visible column, so rows keep the order of the data
            ' table that the row styling walks.
            .SpalteSortierenErlaubt("Img_Bundesland") = False
            .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
            .SpalteSortierenErlaubt("Img_Bemerkung") = False
            .SpalteSortierenErlaubt("Img_Status") = False

            .SpalteSortierenErlaubt("Kriterium") = False
            .SpalteSortierenErlaubt("Bewertung_Text") = False
            .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False
            .SpalteSortierenErlaubt("Wert_Grid") = False

        End With

        ' Row colours depend on the newly bound rows, so styling runs after binding; it also
        ' refreshes the summary text.
        Call RefreshRowStyle()

        ' Cleared only after styling, so events raised while styling do not start another reload.
        _LoadingInProgress = False

    End Sub
    '#####################################################################################################

    Private Sub cboSelection_ValueChanged(Sender As Object) Handles cboSelection.ValueChanged
        ' Ignores value changes caused by RefreshData filling the combo; only a pick by the user
        ' reloads the list.
        If _LoadingInProgress Then Exit Sub

        Call RefreshList()
    End Sub
    '#####################################################################################################
    Private Sub RefreshRowStyle()
        '
        'Zeilenhintergründe setzen
        'Erst muss die Liste aller gefüllten KBS festgestellt werden
        '
        Dim ivErledigteKBS As List(Of Integer)
        Dim iRow As Integer
        Dim iZeile As Integer
        '
        'Alle auf leer zurücksetzen, sonst bleiben alte Werte erhalten
        '
        For iZeile = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            ' Passing Nothing instead of a list is the reset call, applied to every row before the
            ' real styling pass.
            Call _App.NetObjects.Functions.RefreshFFHRowStyle(_App, DataGrid_Bewertungen, iZeile, Nothing, True)
        Next iZeile
        '
        'Liste der bewerteten KBS
        '
        ivErledigteKBS = GetFilledIDKBS()
        '
        'Alle Zeilen mit KBS durchlaufen
        '
        For iRow = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            ' The second pass styles each row against the list of filled ID_KBS, so a row's look
            ' can depend on whether its criteria set has been filled.
            Call _App.NetObjects.Functions.RefreshFFHRowStyle(_App, DataGrid_Bewertungen, iRow, ivErledigteKBS, True)

        Next

        ' The summary is recomputed here, so every path that restyles rows also updates the header
        ' of grpBewertungen.
        Call RefreshStatusBar()

    End Sub
    '#############################################################################################################################################
    Private Function GetFilledIDKBS() As List(Of Integer)
        '
        'Liefert Liste mit den ID_KBS aller gefüllten KBS
        '
        Dim iID_KBS As Integer
        ' Gets the ID_KBS once for each filled row, so an ID appears more than once if several of
        ' its rows are filled.
        Dim lSortierung As New List(Of Integer)
        Dim iRow As Integer
        '
        'Alle Zeilen mit KBS durchlaufen und feststellen, ob die KBS gefüllt ist
        '
        For iRow = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            ' A null ID becomes 0, and the row is then skipped below.
            iID_KBS = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "ID_KBS"), 0)

            If iID_KBS = 0 Then
                '
                'kein KBS, also Zeile überspringen
                '
                Continue For
            End If
            '
            'Gefüllte KBS in die Liste aufnehmen
            '
            If _App.NetObjects.Functions.GetFFHRowStatusIsFilled(DataGrid_Bewertungen.Zeile(iRow).Row) Then lSortierung.Add(iID_KBS)
        Next iRow

        ' The list is empty when the grid has no rows or none are filled.
        Return lSortierung

    End Function
    '#########################################################

    Private Sub DataGrid_Bewertungen_SelectionChanged() Handles DataGrid_Bewertungen.SelectionChanged
        Dim iIndex As Integer

        ' With no selection, Nothing is passed so the info bar is cleared.
        If DataGrid_Bewertungen.AnzahlAusgewaehlt = 0 Then
            Call _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
            Exit Sub
        End If

        ' MultiSelect is off, so only the first selected index matters.
        iIndex = DataGrid_Bewertungen.AusgewaehlterZeilenindex(0)

        If iIndex < 0 Then
            Call _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
            Exit Sub
        End If

        ' The underlying DataRow is passed, so the info bar can also read columns hidden in the
        ' grid.
        Call _App.NetObjects.Functions.RefreshFFHInfoData(InfoBar, DataGrid_Bewertungen.Zeile(iIndex).Row)

    End Sub
    '#####################################################################################################
    Public Sub RefreshStatusBar()
        '
        'Zusammengefasst keine Bewertungen (doch Merkmale) / eine Bewertung (Durchschnitt 0,5; schlechteste Wert: 0)  / mehrere Bewertungen (Durchschnitt 0,9; schlechtester Wert: 7)
        '
        Dim iWert As Integer    'Pseudogesamtwert
        Dim iAnz_Criteria As Integer = 0    'Anzahl Kriterien in allen KBS
        Dim iAnz_Evaluated As Integer = 0   'Anzahl bewerteter KRiterien
        Dim iMinimum As Integer = 0         'Kleinster Wert aller FFH-Bewertungen
        Dim iMaximum As Integer = 0         'Schlechtester Wert aller FFH-Bewertungen
        Dim iSumme As Integer = 0           'Summe der Bewertungen
        Dim dAverage As Double              'Durchschnitt
        '
        'Gesamtstatistik ziehen
        '
        If IsMonitoringUG = False Then
            ' Other locations only show the row count, with singular and plural wording.
            Select Case DataGrid_Bewertungen.AnzahlZeilen
                Case 0
                    BewertungenStand = "keine Merkmale"
                Case 1
                    BewertungenStand = "1 Merkmal"
                Case Else
                    BewertungenStand = DataGrid_Bewertungen.AnzahlZeilen & " Merkmale"
            End Select
        Else
            ' An empty grid gets a fixed text and skips the loop below.
            If DataGrid_Bewertungen.AnzahlZeilen = 0 Then
                BewertungenStand = "keine Merkmale, keine Bewertungen"
                Exit Sub
            End If

            For iRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                '
                'Zeilen mit den Datentypen 6 bis 17 nicht in Betracht ziehen, sonst die nächste Zeile bitte
                '
                Select Case CInt(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "ID_DataType"), 0))
                    ' The range includes both ends. From the monitoring data type list this leaves
                    ' types 1 to 5 and 18 to 26 to be counted.
                    Case 6 To 17
                        'nächste Zeile
                        Continue For
                    Case Else
                        '
                        'weiter so
                        '
                End Select
                '
                'Kriterium zählen
                '
                iAnz_Criteria += 1

                ' The expert rating takes priority. A value below 1 falls back to Bewertung_Grid,
                ' and a value still 0 or below counts as unrated.
                iWert = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "Bewertung_Gutachterlich_Grid"), 0)

                If iWert < 1 Then iWert = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(iRow, "Bewertung_Grid"), 0)
                If iWert > 0 Then
                    iAnz_Evaluated += 1
                    iSumme += iWert
                    ' Higher numbers count as worse, so the maximum is reported as "Schlechtester
                    ' Wert".
                    If iWert > iMaximum Then iMaximum = iWert
                    ' 0 doubles as "not yet set", so the first rating always replaces the minimum.
                    If iWert < iMinimum Or iMinimum = 0 Then iMinimum = iWert
                End If
            Next iRow
            '
            'Errechnen
            '
            If iAnz_Evaluated > 0 Then dAverage = iSumme / iAnz_Evaluated
            '
            'Ausgabe
            '
            Select Case True
                ' For example, ratings 1, 2 and 3 on three of five counted rows average 6 / 3 =
                ' 2.0. That gives "5 Merkmale, 3 Bewertungen (Durchschnitt: 2; Schlechtester Wert:
                ' 3)".
                Case iAnz_Evaluated = 0
                    Me.BewertungenStand = iAnz_Criteria & " Merkmale, keine Bewertungen"
                Case iAnz_Evaluated = 1
                    ' The average comes from floating-point division and is rounded to one decimal
                    ' only for display.
                    Me.BewertungenStand = iAnz_Criteria & " Merkmale, 1 Bewertung (Durchschnitt: " & Math.Round(dAverage, 1) & "; Schlechtester Wert: " & iMaximum & ")"
                Case Else
                    Me.BewertungenStand = iAnz_Criteria & " Merkmale, " & iAnz_Evaluated & " Bewertungen (Durchschnitt: " & Math.Round(dAverage, 1) & "; Schlechtester Wert: " & iMaximum & ")"
            End Select
        End If
    End Sub
    '#####################################################################################################

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closing raises the Closing handler below, which saves the window state.
        Me.Close()
    End Sub
    '#####################################################################################################

    Private Sub frmShowFFHBewertungen_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Without an application there is nowhere to store the window state.
        If _App Is Nothing Then Exit Sub

        ' Saves under the same key that RestoreFormStatus reads in Init.
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

    End Sub
    '#####################################################################################################

    Private Sub cmdShowParameterInfos_Click()
        ' The toggle goes through the property so the new value is stored and the layout is
        ' refreshed.
        IsShowParameterInfos = Not IsShowParameterInfos

    End Sub
    '#####################################################################################################

    Private Sub frmShowFFHBewertungen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Row styling and the summary run once more when the form is first shown, after any data
        ' loaded before showing.
        Call RefreshRowStyle()

    End Sub
    '#####################################################################################################

#End Region


#Region "EigenschaftenDefaultInternal (Properties)"
    Private WriteOnly Property BewertungenStand As String
        Set(ByVal Value As String)
            ' Appending "" turns Nothing into an empty caption.
            grpBewertungen.Text = Value & ""
        End Set
    End Property
    '#############################################################################################################################################

#End Region

#Region "Methods Ribbon"
    '#############################################################################################################################################
    Private Sub CreateHeaderButtons()
        ' Stops a second button and a duplicate set of event handlers from being created.
        If Not cmdShowParameterInfos Is Nothing Then Exit Sub

        cmdShowParameterInfos = NeuerKopfknopf("Merkmalsinformationen anzeigen", True)

        ' Removes any other header buttons, so this toggle is the only one.
        grpAuswahl.CustomHeaderButtons.Clear()

        grpAuswahl.CustomHeaderButtons.Add(cmdShowParameterInfos)


        ' Click, check and uncheck all go to one handler, which filters by button and ignores
        ' changes made by KnopfSetzen.
        AddHandler grpAuswahl.CustomButtonClick, AddressOf HeaderButton_Click
        AddHandler grpAuswahl.CustomButtonChecked, AddressOf HeaderButton_Click
        AddHandler grpAuswahl.CustomButtonUnchecked, AddressOf HeaderButton_Click

    End Sub
    '#############################################################################################################################################
    Private Function NeuerKopfknopf(
        sToolTip As String,
        bUmschalter As Boolean) As GroupBoxButton

        Dim newButton As New GroupBoxButton

        With newButton
            ' The caption is stored but hidden (UseCaption False); only the image shows, and the
            ' text appears as the tooltip.
            .Caption = sToolTip
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True

            ' Check style lets the button show the on/off state that KnopfSetzen sets.
            If bUmschalter Then
                .Style = ButtonStyle.CheckButton
            End If
        End With

        Return newButton

    End Function
    '#############################################################################################################################################
    Private Sub HeaderButton_Click(sender As Object,
                                   e As BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub
        ' Events raised while KnopfSetzen changes Checked are ignored, so setting the state from
        ' code does not toggle the setting again.
        If _SetztKnopfSelbst Then Exit Sub

        ' Compared by reference with the button stored in the field.
        If e.Button Is cmdShowParameterInfos Then
            Call cmdShowParameterInfos_Click()
        End If


    End Sub
#End Region


#Region "Panel-Steuerung"
    '#############################################################################################################################################
    Private Function PanelSichtbar(oSplitter As DevExpress.XtraEditors.SplitContainerControl,
                                       iPanel As Integer) As Boolean
        ' A missing splitter counts as not visible.
        If oSplitter Is Nothing Then Return False

        ' Any value other than Panel1 is treated as Panel2. A panel counts as visible unless the
        ' splitter shows only the other one.
        If iPanel = SplitFixedPanel.Panel1 Then

            Return Not oSplitter.PanelVisibility = SplitPanelVisibility.Panel2

        Else

            Return Not oSplitter.PanelVisibility = SplitPanelVisibility.Panel1

        End If

    End Function
    '#############################################################################################################################################
    Private Sub PanelSichtbarSetzen(oSplitter As DevExpress.XtraEditors.SplitContainerControl,
                                        iPanel As Integer,
                                        bSichtbar As Boolean)
        Dim v As SplitPanelVisibility

        ' A missing splitter is ignored.
        If oSplitter Is Nothing Then Exit Sub

        ' Showing always means both panels. Hiding one panel means showing only the other; for
        ' example, hiding Panel2 sets the visibility to Panel1.
        If bSichtbar Then
            v = SplitPanelVisibility.Both
        Else
            If iPanel = SplitFixedPanel.Panel1 Then
                v = SplitPanelVisibility.Panel2
            Else
                v = SplitPanelVisibility.Panel1
            End If
        End If

        ' Nothing is assigned when the splitter is already in the target state.
        If oSplitter.PanelVisibility = v Then Exit Sub

        oSplitter.PanelVisibility = v

    End Sub
    '#############################################################################################################################################
#End Region

#Region "Symbole Ribbon"
    '#############################################################################################################################################
    Private Sub SetzeKopfsymbole()
        ' Needs _App as the image source and the button created in the constructor.
        If _App Is Nothing Then Exit Sub
        If cmdShowParameterInfos Is Nothing Then Exit Sub

        '
        'Kopfknöpfe
        '
        cmdShowParameterInfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eiMonochrome_info)

    End Sub
    '#############################################################################################################################################
    '
    'Verhindert Mehrfachaufruf bei der Prozedur KnopfSetzen wegen dort hinterlegtem Klickereignis
    '
    Private _SetztKnopfSelbst As Boolean = False
    '#############################################################################################################################################
    Private Sub KnopfSetzen(oKnopf As GroupBoxButton,
                            bChecked As Boolean)
        ' An unchanged state returns early, so no check events are raised.
        If oKnopf Is Nothing Then Exit Sub
        If oKnopf.Checked = bChecked Then Exit Sub

        Try
            ' Try/Finally makes sure the flag is reset even if a handler raised by the Checked
            ' change throws.
            _SetztKnopfSelbst = True
            oKnopf.Checked = bChecked
        Finally
            _SetztKnopfSelbst = False
        End Try


    End Sub
    '#############################################################################################################################################
#End Region


End Class
End Namespace
