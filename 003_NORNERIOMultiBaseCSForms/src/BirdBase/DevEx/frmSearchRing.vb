' Lets the user find a ring or an observation and returns the chosen one to the caller. Assigning
' Application runs InitForm, which adds the header button and its options menu, configures the
' grid and calls ResetForm to load the Zentrale list. A change of Zentrale reloads the Ringserie
' list in one of three ways. The two search methods build SQL from the filter fields, join main
' records and alias records with a UNION, and bind the result to the grid. OK or a double click
' then runs SetSelectedItem, whose result the caller reads through GUID_Daten and RingnummerData
' once DialogResult is OK.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking2010

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.DevEx

Namespace BirdBase.DevEx
Public Class frmSearchRing
#Region "Konstanten"
    ''' <summary>
    ''' Every query here filters on ID_AddIn with this value, and it is also passed to StdDataTable
    ''' when the Zentrale list is loaded.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Registry section under which IsSearchVerweise is saved, combined with the application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmSearchRing"
    ''' <summary>
    ''' Stored as GUID_Ringserie of the fixed "K.A." row for Zentralen that are not home Zentralen;
    ''' FillRingserien preselects it in that case.
    ''' </summary>
    Private Const cGUID_KA As String = "903F3F7B-AB07-426F-B102-3ABD8DC4EFF7"
    ''' <summary>
    ''' Stored as GUID_Ringserie of the fixed "R.U." row in the same list as cGUID_KA.
    ''' </summary>
    Private Const cGUID_RU As String = "40263644-B549-4962-9FCB-B4F4B470E6F4"

#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Records which search last filled the grid, so that frmSearchRing_Shown can clear results of
    ''' a search type that is no longer allowed.
    ''' </summary>
    Private Enum eLastSearch
        Ringe = 1
        Beobachtungen = 2
    End Enum
#End Region

#Region "interne Variable"
    'Allgemeine Variablen
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Filled by SetSelectedItem and read by the caller through RingnummerData; in the GUID path it
    ''' is only replaced when exactly one tblDaten row matches.
    ''' </summary>
    Private _SelectedRingnummer As clsBirdBaseRingnummer = Nothing
    ''' <summary>
    ''' Set only in the observation path of SetSelectedItem; a ring search result sets it to "".
    ''' </summary>
    Private _SelectedGUID_Daten As String = ""
    ''' <summary>
    ''' Starts as Nothing, which is 0 and matches no enum member, so frmSearchRing_Shown does
    ''' nothing before the first successful search.
    ''' </summary>
    Private _LastSearch As eLastSearch = Nothing

    'Kopfschaltflächen
    Private Const cKnopfMenue As String = "Optionen.Menue"
    ''' <summary>
    ''' Built once in CreateContextMenu and shown by Root_CustomButtonClick below the header button.
    ''' </summary>
    Private _ContextMenu_Optionen As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    'Kontextmenü
    Private _Menue As clsContextMenu = Nothing

    'Kontextmenügeschichten
    Private Const cMenu_SearchVerweise As Integer = 100001

#End Region

#Region "Properties"
    ''' <summary>
    ''' The enabled state of the button is the flag itself; SearchRinge checks it before running,
    ''' and the setter updates the title through KopfSetzen.
    ''' </summary>
    Public Property IsAllowSearchRinge() As Boolean
        Get
            Return cmdSearchRing.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdSearchRing.Enabled = value
            KopfSetzen()
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as IsAllowSearchRinge, for the observation search and its button.
    ''' </summary>
    Public Property IsAllowSearchBeobachtungen() As Boolean
        Get
            Return cmdSearchBeobachtungen.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdSearchBeobachtungen.Enabled = value
            KopfSetzen()
        End Set
    End Property

    ''' <summary>
    ''' Empty after a ring search selection, because ring results carry no GUID_Daten column.
    ''' </summary>
    Public ReadOnly Property GUID_Daten() As String
        Get
            Return _SelectedGUID_Daten
        End Get
    End Property

    ''' <summary>
    ''' Nothing until SetSelectedItem has built a ring object.
    ''' </summary>
    Public ReadOnly Property RingnummerData() As clsBirdBaseRingnummer
        Get
            Return _SelectedRingnummer
        End Get
    End Property

    'Datenbankpflegespeicher
    Private ReadOnly Property GUID_Zentrale() As String
        Get
            ' Value of the Zentrale list; the empty GUID set by FillZentralen means that no
            ' Zentrale is chosen.
            Return Wert(txtZentrale)
        End Get
    End Property

    ''' <summary>
    ''' Uses the display text, not the value, so a selected "- keine Auswahl -" entry arrives here
    ''' as that text and the search methods must filter it out.
    ''' </summary>
    Private ReadOnly Property Ringserie() As String
        Get
            Return txtRingserie.Text
        End Get
    End Property

    Private ReadOnly Property Ringnummer() As String
        Get
            Return txtRingnummer.Value
        End Get
    End Property

    Private ReadOnly Property Aktenzeichen() As String
        Get
            Return txtAktenzeichen.Value
        End Get
    End Property

    'Kontextmenügeschichten
    Private Property IsSearchVerweise() As Boolean
        Get
            ' The setting is stored as "1" or "0" and converted to Boolean when read; a missing
            ' entry defaults to "0", which is False.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSearchVerweise", "0")
        End Get
        Set(ByVal value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSearchVerweise", IIf(value, "1", "0"))
        End Set
    End Property

    ''' <summary>
    ''' The setter runs InitForm on every assignment, so assigning again rebuilds the menu and
    ''' clears all fields and results.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Returns "" when the control or its value is missing, so callers can pass the result straight
    ''' to GUID_Empty or use it as a GUID string.
    ''' </summary>
    Private Shared Function Wert(ByVal Feld As Standard.Controls.DevEx.FilterTextBox) As String
        If Feld Is Nothing OrElse Feld.Value Is Nothing Then Return ""
        Return Feld.Value.ToString
    End Function

