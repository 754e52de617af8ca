' Hosts a Zusatzmodule list beside an optional Daten_Details pane, the two sitting in the two
' panels of SplitterMain. Most properties and methods forward to Zusatzmodule, and most of its
' events are raised again to the container. Events asking to add, copy or edit an observation open
' a shared frmEditZusatzBeobachtung, which is prepared from Zusatzmodule state, and the list
' reloads when the dialog returns OK; place editing, place search, map display and Aufnahme search
' open their own dialogs. The Zusatzfelder flag and the splitter position are stored through
' Registry settings under cRegistryName. Setting Application runs InitControl and so
' RefreshDesign, which creates the details pane when the flag is on. After a selection change a
' short timer delays loading the selected record into the pane, so a quick run of changes loads
' only once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports System.Data.OleDb
Imports NetTopologySuite.Geometries
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components

Public Class ctlZusatzmodule

#Region "Konstanten"
    ''' <summary>
    ''' Registry key for the IsShowZusatzfelder and SplitterDistance settings, also passed as
    ''' ParentRegistryName to the place search form.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlZusatzmodule"
#End Region

#Region "Membervariablen"
    ''' <summary>
    ''' Created on first use by EditBeobachtung; the edit handler disposes it after each dialog,
    ''' while add and copy keep it for reuse until InitControl or Dispose clears the reference.
    ''' </summary>
    Private _EditBeobachtung As frmEditZusatzBeobachtung = Nothing
    ''' <summary>
    ''' False while InitControl runs, so that SplitterMoved events raised when RefreshDesign sets
    ''' SplitterDistance are not written back to the registry.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Cached reference to the form shared through Application.Objects; it may already have been
    ''' registered by another user of that object store.
    ''' </summary>
    Private _frmSearchOrte As UserControls.frmSearchOrte = Nothing
    ''' <summary>
    ''' Result of the last Aufnahme search, kept so that the next search and Dispose can dispose the
    ''' previous table.
    ''' </summary>
    Private _SearchDataTable As DataTable = Nothing
#End Region

