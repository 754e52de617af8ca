' Dialog form for finding ring numbers: the user gives a Zentrale, a ring series, a ring number
' and an Aktenzeichen, and a search fills a read-only grid either with distinct ring numbers or
' with single tblDaten records, each time together with matching rows from tblRingnummerAlias.
' Setting Application runs InitForm, which configures the grid and options menu, and then
' ResetForm loads the Zentrale list and shows an empty grid. Changing the Zentrale rebuilds the
' series list through FillRingserien, whose source and default depend on whether the Zentrale is
' the home one. OK or a double click runs SetSelectedItem, which stores the chosen ring and, for
' record results, its GUID_Daten, so the caller reads RingnummerData and GUID_Daten after
' DialogResult.OK. The "Verweiszentralen einschließen" toggle is kept in the registry and widens
' the Zentrale list used by the series query and by both searches.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsControls
Imports System.Text
Imports System.Windows.Forms

Namespace BirdBase
Public Class frmSearchRing : Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Every query in this form is limited to rows whose ID_AddIn equals this value, and the same
    ''' value is passed when the Zentrale list is loaded.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Registry section under which IsSearchVerweise is stored, together with the application
    ''' title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmSearchRing"

    ''' <summary>
    ''' Value members of the fixed "K.A." row (this constant) and "R.U." row (next constant) that
    ''' FillRingserien offers for non-home Zentralen when IsUseKARingserieForNotHomeZentralen is
    ''' set; cGUID_KA is also that list's default value.
    ''' </summary>
    Private Const cGUID_KA As String = "903F3F7B-AB07-426F-B102-3ABD8DC4EFF7"  'KA
    Private Const cGUID_RU As String = "40263644-B549-4962-9FCB-B4F4B470E6F4"  'RU

    ''' <summary>
    ''' Application context; database, options, resources and registry are all reached through it,
    ''' so it must be set (via the constructor) before any other member runs.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Result of the dialog, written only by SetSelectedItem; stays Nothing until a row is
    ''' accepted.
    ''' </summary>
    Private _SelectedRingnummer As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer = Nothing
    ''' <summary>
    ''' GUID_Daten of the accepted row when the result came from SearchBeobachtungen; set to "" when
    ''' a ring-number row was accepted.
    ''' </summary>
    Private _SelectedGUID_Daten As String = ""

    ''' <summary>
    ''' Which search last filled the grid; Nothing (0) means none yet, and frmSearchRing_Shown uses
    ''' it to clear results of a search that has since been disabled.
    ''' </summary>
    Private _LastSearch As eLastSearch = Nothing

    ''' <summary>
    ''' Options menu opened from cmdMenu; it holds the single Verweis toggle.
    ''' </summary>
    Private WithEvents _ContextMenu_Optionen As New ContextMenuStrip()
    ''' <summary>
    ''' Tag and key of the toggle item: 1000 * 100 + 1 = 100001; its string form "100001" is used to
    ''' find the item again when the menu opens.
    ''' </summary>
    Private Const cMenu_SearchVerweise As Integer = 1000 * 100 + 1

    Private Enum eLastSearch
        Ringe = 1
        Beobachtungen = 2
    End Enum

    ''' <summary>
    ''' Mirrors the enabled state of the ring search button; SearchRinge checks it as well, so
    ''' disabling it also blocks calls made from code.
    ''' </summary>
    Public Property IsAllowSearchRinge() As Boolean
        Get
            Return cmdSearchRing.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdSearchRing.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the record search button the same way; SearchBeobachtungen checks it before doing
    ''' anything.
    ''' </summary>
    Public Property IsAllowSearchBeobachtungen() As Boolean
        Get
            Return cmdSearchBeobachtungen.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdSearchBeobachtungen.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' GUID_Daten of the accepted record, read by the caller after DialogResult.OK; empty when a
    ''' ring-number row was accepted.
    ''' </summary>
    Public ReadOnly Property GUID_Daten() As String
        Get
            Return _SelectedGUID_Daten
        End Get
    End Property

    ''' <summary>
    ''' Ring number of the accepted row as built by SetSelectedItem.
    ''' </summary>
    Public ReadOnly Property RingnummerData() As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer
        Get
            Return _SelectedRingnummer
        End Get
    End Property

    ''' <summary>
    ''' The Zentrale box's value, a GUID, used to look the Zentrale up in BirdBaseZentralen.
    ''' </summary>
    Private ReadOnly Property GUID_Zentrale() As String
        Get
            Return txtZentrale.Value
        End Get
    End Property
    ''' <summary>
    ''' Uses Text rather than Value, unlike the other boxes; the searches compare it with "- keine
    ''' Auswahl -" and otherwise put it into a LIKE pattern on the series name.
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

    ''' <summary>
    ''' Stored per application title as "1" or "0" with "0" as default; CBool turns "1" into True.
    ''' Each read and write goes to the registry, so the choice survives closing the form.
    ''' </summary>
    Private Property IsSearchVerweise() As Boolean
        Get
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSearchVerweise", "0"))
        End Get
        Set(ByVal value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSearchVerweise", CStr(IIf(value = True, "1", "0")))
        End Set
    End Property

    ''' <summary>
    ''' Setting this always reruns InitForm, so it both stores the context and rebuilds menu, grid
    ''' settings and Zentrale list.
    ''' </summary>
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = Value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must come first because the Application setter calls InitForm, which
    ''' works on the designer controls.
    ''' </summary>
    Public Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub


    ''' <summary>
    ''' Reached from the Application setter and needs _App set. Applies the application's view
    ''' options to the grid, hides the key columns and hooks the width handler, then resets the
    ''' form.
    ''' </summary>
    Public Sub InitForm()
        cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.einstellungen_allgemein)

        CreateContextMenu()

        With GridGroupingControl

            .AppTitle = _App.Version.AppTitle

            .ShowRowHeaders = False

            .IsUseInternColumnRemove = False
            .IsUseInternColumnSelection = False

            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowEnableFilterBar = False

            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' These columns stay in the data source so SetSelectedItem can read them, but they are
            ' not displayed; only the combined text, Typ and, for record results, Aktenzeichen and
            ' Datum show.
            .ExcludeColumns.Add("Ringnummer")
            .ExcludeColumns.Add("Zentrale")
            .ExcludeColumns.Add("Ringserie")
            .ExcludeColumns.Add("GUID_Daten")

            ' Captions for the combined text column and the Typ column, whose values are
            ' "Ringnummer" or "Alias-Ringnummer".
            .ColumnCaptions_Set("RingnummerText", "Ringnummer")
            .ColumnCaptions_Set("Typ", "Ringtyp")

        End With

        ' Column widths are computed on demand by TableModel_QueryColWidth as shares of the grid
        ' width.
        AddHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

        ResetForm()
    End Sub

#Region "Kontextmenu"
    ''' <summary>
    ''' Rebuilds the options menu from scratch; Items.Clear keeps repeated InitForm calls from
    ''' adding the toggle twice.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim cControls As New NORNERIO.Standard.Components.clsControls
        If _App Is Nothing Then Exit Sub

        With _ContextMenu_Optionen
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        ' The item gets cMenu_SearchVerweise both as its key string and as its tag; Menu_Clicked
        ' dispatches on the tag, the Opening handler looks it up by the key.
        cControls.AddToolStripMenuItem(_ContextMenu_Optionen, cMenu_SearchVerweise.ToString, "Verweiszentralen einschließen", cMenu_SearchVerweise, Nothing, "Schließt Zentrale, die als Verweis gesetzt sind in die Suche mit ein.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
    End Sub
    ''' <summary>
    ''' Reads the tag of the clicked item; a sender that is not a menu item or a tag that is not a
    ''' number makes the handler return without action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oTag As Object = Nothing

        Dim selectedMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If selectedMenuItem Is Nothing = False Then
            oTag = selectedMenuItem.Tag
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub
        Dim eMenu As Integer = CInt(oTag)

        Select Case eMenu
            ' Flipping the setting changes which Zentralen the series query covers, so the series
            ' list is rebuilt and the ring number cleared so no stale criterion remains.
            Case cMenu_SearchVerweise
                IsSearchVerweise = Not IsSearchVerweise
                FillRingserien()
                txtRingnummer.Value = ""
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Returns the form to its start state: Zentrale list reloaded with nothing chosen, series list
    ''' emptied, ring number cleared and an empty grid.
    ''' </summary>
    Public Sub ResetForm()
        FillZentralen()
        txtRingserie.ClearDataTable()
        txtRingnummer.Value = ""

        ResetGrid()
    End Sub
    Public Sub ResetGrid()
        ' WHERE 1=0 returns no rows but keeps the two column names, so the grid gets the
        ' ring-number layout without data.
        Dim DataSet As DataSet = _App.Database.GetDataset("SELECT '' AS RingnummerText,'' AS Typ FROM tblDaten WHERE 1=0")
        With GridGroupingControl
            ' Display options are read again on each reset, so changed application options apply
            ' without rebuilding the form.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsReadOnly = True

            ' BeginUpdate and EndUpdate(True) wrap the data source swap so the grid repaints once.
            .BeginUpdate()
            .SetDataSource(DataSet.Tables(0), False, True)
        End With
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the Zentralen for this module into the Zentrale box, showing only the display member
    ''' column.
    ''' </summary>
    Private Sub FillZentralen()
        Dim StandardColumns As New List(Of String)

        StandardColumns.Clear()
        StandardColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))

        Dim ctl As FilterTextBox = txtZentrale
        With ctl
            ' Type 2 is the same value FillRingserien uses for the home-Zentrale and K.A. series
            ' lists.
            .Type = 2
            .OwnerForm = ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), StandardColumns)
            .IsShowAllIfOnlyOneLeft = True
        End With
        ' Refresh runs only when the box reports it is needed after getting the new table.
        If txtZentrale.MustRefresh = True Then txtZentrale.Refresh()

        ' The empty GUID means no Zentrale chosen; FillRingserien and both searches treat it as
        ' "no Zentrale criterion".
        txtZentrale.Value = Guid.Empty.ToString
        txtRingserie.Value = ""
    End Sub
    ''' <summary>
    ''' Each Zentrale change rebuilds the series list for the new Zentrale.
    ''' </summary>
    Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
        FillRingserien()
    End Sub
    ''' <summary>
    ''' Rebuilds the series box for the current Zentrale in one of three ways: a home Zentrale reads
    ''' tblRingserien plus a "- keine Auswahl -" row; a non-home Zentrale with the K.A. option gets
    ''' only the two fixed rows; any other non-home Zentrale gets the distinct series names used in
    ''' tblDaten, with the name as value, plus the placeholder.
    ''' </summary>
    Private Sub FillRingserien()
        Dim SQL As New System.Text.StringBuilder
        Dim StandardColumns As New List(Of String)
        Dim DataTable As DataTable
        Dim DataRow As DataRow
        Dim GUID_Ringserie_NichtZentrale_DefaultValue As String = Guid.Empty.ToString

        ' The previous table is disposed and detached first, so an empty Zentrale leaves the box
        ' with no list at all.
        If txtRingserie.DataTable Is Nothing = False Then
            txtRingserie.DataTable?.Dispose()
            txtRingserie.DataTable = Nothing
        End If

        If clsGlobalFunctions.GUID_Empty(txtZentrale.Value) = True Then
            Exit Sub
        End If

        ' SQL fragment placed inside IN (...); with IsSearchVerweise it also covers Zentralen set
        ' as Verweis.
        Dim SQLZentralen = ""
        If IsSearchVerweise = True Then
            SQLZentralen = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
        Else
            SQLZentralen = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
        End If

        ' Home series have their own GUID_Ringserie in tblRingserien, so here the value member is
        ' a real GUID.
        If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale = True Then
            SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            SQL.Append("FROM tblRingserien ")
            SQL.Append("WHERE Zentrale IN (" & SQLZentralen.Trim & ") AND ID_AddIn=" & cID_Modul.ToString)

            DataTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

            ' Placeholder at index 0 with the empty GUID, matching the default set at the end, so
            ' no series is preselected.
            DataRow = DataTable.NewRow
            DataRow("Ringserie") = "- keine Auswahl -"
            DataRow("GUID_Ringserie") = Guid.Empty.ToString
            DataTable.Rows.InsertAt(DataRow, 0)
        Else
            If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen = True Then
                ' WHERE 1=0 yields only an empty table with the Ringserie and GUID_Ringserie
                ' columns, into which the fixed rows are inserted.
                SQL.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                SQL.Append("FROM tblRingserien ")
                SQL.Append("WHERE 1=0")
                DataTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

                DataRow = DataTable.NewRow
                DataRow("Ringserie") = "K.A."
                DataRow("GUID_Ringserie") = cGUID_KA
                DataTable.Rows.InsertAt(DataRow, 0)

                ' Inserted at index 0 after K.A., so R.U. ends up first and K.A. second; K.A.
                ' becomes the default below.
                DataRow = DataTable.NewRow
                DataRow("Ringserie") = "R.U."
                DataRow("GUID_Ringserie") = cGUID_RU
                DataTable.Rows.InsertAt(DataRow, 0)

                GUID_Ringserie_NichtZentrale_DefaultValue = cGUID_KA
            Else
                ' Here the value member is the series text itself, so the selected value is a name
                ' rather than a GUID.
                SQL.Append("SELECT DISTINCT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                SQL.Append("FROM tblDaten ")
                SQL.Append("WHERE Zentrale IN (" & SQLZentralen.Trim & ") AND ID_AddIn=" & cID_Modul.ToString)
                DataTable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

                DataRow = DataTable.NewRow
                DataRow("Ringserie") = "- keine Auswahl -"
                DataRow("GUID_Ringserie") = Guid.Empty.ToString
                DataTable.Rows.InsertAt(DataRow, 0)
            End If
        End If

        StandardColumns.Add("Ringserie")

        With txtRingserie
            .IsReadOnly = False
            ' Type 2 for the home and K.A. lists, 1 for the list taken from tblDaten; the same
            ' conditions chose the query above.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale = True Then
                .Type = 2
            Else
                If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen = True Then
                    .Type = 2
                Else
                    .Type = 1
                End If
            End If
            .OwnerForm = ParentForm
            .AddDataTable(DataTable, "Ringserie", "GUID_Ringserie", StandardColumns)
            .IsShowAllIfOnlyOneLeft = True
        End With
        If txtRingserie.MustRefresh = True Then txtRingserie.Refresh()

        ' Guid.Empty selects the placeholder row; in the K.A. case cGUID_KA selects the "K.A."
        ' row.
        txtRingserie.Value = GUID_Ringserie_NichtZentrale_DefaultValue
    End Sub

    ''' <summary>
    ''' Builds one statement that searches ring numbers in tblDaten and tblRingnummerAlias and lists
    ''' each ring once per branch. The Aktenzeichen forms one condition group, Zentrale, series and
    ''' number together form the other; parts within a group are joined with AND, the two groups
    ''' with OR.
    ''' </summary>
    Public Sub SearchRinge()
        Dim DataSet As DataSet
        Dim SQLDaten_Zentrale As New System.Text.StringBuilder
        Dim SQLDaten_Ring As New System.Text.StringBuilder
        Dim SQLDaten_Zusatz As New System.Text.StringBuilder

        Dim SQLAlias_Zentrale As New System.Text.StringBuilder
        Dim SQLAlias_Ring As New System.Text.StringBuilder

        Dim SQLFilter_Zusatz As New System.Text.StringBuilder
        Dim SQLFilter_Zentrale As New System.Text.StringBuilder

        Dim SQL As New System.Text.StringBuilder
        Dim testValue As String = ""

        ' Respects the disabled button even when called from code.
        If IsAllowSearchRinge = False Then Exit Sub

        ' At least one criterion is required; otherwise only a message is shown and the grid keeps
        ' its content.
        If Aktenzeichen.Trim = "" And clsGlobalFunctions.GUID_Empty(txtZentrale.Value) = True And Ringserie.Trim = "" And Ringnummer.Trim = "" Then
            MessageBox.Show("Bitte geben Sie mindestens ein Suchkriterium an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        If Aktenzeichen.Trim <> "" Then
            ' "*" becomes the SQL wildcard "%" and single quotes are doubled so the value stays
            ' inside its literal, e.g. "AB*" becomes "AB%".
            testValue = Aktenzeichen.Trim.Replace("*", "%").Replace("'", "''")
            If SQLDaten_Zusatz.Length > 0 Then SQLDaten_Zusatz.Append(" AND ")

            ' For SQL Server and Access both sides are uppercased, making the match
            ' case-insensitive; other DBMS compare the values as stored.
            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLDaten_Zusatz.Append("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLDaten_Zusatz.Append("tblDatenZusatz.Aktenzeichen LIKE '" & testValue & "'")
            End Select
        End If

        ' The Zentrale criterion applies only when a Zentrale is chosen; the same list filters
        ' tblDaten.Zentrale and tblRingnummerAlias.Alias_Zentrale.
        If clsGlobalFunctions.GUID_Empty(txtZentrale.Value) = False Then
            testValue = ""

            If IsSearchVerweise = True Then
                testValue = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
            Else
                testValue = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
            End If

            If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    ' The list is uppercased in .NET because the column is uppercased in SQL.
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Zentrale) IN (" & testValue.ToUpper & ")")
                Case Else
                    SQLDaten_Zentrale.Append("tblDaten.Zentrale IN (" & testValue & ")")
            End Select

            If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & testValue.ToUpper & ")")
                Case Else
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Zentrale IN (" & testValue & ")")
            End Select
        End If

        ' The placeholder row's text is ignored, compared without regard to case.
        If Ringserie.Trim <> "" And Ringserie.Trim.ToLower <> "- keine Auswahl -".ToLower Then
            testValue = Ringserie.Trim.Replace("*", "%").Replace("'", "''")

            If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLDaten_Zentrale.Append("tblDaten.Ringserie LIKE '" & testValue & "'")
            End Select

            If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & testValue & "'")
            End Select
        End If

        If Ringnummer.Trim <> "" Then
            testValue = Ringnummer.Trim.Replace("*", "%").Replace("'", "''")

            ' For the home Zentrale leading zeros are dropped, e.g. "00123" becomes "123"; an
            ' input of only zeros becomes empty.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).IsHomeZentrale = True Then
                Do While testValue.StartsWith("0")
                    testValue = testValue.Substring(1)
                Loop
            End If

            If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLDaten_Zentrale.Append("tblDaten.Ringnummer LIKE '" & testValue & "'")
            End Select

            If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & testValue & "'")
            End Select
        End If

        ' The Aktenzeichen group goes into both filters unchanged, since both branches join
        ' tblDatenZusatz.
        If SQLDaten_Zusatz.Length > 0 Then
            If SQLFilter_Zusatz.Length > 0 Then SQLFilter_Zusatz.Append(" OR ")
            SQLFilter_Zusatz.Append(SQLDaten_Zusatz.ToString)

            If SQLFilter_Zentrale.Length > 0 Then SQLFilter_Zentrale.Append(" OR ")
            SQLFilter_Zentrale.Append(SQLDaten_Zusatz.ToString)
        End If

        ' The tblDaten branch gets the tblDaten conditions and the alias branch the matching alias
        ' conditions; both builders are filled side by side, so they are empty or filled together.
        ' Joined with OR: Aktenzeichen "A1" with ring number "5" returns rows matching either.
        If SQLDaten_Zentrale.Length > 0 Then
            If SQLFilter_Zusatz.Length > 0 Then SQLFilter_Zusatz.Append(" OR ")
            SQLFilter_Zusatz.Append("(" & SQLDaten_Zentrale.ToString & ")")

            If SQLFilter_Zentrale.Length > 0 Then SQLFilter_Zentrale.Append(" OR ")
            SQLFilter_Zentrale.Append("(" & SQLAlias_Zentrale.ToString & ")")
        End If

        ' The outer TOP 1000 caps the combined result and each branch is capped at 1000 too; since
        ' Typ differs between branches, a ring found in both appears once per Typ.
        SQL.Append("SELECT TOP 1000 * FROM (") '--> Limitierung auf 1000 Einträge

        SQL.Append("SELECT DISTINCT TOP 1000 tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer,")
        SQL.Append("tblDaten.Zentrale + ' ' + tblDaten.Ringserie + ' ' + tblDaten.Ringnummer AS RingnummerText, 'Ringnummer' AS Typ ")
        SQL.Append("FROM tblDaten ")
        SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        ' Rows without a ring number are never listed.
        SQL.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul.ToString & " AND NOT tblDaten.Ringnummer IS NULL ")
        If SQLFilter_Zusatz.Length > 0 Then SQL.Append(" AND (" & SQLFilter_Zusatz.ToString & ") ")

        SQL.Append("UNION ")

        SQL.Append("SELECT DISTINCT TOP 1000 tblRingnummerAlias.Alias_Zentrale AS Zentrale, tblRingnummerAlias.Alias_Ringserie AS Ringserie, tblRingnummerAlias.Alias_Ringnummer AS Ringnummer,")
        SQL.Append("tblRingnummerAlias.Alias_Zentrale + ' ' + tblRingnummerAlias.Alias_Ringserie + ' ' + tblRingnummerAlias.Alias_Ringnummer AS RingnummerText, 'Alias-Ringnummer' AS Typ ")
        SQL.Append("FROM tblRingnummerAlias ")
        ' Alias rows are joined back to tblDaten so the module filter and the owning record's
        ' Aktenzeichen apply to them.
        SQL.Append("LEFT OUTER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten = tblDaten.GUID_Daten ")
        SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        SQL.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul.ToString & " AND NOT tblRingnummerAlias.Ringnummer IS NULL ")
        If SQLFilter_Zentrale.Length > 0 Then SQL.Append(" AND (" & SQLFilter_Zentrale.ToString & ") ")

        SQL.Append(") A ")
        SQL.Append("ORDER BY A.Zentrale, A.Ringserie, A.Ringnummer ")

        'Suche in der Datenbank
        DataSet = _App.Database.GetDataset(SQL.ToString)
        ' Remembered for frmSearchRing_Shown.
        _LastSearch = eLastSearch.Ringe

        'GridGroupingControl Initialisieren
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True

            .BeginUpdate()
            .SetDataSource(DataSet.Tables(0), False, True)
        End With
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' Uses the same criteria as SearchRinge but returns one row per record (GUID_Daten, ring text,
    ''' Aktenzeichen, Datum) from tblDaten and from alias rows, and joins the Aktenzeichen group and
    ''' the ring group with AND, so every given criterion must match.
    ''' </summary>
    Public Sub SearchBeobachtungen()
        Dim DataSet As DataSet
        Dim SQLDaten_Zentrale As New System.Text.StringBuilder
        Dim SQLDaten_Ring As New System.Text.StringBuilder
        Dim SQLDaten_Zusatz As New System.Text.StringBuilder

        Dim SQLAlias_Zentrale As New System.Text.StringBuilder
        Dim SQLAlias_Ring As New System.Text.StringBuilder

        Dim SQLFilter_Zusatz As New System.Text.StringBuilder
        Dim SQLFilter_Zentrale As New System.Text.StringBuilder

        Dim SQL As New System.Text.StringBuilder
        Dim testValue As String = ""

        If IsAllowSearchBeobachtungen = False Then Exit Sub

        If Aktenzeichen.Trim = "" And clsGlobalFunctions.GUID_Empty(txtZentrale.Value) = True And Ringserie.Trim = "" And Ringnummer.Trim = "" Then
            MessageBox.Show("Bitte geben Sie mindestens ein Suchkriterium an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        If Aktenzeichen.Trim <> "" Then
            testValue = Aktenzeichen.Trim.Replace("*", "%").Replace("'", "''")
            If SQLDaten_Zusatz.Length > 0 Then SQLDaten_Zusatz.Append(" AND ")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    SQLDaten_Zusatz.Append("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & testValue & "')")
                Case Else
                    SQLDaten_Zusatz.Append("tblDatenZusatz.Aktenzeichen LIKE '" & testValue & "'")
            End Select
        End If

        If clsGlobalFunctions.GUID_Empty(txtZentrale.Value) = False Then
            testValue = ""

            If IsSearchVerweise = True Then
                testValue = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
            Else
                testValue = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
            End If

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Zentrale) IN (" & testValue.ToUpper & ")")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & testValue.ToUpper & ")")
                Case Else
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("tblDaten.Zentrale IN (" & testValue & ")")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Zentrale IN (" & testValue & ")")
            End Select
        End If

        If Ringserie.Trim <> "" And Ringserie.Trim.ToLower <> "- keine Auswahl -".ToLower Then
            testValue = Ringserie.Trim.Replace("*", "%").Replace("'", "''")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & testValue & "')")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & testValue & "')")
                Case Else
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("tblDaten.Ringserie LIKE '" & testValue & "'")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & testValue & "'")
            End Select
        End If

        If Ringnummer.Trim <> "" Then
            testValue = Ringnummer.Trim.Replace("*", "%").Replace("'", "''")

            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & testValue & "')")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & testValue & "')")
                Case Else
                    If SQLDaten_Zentrale.Length > 0 Then SQLDaten_Zentrale.Append(" AND ")
                    SQLDaten_Zentrale.Append("tblDaten.Ringnummer LIKE '" & testValue & "'")

                    If SQLAlias_Zentrale.Length > 0 Then SQLAlias_Zentrale.Append(" AND ")
                    SQLAlias_Zentrale.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & testValue & "'")
            End Select
        End If

        ' AND here: Aktenzeichen "A1" with ring number "5" finds only records matching both.
        If SQLDaten_Zusatz.Length > 0 Then
            If SQLFilter_Zusatz.Length > 0 Then SQLFilter_Zusatz.Append(" AND ")
            SQLFilter_Zusatz.Append(SQLDaten_Zusatz.ToString)

            If SQLFilter_Zentrale.Length > 0 Then SQLFilter_Zentrale.Append(" AND ")
            SQLFilter_Zentrale.Append(SQLDaten_Zusatz.ToString)
        End If

        If SQLDaten_Zentrale.Length > 0 Then
            If SQLFilter_Zusatz.Length > 0 Then SQLFilter_Zusatz.Append(" AND ")
            SQLFilter_Zusatz.Append("(" & SQLDaten_Zentrale.ToString & ")")

            If SQLFilter_Zentrale.Length > 0 Then SQLFilter_Zentrale.Append(" AND ")
            SQLFilter_Zentrale.Append("(" & SQLAlias_Zentrale.ToString & ")")
        End If

        SQL.Append("SELECT TOP 1000 * FROM (") '--> Limitierung auf 1000 Einträge

        ' No DISTINCT in the branches; GUID_Daten makes each row a separate record and is what
        ' SetSelectedItem later looks up.
        SQL.Append("SELECT TOP 1000 tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Zentrale + ' ' + tblDaten.Ringserie + ' ' + tblDaten.Ringnummer AS RingnummerText, ")
        SQL.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen, tblDaten.Datum AS Datum ")
        SQL.Append("FROM tblDaten ")
        SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        SQL.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul.ToString & " AND NOT tblDaten.Ringnummer IS NULL ")
        If SQLFilter_Zusatz.Length > 0 Then SQL.Append(" AND (" & SQLFilter_Zusatz.ToString & ") ")

        SQL.Append("UNION ")

        ' Alias rows carry the owning record's GUID_Daten but show the alias ring text.
        SQL.Append("SELECT TOP 1000 tblRingnummerAlias.GUID_Daten AS GUID_Daten, tblRingnummerAlias.Alias_Zentrale + ' ' + tblRingnummerAlias.Alias_Ringserie + ' ' + tblRingnummerAlias.Alias_Ringnummer AS RingnummerText, ")
        SQL.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen, tblDaten.Datum AS Datum ")
        SQL.Append("FROM tblRingnummerAlias ")
        SQL.Append("LEFT OUTER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten = tblDaten.GUID_Daten ")
        SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        SQL.Append("WHERE tblDaten.ID_AddIn=" & cID_Modul.ToString & " AND NOT tblRingnummerAlias.Ringnummer IS NULL ")
        If SQLFilter_Zentrale.Length > 0 Then SQL.Append(" AND (" & SQLFilter_Zentrale.ToString & ") ")

        SQL.Append(") A ")
        ' Sorted by ring text, then date, so the records of one ring follow each other.
        SQL.Append("ORDER BY A.RingnummerText, A.Datum ")

        'Suche in der Datenbank
        DataSet = _App.Database.GetDataset(SQL.ToString)
        _LastSearch = eLastSearch.Beobachtungen

        'GridGroupingControl Initialisieren
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True

            .BeginUpdate()
            .SetDataSource(DataSet.Tables(0), False, True)
        End With

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()


        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' Copies the selected grid row into the result fields; with nothing selected it returns False,
    ''' which keeps the dialog open. Whether the grid has a GUID_Daten column tells the two result
    ''' layouts apart.
    ''' </summary>
    Private Function SetSelectedItem() As Boolean
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            Return False
        End If

        If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then
            _SelectedGUID_Daten = clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Daten"), "").ToString
            If clsGlobalFunctions.GUID_Empty(_SelectedGUID_Daten) = False Then
                ' The ring parts are read again from tblDaten by GUID, so an alias row yields the
                ' record's own ring number; the result is set only when exactly one row comes
                ' back, otherwise it is left as it was.
                Dim DataSet As DataSet = _App.Database.GetDataset("SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer FROM tblDaten WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_SelectedGUID_Daten, _App.Database.OLEDBConnection, ",", True))
                If DataSet.Tables(0).Rows.Count = 1 Then
                    _SelectedRingnummer = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
                    With _SelectedRingnummer
                        .Zentrale = CStr(clsGlobalFunctions.NZ(DataSet.Tables(0).Rows(0)("Zentrale"), ""))
                        .Ringserie = CStr(clsGlobalFunctions.NZ(DataSet.Tables(0).Rows(0)("Ringserie"), ""))
                        .Ringnummer = CStr(clsGlobalFunctions.NZ(DataSet.Tables(0).Rows(0)("Ringnummer"), ""))
                    End With
                End If
            End If
        Else
            ' Ring-number results carry the parts as hidden columns, so no database read is
            ' needed; GUID_Daten is cleared because such a row stands for a ring, not a record.
            _SelectedRingnummer = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
            With _SelectedRingnummer
                .Zentrale = CStr(clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Zentrale"), ""))
                .Ringserie = CStr(clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Ringserie"), ""))
                .Ringnummer = CStr(clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Ringnummer"), ""))
            End With

            _SelectedGUID_Daten = ""
        End If

        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the series list, as the Zentrale handler does.
    ''' </summary>
    Private Sub txtSuchmodus_ValueChanged(Sender As Object)
        FillRingserien()
    End Sub
    ''' <summary>
    ''' Cancel closes without touching the result properties.
    ''' </summary>
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' The dialog closes with OK only when a row was selected.
    ''' </summary>
    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        If SetSelectedItem() = False Then Exit Sub

        DialogResult = DialogResult.OK
        Close()
    End Sub
    Private Sub cmdSearch2_Click(sender As Object, e As EventArgs) Handles cmdSearchRing.Click
        SearchRinge()
    End Sub

    ''' <summary>
    ''' Syncs the check mark with the stored setting each time the menu opens; the item is found by
    ''' its key "100001".
    ''' </summary>
    Private Sub _ContextMenu_Optionen_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Optionen.Opening
        Dim mnu As ToolStripMenuItem

        mnu = CType(_ContextMenu_Optionen.Items(cMenu_SearchVerweise.ToString), ToolStripMenuItem)
        mnu.Checked = IsSearchVerweise
    End Sub

    ''' <summary>
    ''' A double click on a cell acts like OK.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        If SetSelectedItem() = False Then Exit Sub

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cmdMenu_Click(sender As Object, e As EventArgs) Handles cmdMenu.Click
        ' Anchors the menu 5 pixels left of the header's right edge and 24 pixels below its top,
        ' converted to screen coordinates; BelowLeft makes it extend down and to the left of that
        ' point.
        Dim point As Point = New Point(Header.Left + Header.Width - 5, Header.Top + 24)
        point = Header.PointToScreen(point)

        _ContextMenu_Optionen.Show(point, ToolStripDropDownDirection.BelowLeft)
    End Sub
    ''' <summary>
    ''' Spreads the grid width over the visible columns: with an Aktenzeichen column (record
    ''' results) indexes 1 to 3 get 32% each, otherwise indexes 1 and 2 get 50% each. With
    ''' ClientSize.Width 502 that is (502 - 2) * 0.32 = 160 or (502 - 2) * 0.5 = 250; other indexes
    ''' keep their default width.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case True
            Case GridGroupingControl.TableDescriptor.Columns.Contains("Aktenzeichen")
                Select Case e.Index
                    Case 1, 2, 3
                        e.Size = CInt((GridGroupingControl.ClientSize.Width - 2) * 0.32)
                        e.Handled = True
                End Select
            Case Else
                Select Case e.Index
                    Case 1, 2
                        e.Size = CInt((GridGroupingControl.ClientSize.Width - 2) * 0.5)
                        e.Handled = True
                End Select
        End Select
    End Sub

    Private Sub cmdSearchBeobachtungen_Click(sender As Object, e As EventArgs) Handles cmdSearchBeobachtungen.Click
        SearchBeobachtungen()
    End Sub

    ''' <summary>
    ''' Sets date display formats, only for data cells.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim Color As System.Drawing.Color = e.Style.TextColor
        Dim FormatString As String = e.Style.Format

        If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
            Select Case e.TableCellIdentity.Column.Name
                Case "Datum"
                    ' A value whose text contains "00:00:00", i.e. midnight, shows only the date;
                    ' any other time shows hours and minutes.
                    If e.Style.CellValue.ToString.Contains("00:00:00") Then
                        e.Style.Format = "dd/MM/yyyy"
                    Else
                        e.Style.Format = "dd/MM/yyyy HH:mm"
                    End If
                Case Else
                    ' Any other DateTime column is shown with a 24-hour time.
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = Type.GetType("System.DateTime") Then
                        e.Style.Format = "dd/MM/yyyy" & " " & "HH:mm:ss"
                    End If
            End Select

            ' Every data cell's style is marked handled, not only date cells.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The form instance keeps _LastSearch between showings; if the search type that filled the
    ''' grid has been disabled since, its results are cleared before the user sees them.
    ''' </summary>
    Private Sub frmSearchRing_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Select Case _LastSearch
            Case eLastSearch.Beobachtungen
                If IsAllowSearchBeobachtungen = False Then ResetGrid()
            Case eLastSearch.Ringe
                If IsAllowSearchRinge = False Then ResetGrid()
        End Select
    End Sub
End Class
End Namespace