#End Region

#Region "Initialisierung Form"

    ''' <summary>
    ''' InitializeComponent must run first, because assigning Application calls InitForm, which
    ''' touches the grid, the layout and the filter fields.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        '---------------------------------------------------
        'Initialisierung der WinFormM-Verzierungen
        '---------------------------------------------------
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Chooses the title from the two flags; when neither search is allowed, the last branch still
    ''' shows "Ring suchen".
    ''' </summary>
    Private Sub KopfSetzen()
        If Me.IsAllowSearchRinge AndAlso Me.IsAllowSearchBeobachtungen Then
            Root.Text = "Ring oder Beobachtung suchen"
        ElseIf Me.IsAllowSearchBeobachtungen Then
            Root.Text = "Beobachtung suchen"
        Else
            Root.Text = "Ring suchen"
        End If
    End Sub

    ''' <summary>
    ''' Pads the results panel by the layout padding plus the Zentrale item padding, so the grid
    ''' lines up with the filter fields above it.
    ''' </summary>
    Private Sub frmSearchRing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MinHeight As Integer

        MinHeight = LayoutSuche.Root.MinSize.Height
        Dim pad As Integer = LayoutSuche.Root.Padding.Left + itemZentrale.Padding.Left
        SplitterMain.Panel2.Padding = New System.Windows.Forms.Padding(pad, 0, pad, 0)

        ' A non-positive minimum height leaves the splitter as designed, so a layout without a
        ' measured size cannot collapse the upper panel.
        If MinHeight <= 0 Then Exit Sub
        SplitterMain.Panel1.MinSize = MinHeight
        SplitterMain.SplitterPosition = MinHeight
    End Sub

    ''' <summary>
    ''' Runs on every Application assignment: header button, context menu, grid settings, then
    ''' ResetForm, which needs the grid and menu already set up.
    ''' </summary>
    Public Sub InitForm()
        '--------------------------------------
        'Initialisierung der Masken
        '---------------------------------------------------

        'Kopfknöpfchen
        KopfschaltflaecheEinrichten()

        CreateContextMenu()

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .ShowRowHeaders = False 'Kopfzeilen löschen

            ' Turns off the grid's own column and header menu features, so the user cannot remove,
            ' select or filter columns in this picker.
            .IsUseInternColumnRemove = False
            .IsUseInternColumnSelection = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowEnableFilterBar = False

            ' Read-only with automatic widths; SpaltenGewichteSetzen later gives the text columns
            ' equal fill weights.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Hidden columns of the result; SetSelectedItem reads Zentrale, Ringserie, Ringnummer
            ' or GUID_Daten from the selected row.
            .ExcludeColumns.Add("Ringnummer")
            .ExcludeColumns.Add("Zentrale")
            .ExcludeColumns.Add("Ringserie")
            .ExcludeColumns.Add("GUID_Daten")

            ' Only the combined text column and the result type are labelled; in both searches the
            ' combined ring text appears as RingnummerText.
            .ColumnCaptions_Set("RingnummerText", "Ringnummer")
            .ColumnCaptions_Set("Typ", "Ringtyp")
        End With
        ' ResetForm loads the Zentralen and clears the other fields and the grid, so every new
        ' Application starts from an empty search.
        ResetForm()
    End Sub

#End Region

    ''' <summary>
    ''' Without an application there is nothing to bind, so no menu is built; the menu holds one
    ''' check item tagged cMenu_SearchVerweise.
    ''' </summary>
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Exit Sub

        _Menue = New clsContextMenu

        _ContextMenu_Optionen = _Menue.MenueAnlegen(LayoutSuche)
        ' The check item's state is not kept here; ContextMenu_Vorbereiten copies it from the
        ' registry setting before each popup.
        _Menue.HakenAnlegen(_ContextMenu_Optionen, cMenu_SearchVerweise, "Verweiszentralen einschließen", Nothing, "Schließt Zentrale, die als Verweis gesetzt sind in die Suche mit ein.", AddressOf Me.Menu_Clicked)

    End Sub

    ''' <summary>
    ''' The sender's Tag tells which item was clicked; a non-numeric or missing tag ends the
    ''' handler.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim tag As Object = Nothing
        Dim mi As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mi IsNot Nothing Then tag = mi.Tag

        'Kontextmenügeschichten
        If Not IsNumber(tag) Then Exit Sub
        Dim intTag As Integer = CInt(tag)
        Select Case intTag
            Case cMenu_SearchVerweise
                ' The toggle is saved to the registry right away, and the Ringserie list is
                ' reloaded because the Zentrale SQL list now includes or drops referenced
                ' Zentralen.
                IsSearchVerweise = Not (IsSearchVerweise)
                FillRingserien()
                txtRingnummer.Value = ""                'Damit das Update weitersucht
        End Select

    End Sub

    ''' <summary>
    ''' FillZentralen sets Zentrale to the empty GUID; if that raises ValueChanged, FillRingserien
    ''' disposes the old series table and stops at the empty GUID.
    ''' </summary>
    Public Sub ResetForm()
        'Ringserienfeld leeren
        FillZentralen()
        txtRingserie.ClearDataTable()
        txtRingnummer.Value = ""

        ResetGrid()
    End Sub

    Public Sub ResetGrid()
        '-------------------------------------------
        'Nimmt alle Ergebnissedes Grids weg
        '-------------------------------------------
        Dim ds As DataSet = _App.Database.GetDataset("SELECT '' AS RingnummerText,'' AS Typ FROM tblDaten WHERE 1=0")
        ' If the query fails, the grid keeps whatever it showed before.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub

        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .IsReadOnly = True
            ' The data source is set between BeginUpdate and EndUpdate, and the column weights are
            ' applied before EndUpdate, so the grid redraws once with the final layout.
            .BeginUpdate()
            .SetDataSource(ds.Tables(0), False, True)
        End With

        SpaltenGewichteSetzen()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the Zentrale choice list and resets both Zentrale and Ringserie to their empty states.
    ''' </summary>
    Private Sub FillZentralen()
        '-------------------------------------------------------
        'Erstellt alle Zentralen, die in die Suchmaske passen
        '-------------------------------------------------------
        Dim ZentraleHeading As New List(Of String)

        ZentraleHeading.Clear()
        ' The list heading is the display member name of the Zentrale dataset, the same name
        ' passed to AddDataTable.
        ZentraleHeading.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentralenBezeichner))
        With txtZentrale
            .Type = Standard.Controls.DevEx.FilterTextBox.eType.Liste
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentralenBezeichner, True, 0, cID_Modul, "", ""),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentralenBezeichner),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentralenBezeichner),
                              ZentraleHeading)
            ' The refresh runs only when the control asks for it after new data.
            If txtZentrale.MustRefresh Then txtZentrale.Refresh()
            ' The empty GUID is the "no Zentrale" state that GUID_Empty checks in FillRingserien
            ' and in both searches.
            .Value = Guid.Empty.ToString
            txtRingserie.Value = ""
        End With
    End Sub

    Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
        FillRingserien()
    End Sub

    ''' <summary>
    ''' Rebuilds the Ringserie choices for the current Zentrale. A home Zentrale lists its series
    ''' from tblRingserien keyed by GUID. Another Zentrale with the K.A. option gets only the fixed
    ''' rows "R.U." and "K.A.". Without that option it gets the distinct series used in tblDaten as
    ''' free text, where the value equals the text.
    ''' </summary>
    Private Sub FillRingserien()
        '-------------------------------------------------------
        'Erstellt alle Ringserien, die in die Suchmaske passen
        '-------------------------------------------------------
        Dim sqlZeilen As New Text.StringBuilder
        Dim headListe As New List(Of String)
        Dim zentrale As String = ""
        Dim dtb As DataTable
        Dim dr As DataRow
        Dim defaultGuid As String

        defaultGuid = Guid.Empty.ToString
        ' The previous table is disposed and cleared first, so an empty Zentrale leaves no series
        ' from the Zentrale chosen before.
        If txtRingserie.DataTable IsNot Nothing Then
            txtRingserie.DataTable?.Dispose()
            txtRingserie.DataTable = Nothing
        End If
        If GUID_Empty(Wert(txtZentrale)) Then Exit Sub

        'Datenbankoperationen durchführen
        zentrale = ""
        ' The returned string is placed inside IN (...), so it must be a ready SQL list of
        ' Zentrale names; with IsSearchVerweise it also holds referenced Zentralen.
        If IsSearchVerweise Then
            zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
        Else
            zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
        End If

        ' The choice of branch here must match the choice of list type at the end of this method.
        If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
            'Für eigene Zentralen
            sqlZeilen.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            sqlZeilen.Append("FROM tblRingserien ")
            sqlZeilen.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & zentrale.Trim & ") AND ID_AddIn=" & cID_Modul)

            Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlZeilen.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            If ds Is Nothing Then Exit Sub
            dtb = ds.Tables(0)

            dr = dtb.NewRow
            With dr
                ' Placed at index 0 as the first entry with the empty GUID as its value; the
                ' search methods ignore this entry by its text.
                .Item("Ringserie") = "- keine Auswahl -"
                .Item("GUID_Ringserie") = Guid.Empty.ToString
            End With
            dtb.Rows.InsertAt(dr, 0)
        Else
            'für fremde Ringserien
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                ' WHERE 1=0 only supplies an empty table with the two columns; the rows come from
                ' the fixed inserts below.
                sqlZeilen.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                sqlZeilen.Append("FROM tblRingserien ")
                sqlZeilen.Append("WHERE 1=0")

                Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlZeilen.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds Is Nothing Then Exit Sub
                dtb = ds.Tables(0)

                dr = dtb.NewRow
                With dr
                    .Item("Ringserie") = "K.A."
                    .Item("GUID_Ringserie") = cGUID_KA
                End With
                ' Each insert goes to index 0, so "R.U." inserted next ends up above "K.A.", while
                ' "K.A." is the default value.
                dtb.Rows.InsertAt(dr, 0)

                dr = dtb.NewRow
                With dr
                    .Item("Ringserie") = "R.U."
                    .Item("GUID_Ringserie") = cGUID_RU
                End With
                dtb.Rows.InsertAt(dr, 0)

                defaultGuid = cGUID_KA
            Else
                ' DISTINCT over tblDaten lists each series used by this Zentrale once, with the
                ' series text doubling as the value for free-text entry.
                sqlZeilen.Append("SELECT DISTINCT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                sqlZeilen.Append("FROM tblDaten ")
                sqlZeilen.Append("WHERE Zentrale IN (" & zentrale.Trim & ") AND ID_AddIn=" & cID_Modul)

                Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlZeilen.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds Is Nothing Then Exit Sub
                dtb = ds.Tables(0)

                dr = dtb.NewRow
                With dr
                    .Item("Ringserie") = "- keine Auswahl -"
                    .Item("GUID_Ringserie") = Guid.Empty.ToString
                End With
                dtb.Rows.InsertAt(dr, 0)
            End If
        End If

        'Listbox mit ID-Wert-Paaren füllen
        headListe.Add("Ringserie")
        With txtRingserie
            .IsReadOnly = False
            If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                ' A home Zentrale uses a fixed list, because its values are GUIDs and cannot be
                ' typed.
                .Type = FilterTextBox.eType.Liste
            Else
                If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                    .Type = FilterTextBox.eType.Liste
                Else
                    .Type = FilterTextBox.eType.Freitext
                End If
            End If
            .OwnerForm = Me.ParentForm
            .AddDataTable(dtb, "Ringserie", "GUID_Ringserie", headListe)
        End With
        If txtRingserie.MustRefresh Then txtRingserie.Refresh()
        ' Preselects the empty GUID, or cGUID_KA for the K.A. case, after the control is loaded.
        txtRingserie.Value = defaultGuid
    End Sub

    ''' <summary>
    ''' Searches main and alias ring numbers. The Aktenzeichen condition and the group of ring
    ''' conditions are joined with OR, while the ring conditions among themselves are joined with
    ''' AND. For example, Aktenzeichen "A*" with Ringserie "X" gives "Aktenzeichen LIKE 'A%' OR
    ''' (Ringserie LIKE 'X')".
    ''' </summary>
    Public Sub SearchRinge()
        Dim ds As DataSet
        Dim SqlZeilen As New Text.StringBuilder
        Dim SqlZeilen2 As New Text.StringBuilder
        Dim SqlZeilen3 As New Text.StringBuilder
        Dim x As New Text.StringBuilder
        Dim y As New Text.StringBuilder
        Dim z As New Text.StringBuilder
        Dim txt As String = ""

        ' A disabled ring search button also blocks calls from outside.
        If Not IsAllowSearchRinge Then Exit Sub
        'Bedingung prüfen
        If Aktenzeichen.Trim = "" And GUID_Empty(Wert(txtZentrale)) And Ringserie.Trim = "" And Ringnummer.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Suchkriterium angegeben", "Bitte geben Sie mindestens ein Suchkriterium an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            'Datenbankoperationen durchführen
            Me.UseWaitCursor = True
            ' The wait cursor is reset at the end and on a failed query, so each exit path after
            ' this point must reset it.
            Me.Cursor = Cursors.WaitCursor

            'Where-Klausel der Tabelle "tblDatenZusatz" hinzufügen
            If Aktenzeichen.Trim <> "" Then
                ' "*" becomes the SQL wildcard "%" and single quotes are doubled for the literal,
                ' e.g. "AB*" becomes 'AB%' and O'K becomes 'O''K'.
                txt = Aktenzeichen.Trim.Replace("*", "%").Replace("'", "''")
                If z.Length > 0 Then z.Append(" AND ")
                ' For MSSQL and PostgreSQL both sides are uppercased, so the match ignores case;
                ' other DBMS compare the column as stored.
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        z.Append("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & txt & "')")
                    Case Else
                        z.Append("tblDatenZusatz.Aktenzeichen LIKE '" & txt & "'")
                End Select
            End If

            'Where-Klausel der Tabelle "tblDaten" hinzufügen
            If Not GUID_Empty(Wert(txtZentrale)) Then
                txt = ""
                If IsSearchVerweise Then
                    txt = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
                Else
                    txt = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
                End If

                'Hauptdatensatz
                If x.Length > 0 Then x.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        ' The IN list is uppercased to match UPPER(column), so names in any case
                        ' still match.
                        x.Append("UPPER(tblDaten.Zentrale) IN (" & txt.ToUpper & ")")
                    Case Else
                        x.Append("tblDaten.Zentrale IN (" & txt & ")")
                End Select

                'Aliassätze
                If y.Length > 0 Then y.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        y.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & txt.ToUpper & ")")
                    Case Else
                        y.Append("tblRingnummerAlias.Alias_Zentrale IN (" & txt & ")")
                End Select
            End If

            ' The compare ignores case, so only a real series, not the "- keine Auswahl -" row,
            ' becomes a filter.
            If Ringserie.Trim <> "" And Ringserie.Trim.ToLower <> "- keine Auswahl -".ToLower Then
                txt = Ringserie.Trim.Replace("*", "%").Replace("'", "''")

                'Hauptdatensatz
                If x.Length > 0 Then x.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        x.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & txt & "')")
                    Case Else
                        x.Append("tblDaten.Ringserie LIKE '" & txt & "'")
                End Select

                'Aliassätze
                If y.Length > 0 Then y.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        y.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & txt & "')")
                    Case Else
                        y.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & txt & "'")
                End Select
            End If

            If Ringnummer.Trim <> "" Then
                txt = Ringnummer.Trim.Replace("*", "%").Replace("'", "''")
                ' For a home Zentrale leading zeros are removed, e.g. "00123" becomes "123", so a
                ' typed number with zeros still matches.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale Then
                    While txt.StartsWith("0") : txt = txt.Substring(1) : End While
                End If

                'Hauptdatensatz
                If x.Length > 0 Then x.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        x.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & txt & "')")
                    Case Else
                        x.Append("tblDaten.Ringnummer LIKE '" & txt & "'")
                End Select

                'Aliassätze
                If y.Length > 0 Then y.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        y.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & txt & "')")
                    Case Else
                        y.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & txt & "'")
                End Select
            End If

            'SQL-Zeilen erstellen
            If z.Length > 0 Then
                If SqlZeilen.Length > 0 Then SqlZeilen.Append(" OR ")
                SqlZeilen.Append(z.ToString)

                If SqlZeilen2.Length > 0 Then SqlZeilen2.Append(" OR ")
                SqlZeilen2.Append(z.ToString)
            End If

            ' x and y are always filled together, so testing x is enough to add y to the alias
            ' half.
            If x.Length > 0 Then
                If SqlZeilen.Length > 0 Then SqlZeilen.Append(" OR ")
                SqlZeilen.Append("(" & x.ToString & ")")

                If SqlZeilen2.Length > 0 Then SqlZeilen2.Append(" OR ")
                SqlZeilen2.Append("(" & y.ToString & ")")
            End If

            'SQL-Zeilen erstellen
            SqlZeilen3.Append("SELECT TOP 1000 * FROM (")
            SqlZeilen3.Append("SELECT DISTINCT TOP 1000 tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer,")
            ' The columns are joined with " " to form the visible ring text, e.g. Zentrale, series
            ' and number separated by spaces.
            SqlZeilen3.Append("tblDaten.Zentrale + ' ' + tblDaten.Ringserie + ' ' + tblDaten.Ringnummer AS RingnummerText, 'Ringnummer' AS Typ ")
            SqlZeilen3.Append("FROM tblDaten ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            ' Only records of this module that have a ring number are listed.
            SqlZeilen3.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul & " AND NOT tblDaten.Ringnummer IS NULL ")
            If SqlZeilen.Length > 0 Then SqlZeilen3.Append(" AND (" & SqlZeilen.ToString & ") ")
            SqlZeilen3.Append("UNION ")
            SqlZeilen3.Append("SELECT DISTINCT TOP 1000 tblRingnummerAlias.Alias_Zentrale AS Zentrale, tblRingnummerAlias.Alias_Ringserie AS Ringserie, tblRingnummerAlias.Alias_Ringnummer AS Ringnummer,")
            SqlZeilen3.Append("tblRingnummerAlias.Alias_Zentrale + ' ' + tblRingnummerAlias.Alias_Ringserie + ' ' + tblRingnummerAlias.Alias_Ringnummer AS RingnummerText, 'Alias-Ringnummer' AS Typ ")
            SqlZeilen3.Append("FROM tblRingnummerAlias ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten = tblDaten.GUID_Daten ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            ' The WHERE test on tblDaten.ID_AddIn drops alias rows whose linked tblDaten row is
            ' missing, even though the join is outer.
            SqlZeilen3.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul & " AND NOT tblRingnummerAlias.Ringnummer IS NULL ")
            If SqlZeilen2.Length > 0 Then SqlZeilen3.Append(" AND (" & SqlZeilen2.ToString & ") ")
            SqlZeilen3.Append(") A ")
            SqlZeilen3.Append("ORDER BY A.Zentrale, A.Ringserie, A.Ringnummer ")
            ds = _App.Database.GetDataset(SqlZeilen3.ToString)
            ' On a failed query the cursor is reset and the grid and _LastSearch stay as they
            ' were.
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Me.Cursor = Cursors.Default : Me.UseWaitCursor = False : Exit Sub
            ' Recorded before binding, so frmSearchRing_Shown can clear these results if ring
            ' search is later disabled.
            _LastSearch = eLastSearch.Ringe

            With GridGroupingControl
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .IsReadOnly = True
                .BeginUpdate()
                .SetDataSource(ds.Tables(0), False, True)
            End With

            SpaltenGewichteSetzen()
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the same field conditions as SearchRinge, but joins Aktenzeichen and ring conditions
    ''' with AND, keeps leading zeros, and returns every observation with GUID_Daten and Datum
    ''' instead of distinct ring numbers.
    ''' </summary>
    Public Sub SearchBeobachtungen()
        '----------------------------------------------------------------
        'Sucht die Beobachtungen einzelner Ringe
        '
        'Anpassung: 09.04.2015
        ' -Beobachtungen nach Ringnummer gruppieren, 
        ' -dann nach Datum sortieren
        '----------------------------------------------------------------
        Dim ds As DataSet
        Dim SqlZeilen As New Text.StringBuilder
        Dim SqlZeilen2 As New Text.StringBuilder
        Dim SqlZeilen3 As New Text.StringBuilder
        Dim x As New Text.StringBuilder
        Dim y As New Text.StringBuilder
        Dim z As New Text.StringBuilder
        Dim txt As String = ""

        ' A disabled observation button also blocks calls from outside.
        If Not IsAllowSearchBeobachtungen Then Exit Sub
        'Bedingung prüfen
        If Aktenzeichen.Trim = "" And GUID_Empty(Wert(txtZentrale)) And Ringserie.Trim = "" And Ringnummer.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Suchkriterium angegeben", "Bitte geben Sie mindestens ein Suchkriterium an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            'Where-Klausel der Tabelle "tblDatenZusatz" hinzufügen
            If Aktenzeichen.Trim <> "" Then
                txt = Aktenzeichen.Trim.Replace("*", "%").Replace("'", "''")
                If z.Length > 0 Then z.Append(" AND ")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        z.Append("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & txt & "')")
                    Case Else
                        z.Append("tblDatenZusatz.Aktenzeichen LIKE '" & txt & "'")
                End Select
            End If

            'Where-Klausel der Tabelle "tblDaten" hinzufügen
            If Not GUID_Empty(Wert(txtZentrale)) Then
                txt = ""
                If IsSearchVerweise Then
                    txt = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
                Else
                    txt = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
                End If

                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("UPPER(tblDaten.Zentrale) IN (" & txt.ToUpper & ")")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & txt.ToUpper & ")")

                    Case Else
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("tblDaten.Zentrale IN (" & txt & ")")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("tblRingnummerAlias.Alias_Zentrale IN (" & txt & ")")
                End Select
            End If

            If Ringserie.Trim <> "" And Ringserie.Trim.ToLower <> "- keine Auswahl -".ToLower Then
                txt = Ringserie.Trim.Replace("*", "%").Replace("'", "''")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & txt & "')")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & txt & "')")

                    Case Else
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("tblDaten.Ringserie LIKE '" & txt & "'")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & txt & "'")
                End Select
            End If

            If Ringnummer.Trim <> "" Then
                txt = Ringnummer.Trim.Replace("*", "%").Replace("'", "''")
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.MSSQL, Enums.eDBMS.PostgreSQL
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & txt & "')")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & txt & "')")

                    Case Else
                        'Hauptdatensatz
                        If x.Length > 0 Then x.Append(" AND ")
                        x.Append("tblDaten.Ringnummer LIKE '" & txt & "'")

                        'Aliassätze
                        If y.Length > 0 Then y.Append(" AND ")
                        y.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & txt & "'")
                End Select
            End If

            'SQL-Zeilen erstellen
            If z.Length > 0 Then
                ' AND here, unlike the OR in SearchRinge, so an Aktenzeichen narrows the ring
                ' conditions instead of widening them.
                If SqlZeilen.Length > 0 Then SqlZeilen.Append(" AND ")
                SqlZeilen.Append(z.ToString)

                If SqlZeilen2.Length > 0 Then SqlZeilen2.Append(" AND ")
                SqlZeilen2.Append(z.ToString)
            End If

            If x.Length > 0 Then
                If SqlZeilen.Length > 0 Then SqlZeilen.Append(" AND ")
                SqlZeilen.Append("(" & x.ToString & ")")

                If SqlZeilen2.Length > 0 Then SqlZeilen2.Append(" AND ")
                SqlZeilen2.Append("(" & y.ToString & ")")
            End If

            'SQL-Zeilen erstellen
            SqlZeilen3.Append("SELECT TOP 1000 * FROM (")
            ' The GUID_Daten column makes SetSelectedItem take its GUID path for these results.
            SqlZeilen3.Append("SELECT TOP 1000 tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Zentrale + ' ' + tblDaten.Ringserie + ' ' + tblDaten.Ringnummer AS RingnummerText, ")
            SqlZeilen3.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen, tblDaten.Datum AS Datum ")
            SqlZeilen3.Append("FROM tblDaten ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            SqlZeilen3.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul & " AND NOT tblDaten.Ringnummer IS NULL ")
            If SqlZeilen.Length > 0 Then SqlZeilen3.Append(" AND (" & SqlZeilen.ToString & ") ")
            SqlZeilen3.Append("UNION ")
            SqlZeilen3.Append("SELECT TOP 1000 tblRingnummerAlias.GUID_Daten AS GUID_Daten, tblRingnummerAlias.Alias_Zentrale + ' ' + tblRingnummerAlias.Alias_Ringserie + ' ' + tblRingnummerAlias.Alias_Ringnummer AS RingnummerText, ")
            SqlZeilen3.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen, tblDaten.Datum AS Datum ")
            SqlZeilen3.Append("FROM tblRingnummerAlias ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten = tblDaten.GUID_Daten ")
            SqlZeilen3.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            SqlZeilen3.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul & " AND NOT tblRingnummerAlias.Ringnummer IS NULL ")
            If SqlZeilen2.Length > 0 Then SqlZeilen3.Append(" AND (" & SqlZeilen2.ToString & ") ")
            SqlZeilen3.Append(") A ")
            ' Sorting by ring text and then by date groups observations of one ring together in
            ' time order.
            SqlZeilen3.Append("ORDER BY A.RingnummerText, A.Datum ")
            ds = _App.Database.GetDataset(SqlZeilen3.ToString)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Me.Cursor = Cursors.Default : Me.UseWaitCursor = False : Exit Sub
            ' Recorded only after a successful query, for the check in frmSearchRing_Shown.
            _LastSearch = eLastSearch.Beobachtungen

            With GridGroupingControl
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .IsReadOnly = True
                .BeginUpdate()
                .SetDataSource(ds.Tables(0), False, True)
            End With

            SpaltenGewichteSetzen()
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected grid row into the result fields and returns False when nothing is
    ''' selected or the lookup query fails. Observation results carry GUID_Daten and are resolved
    ''' through tblDaten; ring results are read straight from the row's hidden columns.
    ''' </summary>
    Private Function SetSelectedItem() As Boolean
        '-------------------------------------------------------
        'Liest alle Daten des ausgewählten Rings
        '-------------------------------------------------------
        Dim ds As DataSet

        ' With no selection the dialog stays open, because the OK and double-click handlers only
        ' close on True.
        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return False

        If GridGroupingControl.Column_Contains("GUID_Daten") Then
            ' A null cell becomes "", which GUID_Empty then treats like no record.
            _SelectedGUID_Daten = NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString
            If Not GUID_Empty(_SelectedGUID_Daten) Then
                ' FormatGUID prepares the GUID literal for the current connection before it is
                ' placed into the WHERE clause.
                ds = _App.Database.GetDataset("SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer FROM tblDaten WHERE GUID_Daten=" & FormatGUID(_SelectedGUID_Daten, _App.Database.OLEDBConnection, ",", True))
                If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return False

                ' RingnummerData is set only when exactly one row matches the GUID.
                If ds.Tables(0).Rows.Count = 1 Then
                    _SelectedRingnummer = New clsBirdBaseRingnummer(_App)
                    With _SelectedRingnummer
                        .Zentrale = CStr(NZ(ds.Tables(0).Rows(0).Item("Zentrale"), ""))
                        .Ringserie = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringserie"), ""))
                        .Ringnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), ""))
                    End With
                End If
            End If
        Else
            ' Ring results have no GUID_Daten, so the ring is built from the hidden Zentrale,
            ' Ringserie and Ringnummer values of the row.
            _SelectedRingnummer = New clsBirdBaseRingnummer(_App)
            With _SelectedRingnummer
                .Zentrale = CStr(NZ(GridGroupingControl.AusgewaehlterWert(0, "Zentrale"), ""))
                .Ringserie = CStr(NZ(GridGroupingControl.AusgewaehlterWert(0, "Ringserie"), ""))
                .Ringnummer = CStr(NZ(GridGroupingControl.AusgewaehlterWert(0, "Ringnummer"), ""))
            End With
            ' Cleared so that GUID_Daten never carries a record from an earlier observation
            ' selection.
            _SelectedGUID_Daten = ""
        End If

        ' True once a row is selected and no query failed.
        Return True
    End Function

    Private Sub txtSuchmodus_ValueChanged(Sender As Object)
        FillRingserien()
    End Sub

#Region "Buttons Footer"
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        ' The caller sees Cancel and should ignore GUID_Daten and RingnummerData.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' OK closes only after the selection has been read, so the caller can use the result when
        ' DialogResult is OK.
        If Not SetSelectedItem() Then Exit Sub
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

#Region "Buttons und Komponentenevents"

    ''' <summary>
    ''' The handler name differs from the button, but it is bound to cmdSearchRing through Handles.
    ''' </summary>
    Private Sub cmdSearch2_Click(sender As Object, e As EventArgs) Handles cmdSearchRing.Click
        SearchRinge()
    End Sub