#Region "Events"
    ''' <summary>
    ''' Cancel is ByRef, so a container handler can set it and the value flows back to Zusatzmodule
    ''' through Zusatzmodule_Navigating.
    ''' </summary>
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event ShowDatensatz(GUID_Daten As String)
    Public Event AddInTypeChanged()
    Public Event SelectionChanged()
    Public Event ShowWaitBar(InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
#End Region

#Region "Eigenschaften"
    Public Property DetailModus As UserControls.Zusatzmodule.eDetailModus
        Get
            Return Zusatzmodule.DetailModus
        End Get
        Set(value As UserControls.Zusatzmodule.eDetailModus)
            Zusatzmodule.DetailModus = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt Eigenschaftenansicht umschalten</summary>
    Public Property IsShowAdditionalFields As Boolean
        Get
            ' Each IsShow property here reads False and ignores writes until RefreshDesign has
            ' created _Daten_Details, which needs IsShowZusatzfelder to be on.
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt Kartenansicht umschalten</summary>
    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowMap
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt Mediendateien umschalten</summary>
    Public Property IsShowFiles As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowFiles
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt Korrekturelemente umschalten</summary>
    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt Details umschalten</summary>
    Public Property IsShowDetails As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowDetails
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    ''' <summary>Zugriff auf das Eigenschaftsblatt geographische Elemente umschalten</summary>
    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    ''' <summary>Flag, ob die Eigenschaftsansicht zu sehen sein soll</summary>
    Public Property IsShowZusatzfelder() As Boolean
        Get
            If Application Is Nothing Then Return False
            ' The setter stores "1" or "0", and the default 0 means the pane stays hidden when
            ' nothing has been saved yet.
            Return Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0)
        End Get
        Set(value As Boolean)
            ' Saved before RefreshDesign, because RefreshDesign reads this property back to decide
            ' whether to create and show the details pane.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))

            RefreshDesign()

            If _Daten_Details Is Nothing Then Exit Property
            If value = True Then
                ' While the pane was hidden the selection timer did not start, so the pane may
                ' still show an older record; it reloads only when its GUID differs from the
                ' current selection.
                If clsGlobalFunctions.GUID_Equal(Zusatzmodule.GUID_Daten_Selected, _Daten_Details.GUID_Daten) = False Then
                    If _Daten_Details.LoadBeobachtung(Zusatzmodule.GUID_Daten_Selected, True) = True Then
                        _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
                    End If
                End If
            End If
        End Set
    End Property

    Private ReadOnly Property Map As UserControls.clsMap
        Get
            ' Created once per Application and stored under eObjects.Map, so every caller shares
            ' one map; Result_RasterValueLength is set only when it is created.
            If Application.Objects.Exists(clsApplication_Objects.eObjects.Map) = False Then
                Dim MapObject As New UserControls.clsMap
                With MapObject
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                Application.Objects.AddObject(clsApplication_Objects.eObjects.Map, CType(MapObject, Object))
            End If
            Return Application.Objects.GetObject(clsApplication_Objects.eObjects.Map)
        End Get
    End Property

    ''' <summary>Suchform für Orte</summary>
    Private ReadOnly Property SearchOrte As UserControls.frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim frmOrte As New UserControls.frmSearchOrte(Me.Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, CType(frmOrte, Object))
                End If
                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If
            ' These settings are applied again on every access, because the shared form may have
            ' been left configured differently by another user.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False
                .ParentRegistryName = cRegistryName
                ' Only the Case Else branch is active, so every AddInType gets the same place-type
                ' settings.
                Select Case Me.Zusatzmodule.AddInType
                    ' set aside: eAddInType has no MatrixFrequenz (the branch below with it): Case clsEnums.eAddInType.MatrixFrequenz
                        ' .Include_ID_Ortstypen_Set(0)
                        ' .Filter_ID_Ortstypen_Set(3)
                        ' .Filter_Ortstyp_Enabled = True
                        ' .Filter_ID_Ortstyp = 3
                    ' set aside: eAddInType has no Mauserasterkartierung (the branch below with it): Case clsEnums.eAddInType.Mauserasterkartierung
                        ' .Include_ID_Ortstypen_Set(0)
                        ' .Filter_ID_Ortstypen_Set(8)
                        ' .Filter_Ortstyp_Enabled = True
                        ' .Filter_ID_Ortstyp = 8
                    Case Else
                        .Include_ID_Ortstypen_Set(0)
                        .Filter_ID_Ortstypen_Set(0)
                        .Filter_Ortstyp_Enabled = True
                End Select
            End With
            Return _frmSearchOrte
        End Get
    End Property

    ''' <summary>Unterform für die Bearbeitung bzw Anzeige einer Beobachtung</summary>
    Private ReadOnly Property EditBeobachtung As frmEditZusatzBeobachtung
        Get
            If _EditBeobachtung Is Nothing Then
                ' Application comes from Zusatzmodule, so Application must be set before the first
                ' add, copy or edit.
                _EditBeobachtung = New frmEditZusatzBeobachtung()
                _EditBeobachtung.Application = Me.Zusatzmodule.Application
            End If
            Return _EditBeobachtung
        End Get
    End Property

    ''' <summary>Flag, ob die Beobachtungsdaten bearbeitbar sind</summary>
    Public Property IsWriteProtected() As Boolean
        Get
            Return Zusatzmodule.IsWriteProtected
        End Get
        Set(value As Boolean)
            Zusatzmodule.IsWriteProtected = value
            ' Also forwarded to the details pane when it exists.
            If Not _Daten_Details Is Nothing Then _Daten_Details.IsWriteProtected = value
        End Set
    End Property

    ''' <summary>Globales Application-Objekt setzen</summary>
    Public Property Application() As clsApplication
        Get
            Return Zusatzmodule.Application
        End Get
        Set(value As clsApplication)
            ' Setting Application also reinitialises the control: RefreshDesign runs and both
            ' edit-form references are dropped, so later forms are built for the new Application.
            Zusatzmodule.Application = value
            InitControl()
        End Set
    End Property

    ''' <summary>Bezeichnung der verwendeten Zusatzmodulart</summary>
    Public ReadOnly Property AddInTypeText As String
        Get
            ' Display text comes from the enum's description through GetEnumDescription.
            Return clsEnums.GetEnumDescription(AddInType)
        End Get
    End Property

    ''' <summary>Kann eine Aufnahme angelegt werden?</summary>
    Public ReadOnly Property CanAddAufnahme As Boolean
        Get
            Return Zusatzmodule.CanAddAufnahme
        End Get
    End Property

    ''' <summary>Kann eine Beobachtung angelegt werden?</summary>
    Public ReadOnly Property CanAddBeobachtung As Boolean
        Get
            Return Zusatzmodule.CanAddBeobachtung
        End Get
    End Property

    ''' <summary>verwendete Zusatztabelle</summary>
    Public Property AddInType() As clsEnums.eAddInType
        Get
            Return Zusatzmodule.AddInType
        End Get
        Set(value As clsEnums.eAddInType)
            Zusatzmodule.AddInType = value
        End Set
    End Property

    ''' <summary>GUID des Ortes, für das die Beobachtungen angezeigt werden sollen</summary>
    Public Property GUID_Ort As String
        Get
            Return Zusatzmodule.GUID_Ort
        End Get
        Set(ByVal value As String)
            Zusatzmodule.GUID_Ort = value
        End Set
    End Property

    ''' <summary>GUID der Aufnahme, für das die Beobachtungen angezeigt werden sollen</summary>
    Public Property GUID_Aufnahme As String
        Get
            Return Zusatzmodule.GUID_Aufnahme
        End Get
        Set(value As String)
            Zusatzmodule.GUID_Aufnahme = value
        End Set
    End Property
