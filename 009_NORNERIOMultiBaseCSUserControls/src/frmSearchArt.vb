' Shows a dialog for searching the species table and returning the rows the user picks. The search
' text, category, taxon-type combo and the filter properties set by the caller feed Filter_Basis
' and RefreshList, which load a DataTable from Arten.GetSearchDataTable into the grid lstArten.
' Typing in the search box is debounced by a timer, while changes to either combo refresh the list
' at once. On OK, Enter or a double-click, SetSelectedItemsFromList copies IDs, system codes and
' paths into the Selected_* lists for the caller to read after the dialog closes. Column choice,
' window position and the last category are stored as form settings under cRegistryName, so they
' persist between uses.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Windows.Forms.Grid
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Text

Public Class frmSearchArt
    ''' <summary>
    ''' Key under which columns, the category and the window state are stored; every registry read
    ''' and write in this form uses it, so changing it loses saved user settings.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchArt"

    ''' <summary>
    ''' Every column the user may pick in the column selector; filled by SetStdFields and read
    ''' sorted through AllFields.
    ''' </summary>
    Private ReadOnly _AllFields As New clsCollection
    ''' <summary>
    ''' Default columns, used as the fallback "Columns" setting when nothing has been stored yet.
    ''' </summary>
    Private ReadOnly _StdFields As New clsCollection

    Private ReadOnly _Exclude_ID_Art As Integer = 0

    ''' <summary>
    ''' Current search result; owned by this form and disposed before each reload and in ClearData.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    Private _UseFilterArtenTyp As Boolean = False

    ''' <summary>
    ''' Set only after RefreshForm has finished; while it is False, txtSuchwert changes do not start
    ''' the refresh timer.
    ''' </summary>
    Private _IsFormLoaded As Boolean = False

    ''' <summary>
    ''' Starts True so the first RefreshForm fills the combos; set again whenever Kategorie_Init
    ''' changes.
    ''' </summary>
    Private _MustRefresh As Boolean = True

    ''' <summary>
    ''' Name of the column whose cells show the category icons; the cell-style handler compares it
    ''' with the current first visible column to move the image list when columns are reordered.
    ''' </summary>
    Private _KategorieIconsField As String = ""

    ''' <summary>
    ''' Zero means the caller preset no category, so the Kategorie_Init getter falls back to the
    ''' stored setting.
    ''' </summary>
    Private _Kategorie_Init As clsEnums.eKategorie = 0
    Private _Kategorie_Locked As Boolean = False

    Private _LastFilter As String = ""
    Private _LastKategorie As clsEnums.eKategorie = 0
    Private _Root_Gruppe As Integer = 0
    Private _Root_SystemCode As String = ""
    Private _OnlyFHH As Boolean = False
    Private _Include_DummyArt As Boolean = False
    Private _Include_Negativnachweis As Boolean = False
    Private _Include_NichtKartiert As Boolean = False
    Private _CanSearchChilds As Boolean = False
    ''' <summary>
    ''' Category of the list now shown; -1 until the first RefreshList, so the first RefreshForm
    ''' always finds it different from the combo and clears the search text.
    ''' </summary>
    Private _ID_Kategorie_List As clsEnums.eKategorie = CType(-1, clsEnums.eKategorie)

    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    Private WithEvents _Timer As Timer = Nothing
    Private _ImageList_KategorieIcons As ImageList = Nothing
    #Region "Eigenschaften"

    ''' <summary>
    ''' Lets the Kategorie_Init getter read the stored category at most once per instance.
    ''' </summary>
    Private _Kategorie_InitCacheLoaded As Boolean = False
    Private _Kategorie_InitCacheValue As clsEnums.eKategorie = clsEnums.eKategorie.Amphibien_Reptilien

#End Region

#Region "Konstruktor"

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        ' Must be set before the image lookups below, which go through Me.Application.
        Me._Application = Application

        cmdShowColumnSelector.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Filter)
        cmdRefreshData.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.ArrowCircleDouble)
        cmdResizeColumns.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.applicationresizegrid)

        ' The wait picture fills the form and covers the grid while RefreshForm is running.
        picWait.Dock = DockStyle.Fill

        ' The order of these images matters: the cell-style handler picks them by index, with
        ' index 7 used for the Nachweis icon and the others reached through category number minus
        ' one.
        _ImageList_KategorieIcons = New ImageList()
        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_point_art_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_line_art_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_polygon_art_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_point_biotop_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_line_biotop_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_polygon_biotop_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.map_polygon_flora_spezial_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Nachweis_19))
        End With

        ' Restores the saved size and position, defaulting to 800 by 550 centred on the screen;
        ' frmSearchArt_Closing saves them again.
        Me.Application.NetObjects.Controls.RestoreFormStatus(Me, Me.Application.Version.AppTitle, cRegistryName, 800, 550, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' Must run after InitializeComponent because it configures lstArten.
        SetStdFields()

    End Sub

    Public Overloads Sub Dispose()
        ' ClearData runs before MyBase.Dispose because it touches txtSuchwert and lstArten, which
        ' still have to exist.
        ClearData()
        If Not _DataTable Is Nothing Then _DataTable.Dispose()
        If Not _Timer Is Nothing Then
            _Timer.Stop()
            _Timer.Dispose()
        End If
        MyBase.Dispose()
        If Not _ImageList_KategorieIcons Is Nothing Then _ImageList_KategorieIcons.Dispose()
    End Sub

#End Region

#Region "Datenfunktionen"

    ''' <summary>
    ''' Löscht die übergebene Tabelle, entfernt die Datenquelle vom UserControl und löscht alle Items
    ''' </summary>
    ''' <remarks>Die Datatable wird gelöscht</remarks>
    Private Sub ClearData()
        ' The flag is switched off while the text is cleared so txtSuchwert_ValueChanged does not
        ' start the refresh timer, then restored to its previous value.
        Dim curIsFormLoaded As Boolean = _IsFormLoaded
        _IsFormLoaded = False

        txtSuchwert.Text = ""
        _IsFormLoaded = curIsFormLoaded

        lstArten.Table.SelectedRecords.Clear()

        ' The table is dropped without reloading; the grid is filled again only on the next
        ' RefreshList.
        If Not _DataTable Is Nothing Then _DataTable.Dispose()
        _DataTable = Nothing

    End Sub

#End Region

#Region "Laden der initialen Einstellungen"

    ''' <summary>
    ''' Returns the German caption for a column, or the field name itself when no caption is
    ''' registered, so unknown columns still get a readable header in the selector.
    ''' </summary>
    Public Function GetFieldCaption(FieldName As String) As String

        If ColumnCaption.ContainsKey(FieldName) Then
            Return ColumnCaption(FieldName)
        Else
            Return FieldName
        End If

    End Function

    ''' <summary>
    ''' Called only from the constructor; a second call would throw, because Dictionary.Add rejects
    ''' keys that are already present.
    ''' </summary>
    Private Sub SetStdFields()
        _StdFields.Clear()
        ' Standardfelder
        _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich", ",")

        _AllFields.Clear()
        ' Felder für Einzelauswahl
        _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Autor,Art_Subgenus,Art_Wissenschaftlich_Valid,Autor_Valid", ",")
        _AllFields.AddItemsToCollection("Art_User,Andere_Schreibweisen,wwSysCode", ",")
        _AllFields.AddItemsToCollection("Art_Kuerzel,SysCode,BfNCode", ",")
        _AllFields.AddItemsToCollection("Code_EU,Euring,SystemCode", ",")
        _AllFields.AddItemsToCollection("Gruppe,Gruppe_wiss", ",")
        _AllFields.AddItemsToCollection("Artentyp,Secundum", ",")
        _AllFields.AddItemsToCollection("Art_Kuerzel_BatBase,TaxaStatus", ",")

        ColumnCaption.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
        ColumnCaption.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
        ColumnCaption.Add("Art_Wissenschaftlich_Valid", "Artbezeichnung (gültig)")
        ColumnCaption.Add("Autor_Valid", "Autor (gültig)")
        ColumnCaption.Add("Art_Subgenus", "Artbezeichnung (mit Untergattung)")
        ColumnCaption.Add("Art_Kuerzel", "Artbezeichnung (Kürzel)")
        ColumnCaption.Add("Art_User", "Artbezeichnung (Benutzer)")
        ColumnCaption.Add("wwSysCode", "Syscode (weltweit)")
        ColumnCaption.Add("Gruppe_wiss", "Artengruppe (wissenschaftlich)")
        ColumnCaption.Add("Gruppe", "Artengruppe")
        ColumnCaption.Add("Art_Kuerzel_BatBase", "Kürzel (BatBase)")
        ColumnCaption.Add("BfNCode", "BfN-Code")
        ColumnCaption.Add("TaxaStatus", "Taxon-Status")
        ColumnCaption.Add("Artentyp", "Taxon-Typ")
        ColumnCaption.Add("Andere_Schreibweisen", "Artbezeichnung (andere)")
        ColumnCaption.Add("Code_EU", "Code_EU")

        ' Standard und alle Felder setzen, um die Möglichkeit der Benutzerauswahl in der Spaltenauswahl zu haben.
        With lstArten
            .RegistryName = cRegistryName
            .RegistryType = ""

            ' The grid gets both lists so it can offer the column selection itself; the captions
            ' dictionary is shared by reference with the grid.
            .SetStdColumns(_StdFields.Collection)
            .SetAllColumns(_AllFields.Collection)
            .ColumnCaptions = ColumnCaption

        End With

    End Sub


    ''' <summary>
    ''' Builds the WHERE fragment passed to GetSearchDataTable from the form's filter properties,
    ''' joining each active condition with " AND ". When no condition applies, it returns an empty
    ''' string.
    ''' </summary>
    Private Function Filter_Basis() As String
        Dim _SQL As New StringBuilder

        If _Exclude_ID_Art > 0 Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("tblArten.ID_Art <> " & _Exclude_ID_Art)
        End If

        ' Unless the matching Include_ property is True, each fixed block of seven IDs is
        ' excluded.
        If Not Include_DummyArt Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("NOT tblArten.ID_Art IN (9999991,9999992,9999993,9999994,9999995,9999996,9999997)")
        End If

        If Not Include_Negativnachweis Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("NOT tblArten.ID_Art IN (10000001,10000002,10000003,10000004,10000005,10000006,10000007)")
        End If

        If Not Include_NichtKartiert Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("NOT tblArten.ID_Art IN (10000011,10000012,10000013,10000014,10000015,10000016,10000017)")
        End If

        If _OnlyFHH Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("tblArten.ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS)")
        End If

        ' A non-empty Root_SystemCode takes precedence, and Root_Gruppe is then ignored. Single
        ' quotes are doubled for the SQL literal, so a root of A'B becomes SystemCode LIKE
        ' 'A''B%', which is a prefix match on the subtree.
        If _Root_SystemCode.Trim <> "" Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            _SQL.Append("tblArten.SystemCode LIKE '" & _Root_SystemCode.Replace("'", "''") & "%'")

        Else

            If _Root_Gruppe > 0 Then
                If _SQL.Length > 0 Then _SQL.Append(" AND ")
                _SQL.Append("tblArten.ID_Gruppe = " & _Root_Gruppe)
            End If

        End If

        If UseFilterArtentyp Then
            If _SQL.Length > 0 Then _SQL.Append(" AND ")
            ' The clause text comes straight from the options and is inserted unchanged.
            _SQL.Append(Application.Optionen.Options.ID_Artentyp_Where_Clause_DataBase)
        End If

        ' A taxon-type value of 0 (set by FillCombos) or a non-numeric value adds no condition.
        Dim _id_ArtenTyp As String = cboArtenTyp.Value
        If IsNumber(_id_ArtenTyp) Then
            If CInt(_id_ArtenTyp) <> 0 Then
                If _SQL.Length > 0 Then _SQL.Append(" AND ")
                _SQL.Append("tblArten.ID_ArtenTyp=" & _id_ArtenTyp)
            End If
        End If

        Return _SQL.ToString()
    End Function

    ''' <summary>
    ''' Runs on every RefreshList, so option changes made elsewhere are picked up on the next
    ''' reload.
    ''' </summary>
    Private Sub SetGridOptions()
        With lstArten
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .IsShowFilterBar = False
            ' Copies this form's MultiSelect property onto the grid; it must be set before the
            ' dialog is shown to take effect.
            .MultiSelect = MultiSelect
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False

            'allow the sorting
            .TableOptions.AllowSortColumns = True

            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
        End With

        ' ClearStyles comes first so that repeated calls do not stack duplicate styles. Invalid
        ' taxa are struck through and synonyms are shown in italics.
        If Application.Optionen.Options.IsUseListItemStyles Then
            With lstArten
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaUngueltig, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaSynonym, Nothing, FontStyle.Italic)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Reloads the grid from the database with the current search text, filter and category. It
    ''' does nothing while the category combo holds no number, for example before FillCombos has
    ''' run.
    ''' </summary>
    Private Sub RefreshList()
        If Not IsNumber(cboKategorie.Value) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        If Not _DataTable Is Nothing Then _DataTable.Dispose()
        _DataTable = Nothing

        ' The filter and category are remembered in _LastFilter and _LastKategorie.
        _LastFilter = Filter_Basis()
        _LastKategorie = CInt(cboKategorie.Value)

        _DataTable = Application.NetObjects.Arten.GetSearchDataTable(txtSuchwert.Value, _LastFilter, _LastKategorie)

        SetGridOptions()

        With lstArten
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .BeginUpdate()
            ' The icon column can only be found after the data source has set up the columns, so
            ' the image list is attached inside the same BeginUpdate/EndUpdate block.
            .SetDataSource(_DataTable, False, True)

            _KategorieIconsField = FirstVisibleField
            If lstArten.TableDescriptor.Columns.Contains(_KategorieIconsField) Then
                lstArten.TableDescriptor.Columns(_KategorieIconsField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
            End If

            .EndUpdate(True)
            .Refresh()

            .Table.SelectedRecords.Clear()
            ' Always starts with the first record selected, so Enter or OK right after a search
            ' returns the top hit.
            If .Table.Records.Count > 0 Then .Table.SelectedRecords.Add(.Table.Records(0))
        End With

        ' Records which category the grid now holds; RefreshForm compares the combo against this
        ' and Selected_ID_Kategorie returns it.
        _ID_Kategorie_List = CInt(cboKategorie.Value)

        If lstArten.Table.Records.Count > 0 Then

            ' Reaching MaxSearchTableRows means the query was probably truncated, so the count is
            ' shown with a warning icon. For example, with a limit of 1000 and 1000 rows, the
            ' label reads "1.000 Treffer (Achtung ...)".
            If _DataTable.Rows.Count >= Application.NetObjects.Arten.MaxSearchTableRows Then
                lblSearchResults.Text = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lstArten.Table.Records.Count) + " Treffer (Achtung: Datensatzbegrenzung auf " + CStr(Application.NetObjects.Arten.MaxSearchTableRows) + " Elemente)"
                lblSearchResults.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.alert_circle)
            Else
                lblSearchResults.Text = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lstArten.Table.Records.Count) + " Treffer"
                lblSearchResults.Image = Nothing
            End If

            lstArten.Table.Records(0).SetSelected(True)
        Else
            lblSearchResults.Text = "Keine Treffer"
            lblSearchResults.Image = Nothing
        End If

        ' The scientific name is the default sort only when neither the user nor the saved layout
        ' has sorted any column.
        If lstArten.TableDescriptor.SortedColumns.Count = 0 Then
            lstArten.SortColumn("Art_Wissenschaftlich", False)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Removes a column from the stored column list and reloads. The stored list is read with the
    ''' standard fields joined by "|" as its default. Names are compared case-insensitively, and
    ''' empty entries are dropped. For example, with "Art_Deutsch|Gruppe|Autor" stored, removing
    ''' "gruppe" saves "Art_Deutsch|Autor". When the name is not found, nothing is saved and nothing
    ''' is reloaded.
    ''' </summary>
    Public Sub RemoveColumn(ColumnName As String)
        Dim StoredCols As String

        Dim _IsColumnFound As Boolean = False
        Dim _NewCols As New StringBuilder
        Dim AllCols As String
        For Each AllCols In StdFields
            If _NewCols.ToString = "" Then
                _NewCols.Append(AllCols.ToString.Trim)
            Else
                _NewCols.Append("|" & AllCols.ToString.Trim)
            End If
        Next
        StoredCols = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", _NewCols.ToString)
        _NewCols.Clear()

        Dim _Cols() As String
        _Cols = StoredCols.Split(CChar("|"))

        Dim Col As String
        For Each Col In _Cols
            If Col.Trim = "" Then
                ' nichts tun
            ElseIf Col.Trim.ToLower = ColumnName.Trim.ToLower Then
                _IsColumnFound = True
            Else
                If _NewCols.ToString = "" Then
                    _NewCols.Append(Col.ToString.Trim)
                Else
                    _NewCols.Append("|" & Col.ToString.Trim)
                End If

            End If
        Next

        If _IsColumnFound Then
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", _NewCols.ToString)
            RefreshList()
        End If

    End Sub

    ''' <summary>
    ''' Opens the column dialog with every field from AllFields under the single type
    ''' "Beobachtungen". A field is checked when it appears in the stored column list. The dialog
    ''' instance is created once and reused; its Apply button is handled by
    ''' _ColSelection_ApplyButtonClick.
    ''' </summary>
    Public Sub ShowColumnSelector()
        Dim AllCols As String
        Dim SelectedCols As String
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = Application
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Refresh()

        _ColSelection.ClearTypes()

        Dim _NewCols As New StringBuilder
        For Each AllCols In StdFields
            If _NewCols.ToString = "" Then
                _NewCols.Append(AllCols.ToString.Trim)
            Else
                _NewCols.Append("|" & AllCols.ToString.Trim)
            End If
        Next
        SelectedCols = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", _NewCols.ToString)

        Dim _Cols() As String
        _Cols = SelectedCols.Split(CChar("|"))

        With _ColSelection
            .AddType("Beobachtungen", Nothing)

            Dim Col As String
            Dim IsColumnFound As Boolean
            Dim C As String
            For Each Col In AllFields
                If Col.Trim = "" Then
                    ' nichts tun
                Else
                    IsColumnFound = False
                    For Each C In _Cols
                        If C.ToLower.Trim = Col.ToLower.Trim Then
                            IsColumnFound = True
                            Exit For
                        End If
                    Next
                    .AddTypeColumn("Beobachtungen", GetFieldCaption(Col), Col, IsColumnFound)
                End If
            Next
        End With

        With _ColSelection
            .FillTypes()

            .SelectedType = "Beobachtungen"
        End With

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Shown modally; the wait cursor is reset first so it is not left on during the dialog.
        _ColSelection.ShowDialog()

    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The selection is copied before closing, so the Selected_* properties are valid once
        ' ShowDialog returns OK.
        SetSelectedItemsFromList()

        If Not Application Is Nothing Then
            ' The category saved here is the one the Kategorie_Init getter reads the next time no
            ' category is preset.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", cboKategorie.Value.ToString())
        End If

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FillCombos()

        With cboArtenTyp
            .Clear()
            .SetDataSource(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", ""), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp))
            ' 0 is the "no taxon type" value that Filter_Basis ignores.
            .Value = 0
        End With

        With cboKategorie

            ' The seven categories are added only while fewer than seven items exist, so later
            ' calls after a Kategorie_Init change keep the items and only move the selection.
            If .CountItems < 7 Then
                .Clear()

                .AddItem(clsEnums.eKategorie.Amphibien_Reptilien, clsEnums.GetEnumDescription(clsEnums.eKategorie.Amphibien_Reptilien), "", Nothing)
                .AddItem(clsEnums.eKategorie.Fische, clsEnums.GetEnumDescription(clsEnums.eKategorie.Fische), "", Nothing)
                .AddItem(clsEnums.eKategorie.Saeugetiere, clsEnums.GetEnumDescription(clsEnums.eKategorie.Saeugetiere), "", Nothing)
                .AddItem(clsEnums.eKategorie.Voegel, clsEnums.GetEnumDescription(clsEnums.eKategorie.Voegel), "", Nothing)
                .AddItem(clsEnums.eKategorie.Wirbellose, clsEnums.GetEnumDescription(clsEnums.eKategorie.Wirbellose), "", Nothing)
                .AddItem(clsEnums.eKategorie.Pflanzen, clsEnums.GetEnumDescription(clsEnums.eKategorie.Pflanzen), "", Nothing)
                .AddItem(clsEnums.eKategorie.Pilze, clsEnums.GetEnumDescription(clsEnums.eKategorie.Pilze), "", Nothing)
            End If

            ' The value is set only when it differs, to avoid an extra ValueChanged event, since
            ' that event reloads the list.
            If CStr(.Value) <> Kategorie_Init.ToString Then
                .Value = Kategorie_Init
            End If
        End With

        cboKategorie.Enabled = Not Kategorie_Locked

    End Sub

    ''' <summary>
    ''' Prepares the dialog before it is shown: it refills the combos when needed, clears the search
    ''' text when the category differs from the one last listed, then reloads the grid with the wait
    ''' picture shown. Only txtSuchwert checks _IsFormLoaded; a category change from FillCombos
    ''' still triggers its own RefreshList through cboKategorie_ValueChanged.
    ''' </summary>
    Public Sub RefreshForm()
        Me.picWait.Visible = True
        _IsFormLoaded = False

        If _MustRefresh Then
            FillCombos()
            txtSuchwert.Value = ""
            _MustRefresh = False
        End If

        If CInt(cboKategorie.Value) <> _ID_Kategorie_List Then
            txtSuchwert.Value = ""
        End If

        RefreshList()
        _IsFormLoaded = True
        Me.picWait.Visible = False
    End Sub

    ''' <summary>
    ''' The timer is one-shot: it is stopped before reloading so it fires once per pause in typing.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        _Timer.Stop()
        RefreshList()
    End Sub

    ''' <summary>
    ''' Non-numeric IDs are skipped, but every system code is kept, so the two lists can differ in
    ''' length. Paths run with the system codes: each is the row's system code ending in its ID_Art.
    ''' </summary>
    Private Sub SetSelectedItemsFromList()
        Selected_ID_Arts.Clear()
        Selected_SystemCodes.Clear()
        Selected_Paths.Clear()
        ' IDs is read separately so the path loop below can pair each system code with the ID at
        ' the same position.
        Dim IDs As List(Of String) = lstArten.SelectedValuesList("ID_Art")

        For Each ID_Art In lstArten.SelectedValuesList("ID_Art")
            If IsNumber(ID_Art) Then
                Selected_ID_Arts.Add(CInt(ID_Art))
            End If
        Next

        For Each SysCode In lstArten.SelectedValuesList("SystemCode")
            Selected_SystemCodes.Add(CStr(SysCode))
            ' The index is the number of paths added so far, which equals the position of the
            ' current system code. Val returns 0 for text that is not a number, so such an ID
            ' yields 0 in the path.
            Selected_Paths.Add(New clsArtNodeData With {.SystemCode = CStr(SysCode), .ID_Art = CInt(Val(IDs(Selected_Paths.Count)))}.Path)
        Next
    End Sub


#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Replaced in the constructor with the application passed in.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication = New clsApplication

    ''' <summary>
    ''' Filled by SetStdFields and handed to the grid and the column selector as header captions.
    ''' </summary>
    Public ReadOnly Property ColumnCaption As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Property MultiSelect As Boolean = False

    ''' <summary>
    ''' Filled by SetSelectedItemsFromList; cleared on each OK or double-click.
    ''' </summary>
    Public ReadOnly Property Selected_ID_Arts As List(Of Integer) = New List(Of Integer)

    Public ReadOnly Property Selected_SystemCodes As List(Of String) = New List(Of String)

    Public ReadOnly Property Selected_Paths As List(Of String) = New List(Of String)

    Public Property Kategorie_Locked As Boolean
        Get
            Return _Kategorie_Locked
        End Get
        Set(ByVal Value As Boolean)
            _Kategorie_Locked = Value
            ' The combo's Enabled state follows the lock immediately; FillCombos applies it again.
            cboKategorie.Enabled = Not _Kategorie_Locked
        End Set
    End Property

    Public Property Kategorie_Init As clsEnums.eKategorie
        Get
            ' A value of 0 means no category is preset. The stored setting is then read once per
            ' instance, defaulting to Amphibien_Reptilien, and cached.
            If _Kategorie_Init = 0 Then
                If Not _Kategorie_InitCacheLoaded Then
                    _Kategorie_InitCacheValue = CInt(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", CStr(clsEnums.eKategorie.Amphibien_Reptilien)))
                    _Kategorie_InitCacheLoaded = True
                End If

                Return _Kategorie_InitCacheValue
            Else
                Return _Kategorie_Init
            End If
        End Get
        Set(ByVal Value As clsEnums.eKategorie)
            ' An unchanged value returns early, so _MustRefresh is set only on a real change, and
            ' the combos are refilled on the next RefreshForm.
            If Value = _Kategorie_Init Then
                Exit Property
            End If

            _Kategorie_Init = Value
            _MustRefresh = True
        End Set
    End Property

    Public Property UseFilterArtentyp As Boolean
        Get
            Return _UseFilterArtenTyp
        End Get
        Set(ByVal value As Boolean)
            If _UseFilterArtenTyp = value Then Exit Property

            _UseFilterArtenTyp = value
            ' Any change to this filter discards the loaded table; the new filter applies at the
            ' next RefreshList. The other filter setters below follow the same pattern.
            ClearData()
        End Set
    End Property

    Public ReadOnly Property AllFields() As Collection
        Get
            ' Returns the sorted view, so the column selector lists fields in sorted order rather
            ' than insertion order.
            Return _AllFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property StdFields() As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Empty when the grid has no visible columns, for example before any data source is set.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            If lstArten.TableDescriptor.VisibleColumns.Count = 0 Then
                Return ""
            Else
                Return lstArten.TableDescriptor.VisibleColumns(0).Name
            End If
        End Get
    End Property


    ''' <summary>
    ''' This is the category of the displayed list, which may differ from the combo if the combo
    ''' changed without a reload.
    ''' </summary>
    Public ReadOnly Property Selected_ID_Kategorie As clsEnums.eKategorie
        Get
            Return _ID_Kategorie_List
        End Get
    End Property

    ''' <summary>
    ''' In multi-select mode this returns only the first selected ID, or 0 when none is selected;
    ''' the same applies to the two properties below.
    ''' </summary>
    Public ReadOnly Property Selected_ID_Art As Integer
        Get
            If Selected_ID_Arts.Count = 0 Then
                Return 0
            Else
                Return Selected_ID_Arts(0)
            End If
        End Get
    End Property

    Public ReadOnly Property Selected_SystemCode As String
        Get
            If Selected_SystemCodes.Count = 0 Then
                Return ""
            Else
                Return Selected_SystemCodes(0)
            End If
        End Get
    End Property

    Public ReadOnly Property Selected_Path As String
        Get
            If Selected_Paths.Count = 0 Then
                Return ""
            Else
                Return Selected_Paths(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read from the checkbox, which is visible only when CanSearchChilds is True.
    ''' </summary>
    Public ReadOnly Property SearchChilds As Boolean
        Get
            Return chkIncludeChilds.Checked
        End Get
    End Property

    Public ReadOnly Property MustRefresh As Boolean
        Get
            Return _MustRefresh
        End Get
    End Property

    Public Property CanSearchChilds As Boolean
        Get
            Return _CanSearchChilds
        End Get
        Set(ByVal Value As Boolean)
            _CanSearchChilds = Value
            PanelSearchChilds.Visible = _CanSearchChilds
        End Set
    End Property

    Public Property Include_Negativnachweis As Boolean
        Get
            Return _Include_Negativnachweis
        End Get
        Set(Value As Boolean)
            If _Include_Negativnachweis = Value Then Exit Property
            _Include_Negativnachweis = Value
            ClearData()
        End Set
    End Property

    Public Property Include_NichtKartiert As Boolean
        Get
            Return _Include_NichtKartiert
        End Get
        Set(Value As Boolean)
            If _Include_NichtKartiert = Value Then Exit Property
            _Include_NichtKartiert = Value
            ClearData()
        End Set
    End Property

    Public Property Include_DummyArt As Boolean
        Get
            Return _Include_DummyArt
        End Get
        Set(Value As Boolean)
            If _Include_DummyArt = Value Then Exit Property
            _Include_DummyArt = Value
            ClearData()
        End Set
    End Property

    Public Property OnlyFHH As Boolean
        Get
            Return _OnlyFHH
        End Get
        Set(Value As Boolean)

            If _OnlyFHH = Value Then Exit Property
            _OnlyFHH = Value
            ClearData()
        End Set
    End Property

    Public Property Root_SystemCode As String
        Get
            Return _Root_SystemCode
        End Get
        Set(Value As String)

            ' Setting a non-empty system code makes Filter_Basis ignore Root_Gruppe.
            If _Root_SystemCode = Value Then Exit Property

            _Root_SystemCode = Value
            ClearData()
        End Set
    End Property

    Public Property Root_Gruppe As Integer
        Get
            Return _Root_Gruppe
        End Get
        Set(Value As Integer)

            If _Root_Gruppe = Value Then Exit Property

            _Root_Gruppe = Value
            ClearData()
        End Set
    End Property


#End Region

#Region "Controlevents"

    ''' <summary>
    ''' Confirms the dialog on a left double-click over a record. The row index minus 2 gives the
    ''' record position, as in txtSuchwert_KeyDown, and a negative value means the click hit a
    ''' header row.
    ''' </summary>
    Private Sub lstArten_TableControlCellDoubleClick(sender As Object, e As Grouping.GridTableControlCellClickEventArgs) Handles lstArten.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button <> MouseButtons.Left Then Exit Sub
        Dim r = e.Inner.RowIndex - 2
        If r < 0 Then Exit Sub

        SetSelectedItemsFromList()

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub lstArten_ShowColumnSelector() Handles lstArten.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub lstArten_RemoveColumn(ColumnName As String) Handles lstArten.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    ''' <summary>
    ''' Draws the category icon in the first visible column and leaves all other cell styling
    ''' unchanged. Non-record cells and cells without a parent record are skipped.
    ''' </summary>
    Private Sub lstArten_QueryCellStyleInfo(sender As Object, e As Grouping.GridTableCellStyleInfoEventArgs) Handles lstArten.QueryCellStyleInfo
        Dim r As GridRecord

        Dim FGC As Color = e.Style.TextColor
        Dim FormatC As String = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Return

        If Not e.TableCellIdentity.TableCellType = Grouping.GridTableCellType.RecordFieldCell _
            And
            Not e.TableCellIdentity.TableCellType = Grouping.GridTableCellType.AlternateRecordFieldCell _
            Then
            Return
        End If


        r = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If r Is Nothing Then Exit Sub

        ' When the user moves another column to the front, the image list moves with it, so the
        ' icon always sits in the leftmost column.
        If FirstVisibleField <> _KategorieIconsField Then
            lstArten.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        Dim KatID As String
        Dim Datenbankname As String = e.TableCellIdentity.Column.Name
        Select Case Datenbankname
            Case FirstVisibleField
                KatID = CStr(NZ(r(lstArten.Column_DataBaseFieldName("ID_Kategorie")), 0))
                If IsNumber(KatID) Then
                    Select Case CInt(KatID)
                        ' Records of category Saeugetiere ignore that rule: the BatBase add-in gets
                        ' image 7 (the Nachweis icon) and every other add-in gets image 2.
                        Case clsEnums.eKategorie.Saeugetiere
                            KatID = CStr(NZ(r(lstArten.Column_DataBaseFieldName("ID_AddIn")), 0))
                            Select Case KatID.Trim
                                Case CInt(clsEnums.eAddInType.BatBase).ToString
                                    e.Style.ImageIndex = 7
                                Case Else
                                    e.Style.ImageIndex = 2
                            End Select

                        Case Else
                            ' Other categories map to image number minus one; for example, an
                            ' ID_Kategorie of 4 selects image 3. A non-numeric value leaves the
                            ' cell without an icon.
                            e.Style.ImageIndex = CInt(KatID) - 1
                    End Select
                End If
        End Select


        ' Ensures that the style is returned as the original
        e.Style.TextColor = FGC
        e.Style.WrapText = False
        e.Style.Format = FormatC

        ' This will stop the default processing of this event
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Saves the checked column names joined with "|" as the new "Columns" setting, then reloads so
    ''' the grid shows them.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim _NewColumn As New StringBuilder

        For Each Col As String In _ColSelection.CheckedItems(False)
            If _NewColumn.ToString = "" Then
                _NewColumn.Append(Col.ToString.Trim)
            Else
                _NewColumn.Append("|" & Col.ToString.Trim)
            End If
        Next
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", _NewColumn.ToString)
        RefreshList()
    End Sub

    Private Sub cmdShowColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdShowColumnSelector.Click
        ShowColumnSelector()
    End Sub

    Private Sub cmdRefreshData_Click(sender As Object, e As EventArgs) Handles cmdRefreshData.Click
        RefreshList()
    End Sub

    Private Sub frmSearchArt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Stores size and position for RestoreFormStatus in the constructor.
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Reloading is delayed through the timer so that fast typing causes a single query rather than
    ''' one per keystroke.
    ''' </summary>
    Private Sub txtSuchwert_ValueChanged(ByVal Sender As Object) Handles txtSuchwert.ValueChanged
        If Not _IsFormLoaded Then Exit Sub

        ReStartTimer()
    End Sub

    Private Sub cboArtenTyp_ValueChanged(ByVal Sender As Object) Handles cboArtenTyp.ValueChanged
        RefreshList()
    End Sub

    ''' <summary>
    ''' Each call restarts the 500 ms countdown. Typing four letters 100 ms apart therefore reloads
    ''' once, 500 ms after the last letter.
    ''' </summary>
    Private Sub ReStartTimer()
        If _Timer Is Nothing Then
            _Timer = New System.Windows.Forms.Timer()
        End If
        With _Timer
            .Stop()
            .Interval = 500
            .Start()
        End With

    End Sub


    Private Sub cboKategorie_ValueChanged(ByVal Sender As Object) Handles cboKategorie.ValueChanged
        RefreshList()
    End Sub


    ''' <summary>
    ''' Enter confirms, Escape cancels and Tab returns focus to the search box.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlKeyDown(ByVal sender As Object, _
                   ByVal e As Grouping.GridTableControlKeyEventArgs) Handles lstArten.TableControlKeyDown

        Select Case e.Inner.KeyValue
            ' Enter 
            Case 13 : FormFooter_OKButtonClick()
            ' Escape 
            Case 27 : FormFooter_CancelButtonClick()
            ' Tab 
            Case 9 : txtSuchwert.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Lets Enter and Escape work while the taxon-type combo has focus.
    ''' </summary>
    Private Sub cboSuchfeld_KeyDown(sender As Object, e As KeyEventArgs) Handles cboArtenTyp.KeyDown
        Select Case e.KeyValue
            ' Enter 
            Case 13 : FormFooter_OKButtonClick()
            ' Escape 
            Case 27 : FormFooter_CancelButtonClick()
        End Select
    End Sub

    ''' <summary>
    ''' Besides Enter and Escape, the arrow keys move the grid selection while focus stays in the
    ''' search box; e.Handled stops the text box from handling the keys itself.
    ''' </summary>
    Private Sub txtSuchwert_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSuchwert.ControlKeyDown
        Dim _RowIndex As Integer
        Select Case e.KeyValue

            ' Enter 
            Case 13 : FormFooter_OKButtonClick()

            ' Escape 
            Case 27 : FormFooter_CancelButtonClick()

            Case 38 'up
                If lstArten.Table.Records.Count > 1 AndAlso lstArten.Table.SelectedRecords.Count > 0 Then
                    ' The grid row index minus 2 gives the record position, matching the offset
                    ' used in the double-click handler.
                    _RowIndex = lstArten.Table.SelectedRecords(0).Record.GetRowIndex() - 2
                    ' Up stops at the first record: position 0 is not moved further.
                    If _RowIndex > 0 Then
                        lstArten.Table.Records(_RowIndex).SetSelected(False)
                        lstArten.Table.Records(_RowIndex - 1).SetSelected(True)

                    End If

                Else
                    If lstArten.Table.Records.Count = 1 Then lstArten.Table.Records(0).SetSelected(True)
                End If

                e.Handled = True

            Case 40 ' down

                If lstArten.Table.Records.Count > 1 AndAlso lstArten.Table.SelectedRecords.Count > 0 Then
                    _RowIndex = lstArten.Table.SelectedRecords(0).Record.GetRowIndex() - 2

                    ' Down stops at the last record. Unlike Up, it clears the whole selection
                    ' before selecting the next record.
                    If _RowIndex < lstArten.Table.Records.Count - 1 Then

                        lstArten.Table.SelectedRecords.Clear()
                        lstArten.Table.SelectedRecords.Add(lstArten.Table.Records(_RowIndex + 1))

                    End If
                Else
                    If lstArten.Table.Records.Count = 1 Then lstArten.Table.Records(0).SetSelected(True)
                End If

                e.Handled = True

        End Select

    End Sub

    Private Sub cmdResizeColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdResizeColumns.Click
        ' Widths are fitted to the content, limited by the configured maximum column width.
        Me.lstArten.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
    End Sub

    Private Sub frmSearchArt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus goes to the search box on display, so the user can type at once and use the arrow
        ' keys to pick a row.
        txtSuchwert.Focus()
    End Sub

    ''' <summary>
    ''' Raised by the grid itself; the list is reloaded with the current search and filters.
    ''' </summary>
    Private Sub lstArten_RefreshGrid() Handles lstArten.RefreshGrid
        RefreshList()
    End Sub

#End Region

End Class