#End Region

#Region "Grid"
    ''' <summary>
    ''' Copies the saved setting into the check mark before each popup, so the menu shows the
    ''' current registry value.
    ''' </summary>
    Private Sub ContextMenu_Vorbereiten()
        _Menue.HakenSetzen(cMenu_SearchVerweise, IsSearchVerweise)
    End Sub

    Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        ' Same result as OK: the clicked row must be selected for SetSelectedItem to succeed.
        If Not SetSelectedItem() Then Exit Sub
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

    Private Sub KopfschaltflaecheEinrichten()
        ' cKnopfMenue is the id by which Root_CustomButtonClick recognizes this button among the
        ' header buttons.
        Kopfschaltflaechen.Anlegen(Root, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Filter), "Optionen der Suche", cKnopfMenue)
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        'Kopfknöpfchen verzweigen und eigene Behandlung erledigen
        If Kopfschaltflaechen.KennungVon(e) = cKnopfMenue Then
            ContextMenu_Vorbereiten()
            ' The popup opens near the top right of LayoutSuche; the offsets of 5 and 24 logical
            ' units are scaled by LogicalToDeviceUnits to the screen DPI.
            _ContextMenu_Optionen.ShowPopup(LayoutSuche, New Point(LayoutSuche.Width - LayoutSuche.LogicalToDeviceUnits(5), LayoutSuche.LogicalToDeviceUnits(24)))
        End If
    End Sub

    ''' <summary>
    ''' Gives each text column present in the current result the same fill weight of 50; Typ exists
    ''' only in ring results and Aktenzeichen only in observation results, so missing columns are
    ''' skipped.
    ''' </summary>
    Private Sub SpaltenGewichteSetzen()
        Dim namen() As String = {"RingnummerText", "Typ", "Aktenzeichen"}

        For Each s As String In namen
            If GridGroupingControl.Column_Contains(s) Then
                GridGroupingControl.SpalteFuellgewicht(s) = 50
            End If
        Next
    End Sub

    Private Sub cmdSearchBeobachtungen_Click(sender As Object, e As EventArgs) Handles cmdSearchBeobachtungen.Click
        SearchBeobachtungen()
    End Sub

    Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        ' Row headers are turned off in InitForm, but header cells are still skipped here.
        If e.IstZeilenkopf Then Exit Sub

        Select Case e.Spaltenname
            Case "Datum"
                ' formatiert dieses Datum je nach Inhalt
                'wenn Datum an Stelle 00:00 besteht normale Ansicht ansonsten volle Datumsanzeige
                If e.Anzeigewert.ToString.Contains("00:00:00") Then   ' nur ohne Zeitangabe
                    e.Format = "dd/MM/yyyy"
                Else
                    e.Format = "dd/MM/yyyy HH:mm"
                End If
            Case Else
                ' Other date columns show the time in 24-hour form.
                If e.Spaltentyp Is System.Type.GetType("System.DateTime") Then
                    e.Format = "dd/MM/yyyy HH:mm:ss"
                End If
        End Select

    End Sub

    ''' <summary>
    ''' When the form is shown, results from a search type that has since been disabled are cleared,
    ''' so the caller cannot pick such a row.
    ''' </summary>
    Private Sub frmSearchRing_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Select Case _LastSearch
            Case eLastSearch.Beobachtungen
                If Not Me.IsAllowSearchBeobachtungen Then
                    ResetGrid()
                End If

            Case eLastSearch.Ringe
                If Not Me.IsAllowSearchRinge Then
                    ResetGrid()
                End If
        End Select
    End Sub
End Class
End Namespace