#End Region

#Region "Methoden"
    ''' <summary>Setzt die Spaltenbreite auf Inhaltsbreite. MaxColumnWidth gibt die prozentuale Breite einer Spalte am Gesamtgrid bezogen an</summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
        Zusatzmodule.SetColumnWidthsResizeToFit(MaxColumnWidth, OnlyVisibleRows)
    End Sub

    ''' <summary>Auswahl der anzuzeigenden Spalten einblenden</summary>
    Public Sub ShowColumnSelector()
        Zusatzmodule.ShowColumnSelector()
    End Sub

    ''' <summary>Eine neue Aufnahme anlegen</summary>
    Public Sub AddAufnahme()
        Zusatzmodule.AddAufnahme()
    End Sub

    ''' <summary>versucht eine Beobachtung anhand des Index zu laden</summary>
    Public Function LoadBeobachtung(GUID_Daten As String) As Boolean
        Return Zusatzmodule.LoadBeobachtung(GUID_Daten)
    End Function

    ''' <summary>Zeiger auf die nächste bzw vorherige Beobachtung setzen</summary>
    Public Sub Navigate(Direction As clsEnums.eNavigation)
        Zusatzmodule.Navigate(Direction)
    End Sub

    ''' <summary>Zugriff auf die öffentliche Dispose-Methode des Zusatzmodules</summary>
    Public Overloads Sub Dispose()
        ' Child forms and the search table are released first, then Zusatzmodule, then the base
        ' control. Because this method hides the base Dispose instead of overriding it, it runs
        ' only when it is called on a variable typed as ctlZusatzmodule.
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing

        _EditOrt?.Dispose()
        _EditOrt = Nothing

        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing

        Zusatzmodule.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>Zugriff auf die AdditionalFields_Store-Methode der Details</summary>
    Public Function AdditionalFields_Store() As Boolean
        ' Returns True when no pane exists, so callers find nothing to store and treat the call as
        ' a success.
        If _Daten_Details Is Nothing Then Return True
        Return _Daten_Details.AdditionalFields_Store(True, "")
    End Function

    ''' <summary>Versucht, Änderungen an der Aufnahme an sich zu speichern</summary>
    Public Function Aufnahme_Store(Optional ByRef ErrorMsg As String = "") As Boolean
        ' ErrorMsg is ByRef and receives whatever message Zusatzmodule.Aufnahme_Store sets.
        Return Zusatzmodule.Aufnahme_Store(False, ErrorMsg, False)
    End Function

    ''' <summary>Initialisiert das Formular</summary>
    Private Sub InitControl()
        _IsInit = False
        RefreshDesign()
        ' Dropping both form references makes the next use build fresh forms.
        _EditBeobachtung = Nothing
        _EditOrt = Nothing
        _IsInit = True
    End Sub

    ''' <summary>
    ''' Opens the editor for a new record: GUID_Daten is empty, write protection is off, and the
    ''' origin, collection, determiner, Aufnahme (as GUID_Group) and init string come from the event
    ''' arguments. The list reloads only on OK.
    ''' </summary>
    Private Sub Zusatzmodule_AddBeobachtung(ID_Kategorie As clsEnums.eKategorie, ID_AddIn As clsEnums.eAddInType, Init_Data_String As String, IsNegativNachweis As Boolean, GUID_Aufnahme As String, GUID_Herkunft As String, GUID_Sammlung As String, GUID_Bestimmer As String, IsNichtKartiert As Boolean) Handles Zusatzmodule.AddBeobachtung
        Zusatzmodule.SetWaitCursor(True)
        With EditBeobachtung
            .AddInType = ID_AddIn
            .ID_Kategorie = ID_Kategorie
            .Filter_ID_Gruppe = Zusatzmodule.ID_Gruppe
            ' The species filter is chosen per AddIn type from Zusatzmodule.ID_Arten.
            .Filter_ID_Art = Zusatzmodule.ID_Arten(ID_AddIn)
            .IsNegativNachweis = IsNegativNachweis
            .IsNichtKartiert = IsNichtKartiert
            .IsWriteProtected = False
            .VisibleFields = Zusatzmodule.VisibleColumns
            .GUID_Daten = ""
            .GUID_Ort = Zusatzmodule.GUID_Ort
            .GUID_Herkunft = GUID_Herkunft
            .GUID_Sammlung = GUID_Sammlung
            .GUID_Bestimmer = GUID_Bestimmer
            .GUID_Group = GUID_Aufnahme
            .Init_Data_String = Init_Data_String
            ' Called after every property has been set, so the form builds itself from the
            ' complete state.
            .RefreshForm()
        End With

        If EditBeobachtung.ShowDialog() = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If
        Zusatzmodule.SetWaitCursor(False)
    End Sub

    Private Sub Zusatzmodule_AddInTypeChanged() Handles Zusatzmodule.AddInTypeChanged
        RaiseEvent AddInTypeChanged()
    End Sub

    ''' <summary>
    ''' Opens the editor on the source record with CopyData set. Properties not set here, such as
    ''' IsNegativNachweis, IsNichtKartiert and Init_Data_String, keep the values left from the
    ''' previous use of the cached form.
    ''' </summary>
    Private Sub Zusatzmodule_CopyBeobachtung(GUID_Daten As String, ID_Kategorie As clsEnums.eKategorie, ID_AddInType As clsEnums.eAddInType, GUID_Aufnahme As String, GUID_Herkunft As String, GUID_Sammlung As String, GUID_Bestimmer As String) Handles Zusatzmodule.CopyBeobachtung
        Zusatzmodule.SetWaitCursor(True)
        With EditBeobachtung
            .AddInType = ID_AddInType
            .ID_Kategorie = ID_Kategorie
            .Filter_ID_Gruppe = Zusatzmodule.ID_Gruppe
            .Filter_ID_Art = Zusatzmodule.ID_Arten(ID_AddInType)
            .IsWriteProtected = False
            .VisibleFields = Zusatzmodule.VisibleColumns
            .GUID_Daten = GUID_Daten
            .CopyData = True
            .GUID_Ort = Zusatzmodule.GUID_Ort
            .GUID_Herkunft = GUID_Herkunft
            .GUID_Sammlung = GUID_Sammlung
            .GUID_Bestimmer = GUID_Bestimmer
            .GUID_Group = GUID_Aufnahme
            .RefreshForm()
        End With
        If EditBeobachtung.ShowDialog() = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If
        Zusatzmodule.SetWaitCursor(False)
    End Sub

    Private Sub Zusatzmodule_EditBeobachtung(GUID_Daten As String, CanEdit As Boolean, ID_Kategorie As clsEnums.eKategorie, ID_AddInType As clsEnums.eAddInType) Handles Zusatzmodule.EditBeobachtung
        Zusatzmodule.SetWaitCursor(True)
        With EditBeobachtung
            .AddInType = ID_AddInType
            .ID_Kategorie = ID_Kategorie
            .Filter_ID_Gruppe = Zusatzmodule.ID_Gruppe
            .Filter_ID_Art = Zusatzmodule.ID_Arten(ID_AddInType)
            ' Write protection is the inverse of CanEdit.
            .IsWriteProtected = Not CanEdit
            .VisibleFields = Zusatzmodule.VisibleColumns
            .GUID_Daten = GUID_Daten
            ' Reset explicitly, because the cached form may last have been used for a copy.
            .CopyData = False
            .GUID_Ort = Zusatzmodule.GUID_Ort
            .RefreshForm()
        End With
        If EditBeobachtung.ShowDialog() = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If
        Zusatzmodule.SetWaitCursor(False)
        ' The edit form is disposed after every edit, so the next add, copy or edit builds a new
        ' one.
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
    End Sub

    ''' <summary>Editierung von Ortsdaten starten</summary>
    Public Sub EditOrt(Optional ByVal GUID_Ort As String = "")
        ' A loaded Ort is needed even when a GUID is passed in.
        If Zusatzmodule.Ort Is Nothing Then Exit Sub

        ' The place editor is kept between calls and released only by InitControl or Dispose.
        If _EditOrt Is Nothing Then _EditOrt = New frmEditOrt(Application)
        With _EditOrt
            ' An empty GUID edits the current place object; otherwise the form loads the place by
            ' GUID. On OK, Zusatzmodule reloads its place data.
            If clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then
                .Ort = Zusatzmodule.Ort
            Else
                .GUID_Ort = GUID_Ort
            End If
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Zusatzmodule.ReloadData_Ort()
            End If
        End With
    End Sub

    ''' <summary>Zugriff auf die Designroutine</summary>
    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub
        _Daten_Details.RefreshDesign()
    End Sub

    ''' <summary>Zugriff auf die Designroutine</summary>
    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub
        _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

    Private Sub Zusatzmodule_Navigating(ByRef Cancel As Boolean) Handles Zusatzmodule.Navigating
        RaiseEvent Navigating(Cancel)
    End Sub

    ''' <summary>
    ''' Lists every Aufnahme of the current AddInType with species, collector, place and date in a
    ''' list search, and on a selection moves the control to that Aufnahme.
    ''' </summary>
    Private Sub Zusatzmodule_SearchAufnahme() Handles Zusatzmodule.SearchAufnahme
        Dim sSQL = New StringBuilder
        Dim con As String = "", conclose As String = ""
        Dim frmSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

        ' For Access, FROM opens three parentheses and each join after the first closes one,
        ' giving FROM (((tblAufnahme JOIN tblGeometrie ...) JOIN tblDaten ...) JOIN tblBeobachter
        ' ...) JOIN tblArten ..., the nesting Access needs for several joins; other DBMS get no
        ' parentheses.
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                con = "((("
                conclose = ")"
        End Select

        sSQL.Append("SELECT tblAufnahme.GUID_Aufnahme AS GUID_Aufnahme, " &
                    "tblAufnahme.Datum AS Datum, " &
                    "tblDaten.Monat AS Monat, " &
                    "tblDaten.Jahr AS Jahr, " &
                    "tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, " &
                    "tblBeobachter.Beobachter AS Sammler, " &
                    "tblArten.Art_deutsch AS Art_deutsch, " &
                    "tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, " &
                    "tblAufnahme.Bemerkung AS Bemerkung ")

        sSQL.Append("FROM " & con & "tblAufnahme ")
        sSQL.Append("LEFT OUTER JOIN tblGeometrie ON tblAufnahme.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' tblDaten is joined on GUID_Group, so an Aufnahme with several Daten rows appears once
        ' per row.
        sSQL.Append(conclose & "LEFT OUTER JOIN tblDaten ON tblAufnahme.GUID_Aufnahme = tblDaten.GUID_Group ")
        sSQL.Append(conclose & "LEFT OUTER JOIN tblBeobachter ON tblAufnahme.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
        sSQL.Append(conclose & "LEFT OUTER JOIN tblArten ON tblAufnahme.ID_Art = tblArten.ID_Art ")

        ' The numeric value of AddInType is the filter on ID_Aufnahmetyp.
        sSQL.Append("WHERE tblAufnahme.ID_Aufnahmetyp = " & CInt(Zusatzmodule.AddInType))
        If Application.Database.OLEDBConnection IsNot Nothing Then
            ' The DBMS is read from the open connection itself; for Access every LEFT OUTER JOIN
            ' becomes LEFT JOIN.
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sSQL = sSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If

        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing

        ' Only the first table of the returned dataset is used.
        _SearchDataTable = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        ' Where Datum parses as a date, Monat and Jahr from tblDaten are replaced with its parts,
        ' so a Datum in June gives Monat 6; rows without a valid Datum keep the tblDaten values.
        For Each r As DataRow In _SearchDataTable.Rows
            If IsDate(clsGlobalFunctions.NZ(r("Datum"), "")) = True Then
                r("Monat") = CDate(clsGlobalFunctions.NZ(r("Datum"), "")).Month
                r("Jahr") = CDate(clsGlobalFunctions.NZ(r("Datum"), "")).Year
            End If
        Next

        frmSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Application.NetObjects.Functions.SetStyle_ListSearch(frmSearch, Application)
        With frmSearch
            ' The GUID and Datum columns are left out of the text search, though Datum stays
            ' visible.
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("GUID_Aufnahme")
            .ExcludeSearchColumns.Add("Datum")
            .Datatable = _SearchDataTable
            .IndexColumn = "GUID_Aufnahme"
            .HeaderTitle = "Aufnahme suchen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Art_Deutsch")
            .VisibleColumns.Add("Art_Wissenschaftlich")
            .VisibleColumns.Add("Sammler")
            .VisibleColumns.Add("Ortsbezeichnung")
            .VisibleColumns.Add("Datum")
            .VisibleColumns.Add("Monat")
            .VisibleColumns.Add("Jahr")
            .ColumnCaptions.Add("Art_deutsch", "Artbezeichnung (deutsch)")
            .ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
            .ColumnWidths.Add("Monat", 50)
            .ColumnWidths.Add("Jahr", 75)
            .ColumnWidths.Add("Datum", 120)
            .MultiSelect = False
        End With
        ' The Finally disposes the form on every path, including the early exit when nothing was
        ' selected.
        Try
            If frmSearch.ShowDialog() = DialogResult.OK Then
                If frmSearch.SelectedValues.Count = 0 Then Exit Sub
                ' Goes through the GUID_Aufnahme property, which forwards the value to
                ' Zusatzmodule.
                Me.GUID_Aufnahme = frmSearch.SelectedValue.ToString
            End If
        Finally
            frmSearch.Dispose()
        End Try
    End Sub

    Public Sub SearchOrt()
        Dim GUID_Ort As String = ""

        ' Without a connection the search form is not opened at all.
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        With SearchOrte
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A place is taken only when exactly one row is selected; with Cancel or any other
                ' count GUID_Ort stays empty and the current place is kept.
                If .Selected_GUIDs_Ort.Count = 1 Then GUID_Ort = .Selected_GUIDs_Ort.Item(0).ToString
            End If
        End With

        If GUID_Ort.Trim <> "" Then Zusatzmodule.GUID_Ort = GUID_Ort
    End Sub

    Public Sub RefreshEnabled()
        Zusatzmodule.RefreshEnabled()
    End Sub

    Private Sub Zusatzmodule_SearchOrt() Handles Zusatzmodule.SearchOrt
        SearchOrt()
    End Sub

    Private Sub Zusatzmodule_ShowDatensatz(GUID_Daten As String) Handles Zusatzmodule.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    Private Sub Zusatzmodule_ShowInMap(GUID_Ort As String) Handles Zusatzmodule.ShowInMap
        ShowInMap(GUID_Ort)
    End Sub

    ''' <summary>Anpassung des Layouts auslösen</summary>
    Public Sub RefreshDesign()
        ' True only when this call created the pane, so that CloseWaitBar is raised only after a
        ' matching ShowWaitBar.
        Dim IsAdditionalFieldRefreshed As Boolean

        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing Then
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                IsAdditionalFieldRefreshed = True
                ' The pane is created once and docked into Panel2; later calls only collapse or
                ' show Panel2, and the pane is never removed.
                _Daten_Details = New UserControls.DevEx.Daten_Details
                _Daten_Details.RegistryType = "Erweiterungen"
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
                _Daten_Details.RefreshDesign()
            End If
            SplitterMain.Panel2Collapsed = False
        Else
            SplitterMain.Panel2Collapsed = True
        End If

        ' The stored value is the width of the right pane measured from the right edge: with Width
        ' 1000 and the default 350, SplitterDistance becomes 650. SplitterMain_SplitterMoved
        ' stores the same difference.
        SplitterMain.SplitterDistance = SplitterMain.Width - Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)
        Zusatzmodule.RefreshDesign()

        If IsAdditionalFieldRefreshed Then RaiseEvent CloseWaitBar()
    End Sub

    Public Sub ShowInMap(Optional GUID_Ort As String = "")
        Dim g As Geometry = Nothing
        Dim F As Coordinate = Nothing

        ' DoEvents lets the wait cursor paint before the map work starts.
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        With Map
            .AllowEdit = False
            .MapControlModus = UserControls.clsMap.eMapControlModus.Fundpunktanzeige
            ' All four geometry layers of the shared map are cleared so that shapes from an
            ' earlier call do not remain.
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Points)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.UserGeometries)

            ' This branch reads Zusatzmodule.Ort directly, so it expects a loaded place.
            If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                ' A point is drawn when either coordinate is non-zero, so (0, 0) counts as no
                ' point; 4326 is the EPSG code for WGS84.
                If Zusatzmodule.Ort.xWGS84 <> 0 Or Zusatzmodule.Ort.yWGS84 <> 0 Then
                    .SetFundpunkt(Zusatzmodule.Ort.xWGS84, Zusatzmodule.Ort.yWGS84, 4326)
                End If
                If Zusatzmodule.Ort.Geometry IsNot Nothing Then
                    .AddGeometrie(Zusatzmodule.Ort.Geometry, 30, True, False)
                End If
            Else
                F = Application.NetObjects.Functions.GetFundpunktFromGUID_Ort(Application, GUID_Ort)
                g = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)
                If F.X <> 0 Or F.Y <> 0 Then .SetFundpunkt(F.X, F.Y, 4326)
                If g IsNot Nothing Then .AddGeometrie(g, 30, True, False)
            End If
            ' Modal, owned by the main window; the cursor is reset only after the map closes.
            .ShowDialog(Application.System.MainWindow)
        End With

        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Zugriff auf die Druckbereichseinrichtung</summary>
    Public Sub SetDruckbereich()
        Zusatzmodule.SetDruckbereich()
    End Sub

    Private Sub Zusatzmodule_EditOrt(GUID_Ort As String) Handles Zusatzmodule.EditOrt
        EditOrt(GUID_Ort)
    End Sub

    Private Sub Zusatzmodule_SelectionChanged() Handles Zusatzmodule.SelectionChanged
        RaiseEvent SelectionChanged()
        ' The pane is updated only while it is shown; every selection change restarts the timer,
        ' so only the last selection within the interval is loaded.
        If IsShowZusatzfelder Then
            With _Timer
                .Stop()
                .Enabled = False
                .Interval = 1000
                ' The interval that takes effect is 300 ms.
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub

#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Declared WithEvents so that the handlers below can attach with Handles.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    Private WithEvents _Timer As New System.Windows.Forms.Timer
    Private WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing
#End Region

#Region "Ereignisse"
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Enabled = False
            ' Stopped first so that each restart leads to exactly one load.
            .Stop()
        End With
        ' When the pane is Nothing, ?. yields Nothing, which If treats as False, so RefreshGrid is
        ' skipped.
        If _Daten_Details?.LoadBeobachtung(Zusatzmodule.GUID_Daten_Selected, True) Then
            _Daten_Details?.RefreshGrid(True, True, True, True, True, True, True)
        End If
    End Sub

    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsInit = True Then
            ' Saves the right pane width rather than SplitterDistance, matching how RefreshDesign
            ' reads the value back.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.Width - SplitterMain.SplitterDistance)
        End If
    End Sub

    Private Sub ctlZusatzmodule_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        Select Case Me.Dock
            ' The pane redoes its layout only when this control becomes fill-docked and the pane
            ' exists.
            Case DockStyle.Fill
                If _Daten_Details Is Nothing Then
                    Exit Sub
                End If
                _Daten_Details.RefreshDesign()
        End Select
    End Sub

    Private Sub Daten_Details_SplitterMoved() Handles _Daten_Details.SplitterMoved
        RaiseEvent SplitterMoved()
    End Sub

    Private Sub Daten_Details_IsShowPropertiesChanged() Handles _Daten_Details.IsShowPropertiesChanged
        RaiseEvent IsShowPropertiesChanged()
    End Sub

    Private Sub _Daten_Details_VisibleFieldsChanged() Handles _Daten_Details.VisibleFieldsChanged
        RaiseEvent VisibleFieldsChanged()
    End Sub

    Public Sub RefreshList(ReloadDataset As Boolean)
        ' ReloadDataset is passed through unchanged to Zusatzmodule.RefreshList.
        Zusatzmodule.RefreshList(ReloadDataset)
    End Sub
#End Region

End Class
