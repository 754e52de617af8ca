' Hosts a list control of add-in records (Zusatzmodule) and an optional detail panel
' (Daten_Details) in a splitter. Most properties, methods and events are forwarded to the list,
' and the list's add, copy, edit, search and map requests are turned into dialogs. RefreshDesign
' creates the detail panel the first time the additional-fields setting is on and places it in the
' splitter's second panel. From then on, a 300 ms timer loads the selected record into it after
' each selection change. The Application setter has to run before other members, because it calls
' InitControl and RefreshDesign, which read registry settings through Application.
Namespace DevEx
Public Class ctlZusatzmodule

#Region "Fields"

    ''' <summary>
    ''' Registry form key under which this control stores IsShowZusatzfelder and SplitterDistance.
    ''' It is also handed to the place-search form as its parent registry name.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlZusatzmodule"

    ''' <summary>
    ''' Observation editor built on demand by the EditBeobachtung property. The add, copy and edit
    ''' handlers dispose it and clear this field after their dialog closes, so each dialog gets a
    ''' newly built form.
    ''' </summary>
    Private _EditBeobachtung As frmEditZusatzBeobachtung = Nothing
    ''' <summary>
    ''' Kept False while InitControl runs RefreshDesign, so the splitter handlers neither save the
    ''' splitter position nor toggle IsShowZusatzfelder while the layout is being applied.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Place-search form taken from the application object store and kept for reuse. SearchOrte
    ''' reapplies its filter options on every access.
    ''' </summary>
    Private _frmSearchOrte As UserControls.DevEx.frmSearchOrte = Nothing
    ''' <summary>
    ''' Result table of the last recording search, held so it can be disposed before the next query
    ''' and in Dispose.
    ''' </summary>
    Private _SearchDataTable As DataTable = Nothing

    ''' <summary>
    ''' Cancel is ByRef, so a handler of this control's event can set it to True; the value goes
    ''' straight through from the list's own Navigating event.
    ''' </summary>
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event ShowDatensatz(ByVal GUID_Daten As String)
    Public Event AddInTypeChanged()
    Public Event SelectionChanged()
    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event IsShowZusatzfelderChanged()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()

    ''' <summary>
    ''' Place editor created on the first EditOrt call and kept between calls, unlike the
    ''' observation editor.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Debounce timer: each selection change restarts it, and only its tick loads the selected
    ''' record into the detail panel.
    ''' </summary>
    Private WithEvents _Timer As New Timer
    ''' <summary>
    ''' Stays Nothing until RefreshDesign runs with IsShowZusatzfelder on.
    ''' </summary>
    Private WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing

#End Region 'Fields

#Region "Properties"

    Public Property DetailModus As UserControls.DevEx.Zusatzmodule.eDetailModus
        Get
            Return Zusatzmodule.DetailModus
        End Get
        Set(ByVal value As UserControls.DevEx.Zusatzmodule.eDetailModus)
            Zusatzmodule.DetailModus = value
        End Set
    End Property

    ''' <summary>
    ''' This and the other IsShow* properties forward to the detail panel. Getters return False and
    ''' setters do nothing while the panel does not exist, so a value set before it is created is
    ''' not kept.
    ''' </summary>
    Public Property IsShowAdditionalFields As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowMap
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    Public Property IsShowFiles As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowFiles
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property

    Public Property IsShowDetails As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowDetails
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    Public Property IsShowInfoArt As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoArt
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowInfoArt = value
        End Set
    End Property

    Public Property IsShowInfoBeobachtung As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoBeobachtung
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowInfoBeobachtung = value
        End Set
    End Property

    Public Property IsShowInfoWetter As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoWetter
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Return
            _Daten_Details.IsShowInfoWetter = value
        End Set
    End Property

    Public Property IsShowZusatzfelder As Boolean
        Get
            ' Read from the registry on every access, not cached. The default is 0, and the setter
            ' stores "1" or "0", which CBool turns into True or False.
            If Application Is Nothing Then Return False
            Return CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0))
        End Get
        Set(ByVal value As Boolean)
            ' The value is saved before RefreshDesign runs because RefreshDesign reads this
            ' property back to decide whether to create and show the detail panel.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))
            RefreshDesign()
            If _Daten_Details IsNot Nothing Then
                If value Then
                    ' When switching on, the selected record is loaded only if the panel is not
                    ' already showing that GUID, which avoids reloading the same record.
                    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(Zusatzmodule.GUID_Daten_Selected, _Daten_Details.GUID_Daten) Then
                        If _Daten_Details.LoadBeobachtung(Zusatzmodule.GUID_Daten_Selected, True) Then
                            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
                        End If
                    End If
                End If
            End If
            RaiseEvent IsShowZusatzfelderChanged()
        End Set
    End Property

    Private ReadOnly Property Map As UserControls.clsMap
        Get
            ' One map object is shared through Application.Objects under eMap. The raster value
            ' length of 5 is set only when that shared object is first created.
            If Not Application.Objects.Exists(BaseClasses.clsApplication_Objects.eObjects.eMap) Then
                Dim NewMap As New UserControls.clsMap()
                With NewMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                Application.Objects.AddObject(BaseClasses.clsApplication_Objects.eObjects.eMap, NewMap)
            End If
            Return Application.Objects.GetObject(BaseClasses.clsApplication_Objects.eObjects.eMap)
        End Get
    End Property

    ''' <summary>
    ''' The form is fetched once per control, but its options are reset on every access, so the
    ''' place-type filter follows the AddInType in effect at the time of the search. It is
    ''' single-select and excludes structure, region and place-type entries.
    ''' </summary>
    Private ReadOnly Property SearchOrte As UserControls.DevEx.frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Not Application.Objects.Exists(BaseClasses.clsApplication_Objects.eObjects.eSearchOrte) Then
                    Dim NewSearchForm As New UserControls.DevEx.frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(BaseClasses.clsApplication_Objects.eObjects.eSearchOrte, NewSearchForm)
                End If
                _frmSearchOrte = Application.Objects.GetObject(BaseClasses.clsApplication_Objects.eObjects.eSearchOrte)
            End If

            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False
                .ParentRegistryName = cRegistryName

                ' Place files and natural-monument areas restrict the search to their own place
                ' type. All other types use 0 for the include and filter sets and the chosen type.
                Select Case Zusatzmodule.AddInType
                    Case BaseClasses.clsEnums.eAddInType.eOrtsakten
                        .Include_ID_Ortstypen_Set(0)
                        .Filter_ID_Ortstypen_Set(BaseClasses.clsEnums.eOrtstypen.eOrtsakten)
                        .Filter_Ortstyp_Enabled = True
                        .Filter_ID_Ortstyp = BaseClasses.clsEnums.eOrtstypen.eOrtsakten
                    Case BaseClasses.clsEnums.eAddInType.eNaturdenkmal_Flaeche
                        .Include_ID_Ortstypen_Set(0)
                        .Filter_ID_Ortstypen_Set(BaseClasses.clsEnums.eOrtstypen.eNaturdenkmal_Flaechen)
                        .Filter_Ortstyp_Enabled = True
                        .Filter_ID_Ortstyp = BaseClasses.clsEnums.eOrtstypen.eNaturdenkmal_Flaechen
                    Case Else
                        .Include_ID_Ortstypen_Set(0)
                        .Filter_ID_Ortstypen_Set(0)
                        .Filter_Ortstyp_Enabled = True
                        .Filter_ID_Ortstyp = 0
                End Select
            End With

            Return _frmSearchOrte

        End Get
    End Property

    Private ReadOnly Property EditBeobachtung As frmEditZusatzBeobachtung
        Get
            ' Creates the editor bound to the list's Application. Because the handlers clear the
            ' field after each dialog, this usually builds a new form.
            If _EditBeobachtung Is Nothing Then
                _EditBeobachtung = New frmEditZusatzBeobachtung()
                _EditBeobachtung.Application = Zusatzmodule.Application
            End If
            Return _EditBeobachtung
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return Zusatzmodule.IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            ' The list and the existing detail panel both receive the write-protection flag.
            Zusatzmodule.IsWriteProtected = value

            If _Daten_Details IsNot Nothing Then _Daten_Details.IsWriteProtected = value

        End Set
    End Property

    Public Property Application As BaseClasses.clsApplication
        Get
            Return Zusatzmodule.Application
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning Application reruns InitControl, which rebuilds the layout and drops the
            ' cached editor references so they are rebuilt against the new Application.
            Zusatzmodule.Application = value
            InitControl()
        End Set
    End Property

    Public ReadOnly Property AddInTypeText As String
        Get
            ' Returns the description text of the current AddInType via GetEnumDescription.
            Return BaseClasses.clsEnums.GetEnumDescription(AddInType)
        End Get
    End Property

    Public ReadOnly Property CanAddAufnahme As Boolean
        Get
            Return Zusatzmodule.CanAddAufnahme
        End Get
    End Property

    Public ReadOnly Property CanAddBeobachtung As Boolean
        Get
            Return Zusatzmodule.CanAddBeobachtung
        End Get
    End Property

    Public Property AddInType As BaseClasses.clsEnums.eAddInType
        Get
            Return Zusatzmodule.AddInType
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eAddInType)
            Zusatzmodule.AddInType = value
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return Zusatzmodule.GUID_Ort
        End Get
        Set(ByVal value As String)
            Zusatzmodule.GUID_Ort = value
        End Set
    End Property

    Public Property GUID_Aufnahme As String
        Get
            Return Zusatzmodule.GUID_Aufnahme
        End Get
        Set(ByVal value As String)
            Zusatzmodule.GUID_Aufnahme = value
        End Set
    End Property

#End Region 'Properties

#Region "Methods"

    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        Zusatzmodule.SetColumnWidthsResizeToFit(MaxColumnWidth, OnlyVisibleRows)
    End Sub

    Public Sub ShowColumnSelector()
        Zusatzmodule.ShowColumnSelector()
    End Sub

    Public Sub AddAufnahme()
        Zusatzmodule.AddAufnahme()
    End Sub

    Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean
        Return Zusatzmodule.LoadBeobachtung(GUID_Daten)
    End Function

    Public Sub Navigate(ByVal Direction As BaseClasses.clsEnums.eNavigation)
        Zusatzmodule.Navigate(Direction)
    End Sub

    ''' <summary>
    ''' Releases the cached dialogs and the search table first, then the list control, then the
    ''' base. The Disposed handler at the end of the class also releases the editors and the timer.
    ''' </summary>
    Public Overloads Sub Dispose()
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
        _EditOrt?.Dispose()
        _EditOrt = Nothing
        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing
        Zusatzmodule.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Speichern Zusatzwerte
    ''' </summary>
    Public Function AdditionalFields_Store() As Boolean
        ' Returns True when no detail panel exists, so a caller sees "nothing to store" as
        ' success.
        If _Daten_Details Is Nothing Then Return True
        Return _Daten_Details.AdditionalFields_Store()
    End Function

    Public Function Aufnahme_Store(Optional ByRef ErrorMsg As String = "") As Boolean
        ' ErrorMsg is ByRef and is filled by the list. Only a successful store reloads the detail
        ' panel, so it shows the saved values.
        Dim bOK As Boolean = Zusatzmodule.Aufnahme_Store(False, ErrorMsg)
        If bOK Then DetailsNachladen()
        Return bOK
    End Function

    ''' <summary>
    ''' Reloads the selected record into the detail panel and refreshes all eight grid sections.
    ''' Unlike the property setter and the timer path, it does not compare GUIDs first. It does
    ''' nothing when the panel is hidden, missing or already disposed.
    ''' </summary>
    Private Sub DetailsNachladen()
        If Not IsShowZusatzfelder Then Return

        If _Daten_Details Is Nothing OrElse _Daten_Details.IsDisposed Then Return

        If _Daten_Details.LoadBeobachtung(Zusatzmodule.GUID_Daten_Selected, True) Then
            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
        End If

    End Sub

    Private Sub InitControl()
        ' _IsInit is False around RefreshDesign, so splitter events raised while the layout is
        ' applied are ignored.
        _IsInit = False

        RefreshDesign()

        ' Only the references are cleared here; the next use of EditBeobachtung or EditOrt builds
        ' a new form.
        _EditBeobachtung = Nothing
        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Private Sub Zusatzmodule_AddBeobachtung(ByVal ID_Kategorie As BaseClasses.clsEnums.eKategorie, ByVal ID_AddIn As BaseClasses.clsEnums.eAddInType, ByVal Init_Data_String As String, ByVal IsNegativNachweis As Boolean, ByVal GUID_Aufnahme As String, ByVal GUID_Herkunft As String, ByVal GUID_Sammlung As String, ByVal GUID_Bestimmer As String, ByVal IsNichtKartiert As Boolean) Handles Zusatzmodule.AddBeobachtung
        ' Fills a new editor for an added observation: GUID_Daten is cleared, the recording GUID
        ' becomes GUID_Group, and the species filter comes from the list's entry for this add-in
        ' type. The list reloads only on OK, and the editor is disposed whatever the dialog
        ' result.
        Zusatzmodule.SetWaitCursor(True)

        With EditBeobachtung
            .AddInType = ID_AddIn
            .ID_Kategorie = ID_Kategorie
            .Filter_ID_Gruppe = Zusatzmodule.ID_Gruppe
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
            .RefreshForm()
        End With

        If EditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If
        Zusatzmodule.SetWaitCursor(False)
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
    End Sub

    Private Sub Zusatzmodule_AddInTypeChanged() Handles Zusatzmodule.AddInTypeChanged
        RaiseEvent AddInTypeChanged()
    End Sub

    Private Sub Zusatzmodule_CopyBeobachtung(ByVal GUID_Daten As String, ByVal ID_Kategorie As BaseClasses.clsEnums.eKategorie, ByVal ID_AddInType As BaseClasses.clsEnums.eAddInType, ByVal GUID_Aufnahme As String, ByVal GUID_Herkunft As String, ByVal GUID_Sammlung As String, ByVal GUID_Bestimmer As String) Handles Zusatzmodule.CopyBeobachtung
        Zusatzmodule.SetWaitCursor(True)
        ' Loads the source record through GUID_Daten with CopyData True. Unlike the add path, it
        ' sets no negative-record or not-mapped flag and no initial data string, so those keep the
        ' new editor's defaults.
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
        If EditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If
        Zusatzmodule.SetWaitCursor(False)
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
    End Sub

    Private Sub Zusatzmodule_EditBeobachtung(ByVal GUID_Daten As String, ByVal CanEdit As Boolean, ByVal ID_Kategorie As BaseClasses.clsEnums.eKategorie, ByVal ID_AddInType As BaseClasses.clsEnums.eAddInType) Handles Zusatzmodule.EditBeobachtung
        Zusatzmodule.SetWaitCursor(True)
        ' Editing an existing observation: write protection is the inverse of CanEdit, CopyData is
        ' explicitly False, and no origin, collection or determiner GUIDs are passed.
        With EditBeobachtung
            .AddInType = ID_AddInType
            .ID_Kategorie = ID_Kategorie
            .Filter_ID_Gruppe = Zusatzmodule.ID_Gruppe
            .Filter_ID_Art = Zusatzmodule.ID_Arten(ID_AddInType)
            .IsWriteProtected = Not CanEdit
            .VisibleFields = Zusatzmodule.VisibleColumns
            .GUID_Daten = GUID_Daten
            .CopyData = False
            .GUID_Ort = Zusatzmodule.GUID_Ort
            .RefreshForm()
        End With

        If EditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
            Zusatzmodule.RefreshList(True)
        End If

        Zusatzmodule.SetWaitCursor(False)
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
    End Sub

    Public Sub EditOrt(Optional ByVal GUID_Ort As String = "")
        ' Does nothing when the list has no current place object.
        If Zusatzmodule.Ort Is Nothing Then Return

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(Application)
        End If

        With _EditOrt
            ' An empty GUID edits the list's loaded place object; any other GUID makes the editor
            ' load that place. On OK, both the list's place data and the detail panel are
            ' reloaded.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                .Ort = Zusatzmodule.Ort
            Else
                .GUID_Ort = GUID_Ort
            End If
            If .ShowDialog(Me) = DialogResult.OK Then
                Zusatzmodule.ReloadData_Ort()
                DetailsNachladen()
            End If
        End With

    End Sub

    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details Is Nothing Then Return
        _Daten_Details.RefreshDesign()
    End Sub

    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details Is Nothing Then Return
        _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

    Private Sub Zusatzmodule_Navigating(ByRef Cancel As Boolean) Handles Zusatzmodule.Navigating
        RaiseEvent Navigating(Cancel)
    End Sub

    Private Sub Zusatzmodule_SearchAufnahme() Handles Zusatzmodule.SearchAufnahme
        ' Builds a search over recordings of the current add-in type, fills month and year from
        ' the date, and shows a single-select list. The chosen GUID is assigned through the
        ' GUID_Aufnahme property, which hands it to the list.
        Dim sb As New Text.StringBuilder
        Dim s1 As String = ""
        Dim s2 As String = ""

        ' Access needs nested parentheses around chained joins. s1 opens three after FROM and s2
        ' closes one before each of the next three joins, giving "(((tblAufnahme JOIN tblGeometrie
        ' ...) JOIN tblDaten ...) JOIN tblBeobachter ...) JOIN tblArten ...".
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                s1 = "(((" 'Für MS-Access
                s2 = ")"
            Case Else
        End Select

        sb.Append("SELECT tblAufnahme.GUID_Aufnahme AS GUID_Aufnahme, tblAufnahme.Datum AS Datum, tblDaten.Monat AS Monat, tblDaten.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblBeobachter.Beobachter AS Sammler, tblArten.Art_deutsch AS Art_deutsch, tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblAufnahme.Bemerkung AS Bemerkung ")
        sb.Append("FROM " & s1 & "tblAufnahme ")
        sb.Append("LEFT OUTER JOIN tblGeometrie ON tblAufnahme.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' Joining tblDaten on GUID_Group yields one row per data row, so a recording with three
        ' data rows appears three times in the list.
        sb.Append(s2 & "LEFT OUTER JOIN tblDaten ON tblAufnahme.GUID_Aufnahme = tblDaten.GUID_Group ")
        sb.Append(s2 & "LEFT OUTER JOIN tblBeobachter ON tblAufnahme.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
        sb.Append(s2 & "LEFT OUTER JOIN tblArten ON tblAufnahme.ID_Art = tblArten.ID_Art ")
        ' The add-in type is written into the SQL as its integer value.
        sb.Append("WHERE tblAufnahme.ID_Aufnahmetyp = " & CInt(Zusatzmodule.AddInType))

        ' A second check, made on the live connection rather than on the configured DBMS, switches
        ' the join keyword to the "LEFT JOIN" spelling for Access.
        If Not Application.Database.OLEDBConnection Is Nothing Then
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sb.Replace("LEFT OUTER JOIN", "LEFT JOIN")
                Case Else
            End Select
        End If

        ' The previous result table is disposed before it is replaced. Only the first table of the
        ' returned DataSet is used.
        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing
        _SearchDataTable = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sb.ToString(), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        ' Monat and Jahr are overwritten from Datum when it parses as a date; for example, a Datum
        ' in May of some year gives Monat 5 and that year. Rows with an empty or unparseable Datum
        ' keep the values from tblDaten.
        For Each r As DataRow In _SearchDataTable.Rows
            If IsDate(Standard.Components.clsGlobalFunctions.NZ(r("Datum"), "")) Then
                r("Monat") = CDate(Standard.Components.clsGlobalFunctions.NZ(r("Datum"), "")).Month
                r("Jahr") = CDate(Standard.Components.clsGlobalFunctions.NZ(r("Datum"), "")).Year
            End If
        Next

        ' The Using block disposes the dialog even on the early Return. GUID and Datum are left
        ' out of the text search, and the GUID index column is hidden.
        Using x As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            Application.NetObjects.Functions.SetStyle_ListSearch(x, Application)
            With x
                .ExcludeSearchColumns.Clear()
                .ExcludeSearchColumns.Add("GUID_Aufnahme")
                .ExcludeSearchColumns.Add("Datum")
                .Datatable = _SearchDataTable
                .IndexColumn = "GUID_Aufnahme"
                .Text = "Aufnahme suchen"
                .HeaderTitle = "Verfügbare Aufnahmen"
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
            If x.ShowDialog(Me) = DialogResult.OK Then
                ' An OK with nothing selected leaves the recording unchanged.
                If x.SelectedValues.Count = 0 Then Return
                GUID_Aufnahme = x.SelectedValue.ToString()
            End If
        End Using

    End Sub

    Public Sub SearchOrt()
        Dim GUID_Ort As String = ""

        ' Requires an open database connection.
        If Application.Database.OLEDBConnection Is Nothing Then Return

        With SearchOrte
            If .ShowDialog(Me) = DialogResult.OK Then
                ' Only a result with exactly one selected place is taken, and a blank result
                ' leaves the list's place unchanged.
                If .Selected_GUIDs_Ort.Count = 1 Then
                    GUID_Ort = .Selected_GUIDs_Ort.Item(0).ToString()
                End If
            End If
        End With
        If GUID_Ort.Trim() = "" Then Return
        Zusatzmodule.GUID_Ort = GUID_Ort
    End Sub

    Public Sub RefreshEnabled()
        Zusatzmodule.RefreshEnabled()
    End Sub

    Private Sub Zusatzmodule_SearchOrt() Handles Zusatzmodule.SearchOrt
        SearchOrt()
    End Sub

    Private Sub Zusatzmodule_ShowDatensatz(ByVal GUID_Daten As String) Handles Zusatzmodule.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    Private Sub Zusatzmodule_ShowInMap(ByVal GUID_Ort As String) Handles Zusatzmodule.ShowInMap
        ShowInMap(GUID_Ort)
    End Sub

    Public Sub RefreshDesign()
        ' Creates the detail panel at most once, and only while the setting is on; after that it
        ' only shows or hides the second panel. The wait-bar events are raised only in the run
        ' that creates the panel.
        Dim ShowWaitBar As Boolean

        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing Then
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                ShowWaitBar = True
                _Daten_Details = New UserControls.DevEx.Daten_Details()
                _Daten_Details.RegistryType = "Erweiterungen"
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
                _Daten_Details.RefreshDesign()
            End If
            SplitterMain.Panel2Zeigen(True)
        Else
            SplitterMain.Panel2Zeigen(False)
        End If

        ' The position comes from the value saved by the SplitterPositionChanged handler and is
        ' applied even when the panel is hidden. If the value is not numeric, 350 logical units
        ' are scaled to the screen, for example 700 pixels at 200 % scaling.
        Dim sSplitterPosition As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", "")
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSplitterPosition) Then
            SplitterMain.SplitterPosition = CInt(sSplitterPosition)
        Else
            SplitterMain.SplitterPosition = LogicalToDeviceUnits(350)
        End If

        Zusatzmodule.RefreshDesign()

        If ShowWaitBar Then
            RaiseEvent CloseWaitBar()
        End If
    End Sub

    Public Sub ShowInMap(Optional ByVal GUID_Ort As String = "")
        ' Opens the shared map modally over the main window. Four geometry layers are cleared
        ' first so a previous place does not remain on the map.
        Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing
        Dim Fundpunkt As NetTopologySuite.Geometries.Coordinate = Nothing

        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        ' DoEvents lets the wait cursor paint before the map loads, and again lets the default
        ' cursor return afterwards.
        System.Windows.Forms.Application.DoEvents()

        With Map
            .AllowEdit = False
            .MapControlModus = UserControls.clsMap.eMapControlModus.eShowGeometries
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.eExport)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.ePolygonGeometrie)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.ePolygonRasterGeometrie)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.ePunktGeometrie)

            ' An empty GUID uses the list's current place; otherwise the point and geometry are
            ' loaded by GUID. A point is set only when at least one coordinate is non-zero, so (0,
            ' 0) counts as no point. 4326 is the EPSG code for WGS 84.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                If Not Zusatzmodule.Ort.xWGS84 = 0 Or Not Zusatzmodule.Ort.yWGS84 = 0 Then
                    .SetFundpunkt(Zusatzmodule.Ort.xWGS84, Zusatzmodule.Ort.yWGS84, 4326)
                End If
                If Zusatzmodule.Ort.Geometry IsNot Nothing Then
                    .AddGeometrie(Zusatzmodule.Ort.Geometry, 30, True, False)
                End If
            Else
                Fundpunkt = Application.NetObjects.Functions.GetFundpunktFromGUID_Ort(Application, GUID_Ort)
                Geometry = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)
                If Not Fundpunkt.X = 0 Or Not Fundpunkt.Y = 0 Then
                    .SetFundpunkt(Fundpunkt.X, Fundpunkt.Y, 4326)
                End If
                If Geometry IsNot Nothing Then
                    .AddGeometrie(Geometry, 30, True, False)
                End If
            End If

            .ShowDialog(Application.System.MainWindow)
        End With

        Me.Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Public Sub SetDruckbereich()
        Zusatzmodule.SetDruckbereich()
    End Sub

    Private Sub Zusatzmodule_EditOrt(ByVal GUID_Ort As String) Handles Zusatzmodule.EditOrt
        EditOrt(GUID_Ort)
    End Sub

    Private Sub Zusatzmodule_SelectionChanged() Handles Zusatzmodule.SelectionChanged
        ' The event is relayed first, then the timer is restarted. Rapid selection changes keep
        ' resetting it, so only the last selection is loaded after 300 ms without a change, since
        ' the later Interval assignment is the one in effect.
        RaiseEvent SelectionChanged()
        If IsShowZusatzfelder Then
            With _Timer
                .Stop()
                .Enabled = False
                .Interval = 1000
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        ' Stopping first makes each restart produce a single load.
        With _Timer
            .Enabled = False
            .Stop()
        End With
        ' If the panel is Nothing, the null-conditional call yields Nothing, which If treats as
        ' False, so nothing happens.
        If _Daten_Details?.LoadBeobachtung(Zusatzmodule.GUID_Daten_Selected, True) Then
            _Daten_Details?.RefreshGrid(True, True, True, True, True, True, True, True)
        End If
    End Sub

    Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
        ' The position is saved only after initialisation, so the layout applied by RefreshDesign
        ' is not written back.
        If _IsInit Then
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.SplitterPosition)
        End If
    End Sub

    Private Sub SplitterMain_SplitGroupPanelCollapsed(sender As Object, e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs) Handles SplitterMain.SplitGroupPanelCollapsed
        ' Collapsing the second panel turns the setting off and expanding turns it on. It is
        ' assigned only when the value differs, so an event raised while the setter's
        ' RefreshDesign shows or hides the panel does not set it again.
        If Not _IsInit Then Return
        Dim bNewValue As Boolean = Not SplitterMain.Collapsed
        If bNewValue <> IsShowZusatzfelder Then
            IsShowZusatzfelder = bNewValue
        End If
    End Sub

    Private Sub ctlZusatzmodule_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        ' Only when docked to Fill does the detail panel redo its layout.
        Select Case Dock
            Case DockStyle.Fill
                If _Daten_Details Is Nothing Then Return
                _Daten_Details.RefreshDesign()
            Case Else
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

    Public Sub RefreshList(ByVal ReloadDataset As Boolean)
        Zusatzmodule.RefreshList(ReloadDataset)
    End Sub

    ''' <summary>
    ''' Runs on the Disposed event and is the only place the timer is released. The null-conditional
    ''' calls do nothing on editor fields that the explicit Dispose has already cleared.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        _EditBeobachtung?.Dispose()
        _EditOrt?.Dispose()
        _Timer?.Dispose()
    End Sub

#End Region 'Methods

End Class
End Namespace
