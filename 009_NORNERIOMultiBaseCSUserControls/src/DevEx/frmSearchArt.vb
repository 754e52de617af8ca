' A dialog that searches the species table and hands back one or several chosen rows. The caller
' sets filter properties (Include_*, OnlyFHH, Root_*, NurOeffentlicheArten, UseFilterArtentyp,
' Verbindung). Each of these discards the loaded table through ClearData when its value changes.
' The caller then calls RefreshForm, which fills the combo boxes and runs RefreshList. RefreshList
' builds a WHERE fragment with Filter_Basis, fetches a DataTable through
' Application.NetObjects.Arten.GetSearchDataTable and binds it to lstArten. Typing restarts a 500
' ms timer that reruns the search, while combo changes requery at once; OK, Enter or a double
' click copies the grid selection into the Selected_* lists.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports System.Text

Namespace DevEx
''' <summary>
''' Such- und Auswahldialog für einzelne oder auch mehrere Arten. 
''' </summary>
Partial Public Class frmSearchArt
    Inherits frmBase

    ''' <summary>
    ''' Registry section shared by every setting this dialog persists: the saved category
    ''' ("Kategorie"), the visible column list ("Columns"), the window status and the grid's own
    ''' settings.
    ''' </summary>
    Private Const cRegistryName = "UserControls.frmSearchArt"
    ''' <summary>
    ''' Identifiers of the three header buttons; Root_CustomButtonClick compares the key returned by
    ''' Kopfschaltflaechen.KennungVon against these exact strings.
    ''' </summary>
    Private Const cKnopf_Spaltenauswahl = "Spaltenauswahl"
    Private Const cKnopf_Aktualisieren = "Aktualisieren"
    Private Const cKnopf_Spaltenbreiten = "Spaltenbreiten"

    ''' <summary>
    ''' Values of the cboUmfang entries; SearchChilds compares the combo's text value against CStr
    ''' of MitUntergeordneten, so the numbers must stay in step with FillCombos.
    ''' </summary>
    Private Enum eUmfang
        OhneUntergeordnete = 0
        MitUntergeordneten = 1
    End Enum

#Region "Interne Member"
    Private ReadOnly _AllFields As New clsCollection
    Private ReadOnly _StdFields As New clsCollection
    ''' <summary>
    ''' Read-only and 0 here; Filter_Basis adds its exclusion condition only when this is positive.
    ''' </summary>
    Private ReadOnly _Exclude_ID_Art As Integer = 0
    Private _DataTable As DataTable = Nothing
    Private _UseFilterArtenTyp As Boolean = False
    ''' <summary>
    ''' False while the form resets txtSuchwert in code, so txtSuchwert_ValueChanged does not start
    ''' a search for those changes.
    ''' </summary>
    Private _IsFormLoaded As Boolean = False
    ''' <summary>
    ''' Starts True so the first RefreshForm fills the combos; set again when Kategorie_Init changes
    ''' and cleared once RefreshForm has refilled them.
    ''' </summary>
    Private _MustRefresh As Boolean = True
    ''' <summary>
    ''' Name of the column that currently carries the category image list; lstArten_ZelleFormatieren
    ''' compares it with FirstVisibleField to move the images when the columns are reordered.
    ''' </summary>
    Private _KategorieIconsField As String = ""
    Private _Kategorie_Init As clsEnums.eKategorie = clsEnums.eKategorie.Alle
    Private _Kategorie_Locked As Boolean = False
    Private _LastFilter As String = ""
    Private _LastKategorie As eKategorie = eKategorie.Alle
    Private _Root_Gruppe As Integer = 0
    Private _Root_SystemCode As String = ""
    Private _OnlyFHH As Boolean = False
    Private _Include_DummyArt As Boolean = False
    Private _Include_Negativnachweis As Boolean = False
    Private _Include_NichtKartiert As Boolean = False
    Private _CanSearchChilds As Boolean = False
    Private _Verbindung As Object = Nothing
    Private _NurOeffentlicheArten As Boolean = False
    ''' <summary>
    ''' Filter group height with the Umfang row visible, captured in the constructor before
    ''' CanSearchChilds can shrink it.
    ''' </summary>
    Private ReadOnly _GruppenhoeheMitUmfang As Integer
    ''' <summary>
    ''' Category of the list currently shown; starts at -1, which matches no combo value, so the
    ''' first RefreshForm always clears the search text.
    ''' </summary>
    Private _ID_Kategorie_List As clsEnums.eKategorie = CType(-1, clsEnums.eKategorie)
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    Private WithEvents _Timer As Timer = Nothing
    Private _ImageList_KategorieIcons As ImageList = Nothing
    ''' <summary>
    ''' Together with the next field, caches the registry lookup done by the Kategorie_Init getter
    ''' so the registry is read at most once per instance.
    ''' </summary>
    Private _Kategorie_InitCacheLoaded As Boolean = False
    Private _Kategorie_InitCacheValue As clsEnums.eKategorie = clsEnums.eKategorie.Pflanzen
#End Region

#Region "Öffentliche Member"
    Public ReadOnly Property Application As New clsApplication
    Public ReadOnly Property ColumnCaption As New Dictionary(Of String, String)
    Public Property MultiSelect As Boolean = False

    ''' <summary>
    ''' Liste der ID_Art. Es können mehrere Arten sein, auch bei Singleselect (dann nur die erste).
    ''' </summary>
    Public ReadOnly Property Selected_ID_Arts() As New List(Of Integer)

    ''' <summary>
    ''' Liste der SystemCodes. Es können mehrere Objekte sein, auch bei Singleselect (dann nur die erste).
    ''' </summary>
    Public ReadOnly Property Selected_SystemCodes() As New List(Of String)

    ''' <summary>
    ''' Liste der Pfade. Es können mehrere Objekte sein, auch bei Singleselect (dann nur die erste).
    ''' </summary>
    Public ReadOnly Property Selected_Paths() As New List(Of String)

    ''' <summary>
    ''' Die Artengruppe/Kategorie kann vom Ersteller festgelegt und dann vom User nicht mehr verändert werden.
    ''' </summary>
    ''' <value>True = ReadOnly; False = änderbar (default)</value>
    Public Property Kategorie_Locked As Boolean
        Get
            Return _Kategorie_Locked
        End Get
        Set(value As Boolean)
            _Kategorie_Locked = value
            cboKategorie.Enabled = Not _Kategorie_Locked
        End Set
    End Property

    ''' <summary>
    ''' Vorgabe der ID_Kategorie (ohne Flag). Wenn nicht gesetzt, wird der letzte Wert der Anzeige verwendet. 
    ''' </summary>
    Public Property Kategorie_Init As clsEnums.eKategorie
        Get
            ' Alle acts as "not set": the value then comes from the category last confirmed with
            ' OK, read from the registry with 1 as default when nothing is stored.
            If _Kategorie_Init = clsEnums.eKategorie.Alle Then
                If Not _Kategorie_InitCacheLoaded Then
                    _Kategorie_InitCacheValue = CInt(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", 1))
                    _Kategorie_InitCacheLoaded = True
                End If
                Return _Kategorie_InitCacheValue
            Else
                Return _Kategorie_Init
            End If
        End Get
        Set(value As clsEnums.eKategorie)
            ' Only a real change marks the combos for refilling; the next RefreshForm then applies
            ' the new value to cboKategorie.
            If value = _Kategorie_Init Then Exit Property
            _Kategorie_Init = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' When true, Filter_Basis appends the artentyp WHERE clause from the application options;
    ''' changing it drops the loaded data.
    ''' </summary>
    Public Property UseFilterArtentyp As Boolean
        Get
            Return _UseFilterArtenTyp
        End Get
        Set(value As Boolean)
            If _UseFilterArtenTyp = value Then Exit Property
            _UseFilterArtenTyp = value
            ClearData()
        End Set
    End Property

    Public ReadOnly Property AllFields As Collection
        Get
            Return _AllFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property StdFields As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' The grid's first column by display order, or an empty string while no columns are set; the
    ''' category icons are drawn in this column.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            If lstArten.SpaltenNamen.Count = 0 Then Return ""
            Return lstArten.SpaltenNamen.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Category of the rows currently listed, as recorded by RefreshList, not necessarily the value
    ''' now in cboKategorie.
    ''' </summary>
    Public ReadOnly Property Selected_ID_Kategorie As clsEnums.eKategorie
        Get
            Return _ID_Kategorie_List
        End Get
    End Property

    ''' <summary>
    ''' <para>Liefert das erste Element der Liste. 
    ''' Wurde vorher RefreshList() ausgeführt und eine Art gefunden, wird ein Wert zurückgegeben.
    ''' Sonst wird 0 zurückgegeben.</para>
    ''' </summary>
    Public ReadOnly Property Selected_ID_Art As Integer
        Get
            If Selected_ID_Arts.Count = 0 Then Return 0
            Return Selected_ID_Arts.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Liefert das erste Element der Liste. 
    ''' Wurde vorher RefreshList() ausgeführt und eine Art gefunden, wird ein Wert zurückgegeben.
    ''' Sonst wird leer zurückgegeben.
    ''' </summary>
    Public ReadOnly Property Selected_SystemCode As String
        Get
            If Selected_SystemCodes.Count = 0 Then Return ""
            Return Selected_SystemCodes.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' <para>Liefert das erste Element der Liste. 
    ''' Wurde vorher RefreshList() ausgeführt und eine Art gefunden, wird ein Wert zurückgegeben.
    ''' Sonst wird leer zurückgegeben.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property Selected_Path As String
        Get
            If Selected_Paths.Count = 0 Then Return ""
            Return Selected_Paths.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Liefert, ob laut Auswahl im Feld Umfang untergeordnete Arten einbezogen werden. 
    ''' Ohne Auswahl wird TRUE geliefert.
    ''' </summary>
    Public ReadOnly Property SearchChilds As Boolean
        Get
            ' A null combo value becomes "" through If(), so an empty combo yields True; otherwise
            ' only the text "1" yields True, e.g. "0" gives False.
            Dim Wert As String = If(cboUmfang.Value, "").Trim
            If Wert = "" Then Return True

            Return Wert = CStr(eUmfang.MitUntergeordneten)
        End Get
    End Property

    Public ReadOnly Property MustRefresh As Boolean
        Get
            Return _MustRefresh
        End Get
    End Property

    ''' <summary>
    ''' Schaltet die Eigenschaft 
    ''' <seealso cref="SearchChilds">SearchChilds</seealso> frei. Immer wenn eine anlegende Person weiss, dass 
    ''' Suchvorgänge nur auf derselben Gruppe erledigt werden (also untergeordnete Taxa nicht dazugehören), 
    ''' wird diese Eigenschaft angepasst. Default ist FALSE wegen Ausnahmen (z.B. FFH)
    ''' </summary>
    Public Property CanSearchChilds As Boolean
        Get
            Return _CanSearchChilds
        End Get
        Set(value As Boolean)
            _CanSearchChilds = value
            ' Example: with a captured height of 80 and an Umfang row of 24, hiding the row pins
            ' the group to 56; both MinSize and MaxSize get the same height so the layout cannot
            ' stretch it.
            Dim h As Integer = _GruppenhoeheMitUmfang
            If _CanSearchChilds Then
                itemUmfang.Visibility = LayoutVisibility.Always
            Else
                itemUmfang.Visibility = LayoutVisibility.Never
                h -= itemUmfang.MinSize.Height
            End If
            grpFilter.MinSize = New Size(grpFilter.MinSize.Width, h)
            grpFilter.MaxSize = New Size(grpFilter.MaxSize.Width, h)
        End Set
    End Property

    Public Property Include_Negativnachweis As Boolean
        Get
            Return _Include_Negativnachweis
        End Get
        Set(value As Boolean)
            If _Include_Negativnachweis = value Then Exit Property
            _Include_Negativnachweis = value
            ClearData()
        End Set
    End Property

    Public Property Include_NichtKartiert As Boolean
        Get
            Return _Include_NichtKartiert
        End Get
        Set(value As Boolean)
            If _Include_NichtKartiert = value Then Exit Property
            _Include_NichtKartiert = value
            ClearData()
        End Set
    End Property

    Public Property Include_DummyArt As Boolean
        Get
            Return _Include_DummyArt
        End Get
        Set(value As Boolean)
            If _Include_DummyArt = value Then Exit Property
            _Include_DummyArt = value
            ClearData()
        End Set
    End Property

    Public Property OnlyFHH As Boolean
        Get
            Return _OnlyFHH
        End Get
        Set(value As Boolean)
            If _OnlyFHH = value Then Exit Property
            _OnlyFHH = value
            ClearData()
        End Set
    End Property

    Public Property Verbindung As Object
        Get
            Return _Verbindung
        End Get
        Set(value As Object)
            ' Compared by reference with Is, so assigning another object, even an equal one,
            ' clears the data.
            If _Verbindung Is value Then Exit Property
            _Verbindung = value
            ClearData()
        End Set
    End Property

    Public Property NurOeffentlicheArten As Boolean
        Get
            Return _NurOeffentlicheArten
        End Get
        Set(value As Boolean)
            If _NurOeffentlicheArten = value Then Exit Property
            _NurOeffentlicheArten = value
            ClearData()
        End Set
    End Property

    Public Property Root_SystemCode As String
        Get
            Return _Root_SystemCode
        End Get
        Set(value As String)
            ' Set Root_SystemCode to "" to fall back to the Root_Gruppe filter in Filter_Basis; a
            ' non-blank code takes precedence over it.
            If _Root_SystemCode = value Then Exit Property
            _Root_SystemCode = value
            ClearData()
        End Set
    End Property

    Public Property Root_Gruppe As Integer
        Get
            Return _Root_Gruppe
        End Get
        Set(value As Integer)
            If _Root_Gruppe = value Then Exit Property
            _Root_Gruppe = value
            ClearData()
        End Set
    End Property
#End Region

    Private Sub SetTrefferText(ByVal Text As String)
        ' Guards against the footer label not existing.
        If lblTreffer Is Nothing Then Exit Sub
        lblTreffer.Text = Text
    End Sub

    Private Sub KopfschaltflaechenAnlegen()
        With Application.NetObjects.RessourcenFiles
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16._22___Settings), "Spaltenkonfiguration", cKnopf_Spaltenauswahl)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16._Update), "Ansicht aktualisieren", cKnopf_Aktualisieren)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Spaltenbreite_anpassen), "Spaltenbreiten anpassen", cKnopf_Spaltenbreiten)
        End With
    End Sub

    ''' <summary>
    ''' The application object must be assigned before KopfschaltflaechenAnlegen, the image list and
    ''' RestoreFormStatus, because all of them read resources or settings through it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()

        ' Must happen before any CanSearchChilds assignment, since that setter overwrites
        ' grpFilter.MinSize and computes from this stored value.
        _GruppenhoeheMitUmfang = grpFilter.MinSize.Height

        Fusszeile.Einrichten(lblTreffer)

        ' Replaces the default clsApplication created by the auto-property initializer; assigning
        ' a ReadOnly property is only allowed inside the constructor.
        Me.Application = Application
        KopfschaltflaechenAnlegen()

        picWait.Dock = DockStyle.Fill

        ' The order of the images is their index: lstArten_ZelleFormatieren selects entries by
        ' position, e.g. index 2 is Artsuche_Tier_19 and index 7 is Artsuche_FFH_kurz_19.
        _ImageList_KategorieIcons = New ImageList
        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Monitor_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Pflanze_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Tier_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Biotope_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Biotoptypen_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_Gruppe_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_BiotopFFH_19))
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Artsuche_FFH_kurz_19))
        End With

        ' Restores size and position from the registry, with 800 x 550 centred on screen as
        ' defaults; frmSearchArt_Closing writes the counterpart.
        Me.Application.NetObjects.Controls.RestoreFormStatus(Me, Me.Application.Version.AppTitle, cRegistryName,
                                                          800, 550, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        SetStdFields()
    End Sub

    Public Overloads Sub Dispose()
        ' ClearData already disposes the table and sets it to Nothing, so the null-conditional
        ' call below does nothing in that case.
        ClearData()
        _DataTable?.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub ClearData()
        ' Clearing the search box raises ValueChanged; the flag is dropped around the assignment
        ' so no timer starts, and it is restored rather than set to True so a form that was not
        ' loaded stays unloaded.
        Dim OldValue = _IsFormLoaded

        _IsFormLoaded = False
        txtSuchwert.Value = ""
        _IsFormLoaded = OldValue

        lstArten.AuswahlLeeren()
        _DataTable?.Dispose()
        _DataTable = Nothing
    End Sub

    ''' <summary>
    ''' Falls back to the raw field name, so columns such as Autor or SysCode that have no entry in
    ''' ColumnCaption show their database names.
    ''' </summary>
    Public Function GetFieldCaption(FieldName As String) As String
        If ColumnCaption.ContainsKey(FieldName) Then
            Return ColumnCaption(FieldName)
        End If

        Return FieldName
    End Function

    ''' <summary>
    ''' Runs only from the constructor; a second call would make Dictionary.Add throw
    ''' ArgumentException on the captions that already exist.
    ''' </summary>
    Private Sub SetStdFields()
        _StdFields.Clear()
        ' The comma-separated string is split into the default columns used when no column list is
        ' stored in the registry.
        _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich", ",")

        _AllFields.Clear()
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

        ' Passes the default and selectable columns and their captions to the grid, which keys its
        ' stored layout by cRegistryName.
        With lstArten
            .RegistryName = cRegistryName
            .RegistryType = ""
            .SetStdColumns(_StdFields.Collection)
            .SetAllColumns(_AllFields.Collection)
            .ColumnCaptions = ColumnCaption
        End With
    End Sub

    ''' <summary>
    ''' Returns the conditions joined by " AND ", or an empty string when none applies. Example:
    ''' with the default settings and no artentyp chosen, it holds exactly the three NOT IN
    ''' exclusions for dummy, negative-evidence and not-mapped IDs.
    ''' </summary>
    Private Function Filter_Basis() As String
        Dim Str As New StringBuilder

        If _Exclude_ID_Art > 0 Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("tblArten.ID_Art <> " & _Exclude_ID_Art)
        End If

        If Not Include_DummyArt Then
            If Str.Length > 0 Then Str.Append(" AND ")
            ' Each fixed ID list is excluded unless its Include_ property is set; these statements
            ' use the same ID lists as stored in tblArten.
            Str.Append("NOT tblArten.ID_Art IN (9999991,9999992,9999993,9999994,9999995,9999996,9999997)")
        End If

        If Not Include_Negativnachweis Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("NOT tblArten.ID_Art IN (10000001,10000002,10000003,10000004,10000005,10000006,10000007)")
        End If

        If Not Include_NichtKartiert Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("NOT tblArten.ID_Art IN (10000011,10000012,10000013,10000014,10000015,10000016,10000017)")
        End If

        If _NurOeffentlicheArten Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("tblArten.ID_Art > 0")
        End If

        If _OnlyFHH Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("tblArten.ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS)")
        End If

        ' Root_SystemCode is matched as a prefix, e.g. "ab" gives "tblArten.SystemCode LIKE
        ' 'ab%'"; single quotes are doubled so the value stays inside the SQL literal.
        If _Root_SystemCode.Trim <> "" Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("tblArten.SystemCode LIKE '" & _Root_SystemCode.Replace("'", "''") & "%'")
        ElseIf _Root_Gruppe > 0 Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append("tblArten.ID_Gruppe = " & _Root_Gruppe)
        End If

        If UseFilterArtentyp Then
            If Str.Length > 0 Then Str.Append(" AND ")
            Str.Append(Application.Optionen.Options.ID_Artentyp_Where_Clause_DataBase)
        End If

        ' Only a numeric, non-zero artentyp selection filters; an empty combo or the value 0
        ' leaves the types unrestricted.
        Dim TypValue As String = cboArtenTyp.Value
        If IsNumber(TypValue) Then
            Dim ID As Integer = CInt(TypValue)
            If ID <> 0 Then
                If Str.Length > 0 Then Str.Append(" AND ")
                Str.Append("tblArten.ID_ArtenTyp=" & TypValue)
            End If
        End If

        Return Str.ToString
    End Function

    ''' <summary>
    ''' Reapplied on every RefreshList, so the current view options and MultiSelect are picked up
    ''' each time the data is rebound.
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
            .MultiSelect = MultiSelect
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = True
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
        End With

        ' Rows with ID_TaxaStatus 1 are struck through and those with 2 are italic, but only if
        ' list item styles are enabled in the options.
        If Application.Optionen.Options.IsUseListItemStyles Then
            With lstArten
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", 1, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", 2, Nothing, FontStyle.Italic)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while cboKategorie has no numeric value, for example before FillCombos has
    ''' filled it.
    ''' </summary>
    Private Sub RefreshList()
        If Not IsNumber(cboKategorie.Value) Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' The old table is disposed before the new query so only one result table is held at a
        ' time.
        _DataTable?.Dispose()
        _DataTable = Nothing

        ' The filter and category of this query are recorded before the lookup; _LastKategorie
        ' takes the category, not the search text.
        _LastFilter = Filter_Basis()
        _LastKategorie = CInt(cboKategorie.Value)
        _DataTable = Application.NetObjects.Arten.GetSearchDataTable(txtSuchwert.Value, _LastFilter, _LastKategorie)

        SetGridOptions()

        With lstArten
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .BeginUpdate()
            .SetDataSource(_DataTable, False, True)

            ' The icon column is fixed after binding because only then are the grid's column names
            ' known; if that column is absent, no image list is attached.
            _KategorieIconsField = FirstVisibleField
            If lstArten.Column_Contains(_KategorieIconsField) Then
                lstArten.SpalteBildliste(_KategorieIconsField) = _ImageList_KategorieIcons
            End If

            .EndUpdate(True)
            .Refresh()
            ' Makes a provisional selection of the first row; further down it is replaced by an
            ' exact match or by a reselection of row 0.
            .ZeileAuswaehlen(0, False)
        End With

        _ID_Kategorie_List = CInt(cboKategorie.Value)

        If lstArten.AnzahlZeilen > 0 Then

            ' A result that reaches MaxSearchTableRows may have been truncated by the lookup, so
            ' the hit text adds a notice naming the limit.
            If _DataTable.Rows.Count >= Application.NetObjects.Arten.MaxSearchTableRows Then
                SetTrefferText(clsGlobalFunctions.FormatTausendertrennzeichen(lstArten.AnzahlZeilen) & " Treffer (Achtung: Datensatzbegrenzung auf " &
                               Application.NetObjects.Arten.MaxSearchTableRows & " Elemente)")
            Else
                SetTrefferText(clsGlobalFunctions.FormatTausendertrennzeichen(lstArten.AnzahlZeilen) & " Treffer")
            End If
            ' An exact name match is preferred over the first row, so typing a full name selects
            ' that species even when it is not sorted first.
            If Not ExaktenTrefferAuswaehlen() Then
                lstArten.ZeileAuswaehlen(0, True)
            End If
        Else
            SetTrefferText("Keine Treffer")
        End If

        ' Sorts by the scientific name only if the user or the stored layout has not set a sort
        ' column.
        If lstArten.SortierteSpalten.Count = 0 Then
            lstArten.SortColumn("Art_Wissenschaftlich", False)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes a column from the stored pipe-separated "Columns" list and rebinds the grid.
    ''' Example: "Art_Deutsch|Autor|SysCode" with ColumnName "autor" becomes "Art_Deutsch|SysCode",
    ''' because the match is trimmed and case-insensitive and empty entries are dropped. Nothing is
    ''' saved when no entry matched.
    ''' </summary>
    Public Sub RemoveColumn(ColumnName As String)
        Dim s As String
        Dim Str As New StringBuilder
        Dim Removed = False

        'Keine Vorgaben da. Deswegen (hilfsweise) StdFields
        For Each element As String In StdFields
            If Str.ToString = "" Then
                Str.Append(element.ToString.Trim)
            Else
                Str.Append("|" & element.ToString.Trim)
            End If
        Next

        ' The StdFields string built above is only the default for when no column list has been
        ' stored yet.
        s = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Str.ToString)
        Str.Clear()

        Dim Spalten() As String = s.Split("|"c)
        For Each Spalte As String In Spalten
            If Spalte.Trim = "" Then
            ElseIf Spalte.Trim.ToLower = ColumnName.Trim.ToLower Then
                Removed = True
            Else
                If Str.ToString = "" Then
                    Str.Append(Spalte.ToString.Trim)
                Else
                    Str.Append("|" & Spalte.ToString.Trim)
                End If
            End If
        Next

        If Removed Then
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Str.ToString)
            RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' The selection dialog is created once and reused; its ApplyButtonClick lands in
    ''' _ColSelection_ApplyButtonClick, and it is disposed when this form is disposed.
    ''' </summary>
    Public Sub ShowColumnSelector()
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = Application
        End If

        Cursor = Cursors.WaitCursor
        Refresh()

        ' Old types are cleared first, because AddType and AddTypeColumn would otherwise add to
        ' the entries of the previous opening.
        _ColSelection.ClearTypes()

        Dim Str As New StringBuilder
        Dim s As String, Spaltenname As String
        Dim Selected As Boolean
        Dim Spalten As String()

        'Keine Vorgaben da. Deswegen (hilfsweise) StdFields
        For Each element As String In StdFields
            If Str.ToString = "" Then
                Str.Append(element.ToString.Trim)
            Else
                Str.Append("|" & element.ToString.Trim)
            End If
        Next

        s = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Str.ToString)
        Spalten = s.Split("|"c)

        With _ColSelection
            .AddType("Beobachtungen", Nothing)

            ' Every selectable field is offered, and it is checked when it appears in the stored
            ' column list, compared trimmed and case-insensitive.
            For Each column As String In AllFields
                Spaltenname = column
                If Spaltenname.Trim = "" Then Continue For

                Selected = False
                For Each item As String In Spalten
                    If item.ToLower.Trim = Spaltenname.ToLower.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Beobachtungen", GetFieldCaption(Spaltenname), Spaltenname, Selected)
            Next
        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = "Beobachtungen"
        End With
        Cursor = Cursors.Default

        _ColSelection.ShowDialog(Me)
    End Sub

    Private Sub FillCombos()
        ' Each combo is only rebuilt when it holds fewer entries than expected, so repeated
        ' RefreshForm calls keep the user's Umfang choice; the artentyp list is reloaded every
        ' time.
        With cboUmfang
            If .CountItems < 2 Then
                .Clear()
                .AddItem(CInt(eUmfang.MitUntergeordneten), "untergeordnete Arten einschließen", "", Nothing)
                .AddItem(CInt(eUmfang.OhneUntergeordnete), "untergeordnete Arten nicht einschließen", "", Nothing)
                .Value = eUmfang.MitUntergeordneten
            End If
        End With

        With cboArtenTyp
            .Clear()
            .SetDataSource(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Artentyp, True, 0, 0, "", ""),
                           Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Artentyp),
                           Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Artentyp))
            ' 0 is assigned here, the same number Filter_Basis treats as no artentyp filter, so
            ' the list starts unrestricted by type.
            .Value = eUmfang.OhneUntergeordnete
        End With

        With cboKategorie
            If .CountItems < 7 Then
                .Clear()
                .AddItem(CInt(clsEnums.eKategorie.Amphibien_Reptilien), clsEnums.GetEnumDescription(clsEnums.eKategorie.Amphibien_Reptilien), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Fische), clsEnums.GetEnumDescription(clsEnums.eKategorie.Fische), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Saeugetiere), clsEnums.GetEnumDescription(clsEnums.eKategorie.Saeugetiere), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Voegel), clsEnums.GetEnumDescription(clsEnums.eKategorie.Voegel), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Wirbellose), clsEnums.GetEnumDescription(clsEnums.eKategorie.Wirbellose), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Pflanzen), clsEnums.GetEnumDescription(clsEnums.eKategorie.Pflanzen), "", Nothing)
                .AddItem(CInt(clsEnums.eKategorie.Pilze), clsEnums.GetEnumDescription(clsEnums.eKategorie.Pilze), "", Nothing)
            End If

            ' Compared as text, so the combo is only reassigned when it differs from
            ' Kategorie_Init, e.g. from the stored category or the caller's preset.
            If .Value.ToString <> Kategorie_Init.ToString Then
                .Value = Kategorie_Init
            End If
        End With

        ' Applied again here because the combo has just been rebuilt and the lock may have been
        ' set before it existed.
        cboKategorie.Enabled = Not Kategorie_Locked
    End Sub

    ''' <summary>
    ''' The entry point for (re)loading: refills the combos when needed, clears the search text when
    ''' the category differs from the list shown, then queries once. _IsFormLoaded stays False
    ''' throughout, so these programmatic changes do not start the typing timer, and it is set to
    ''' True only after the list is loaded.
    ''' </summary>
    Public Sub RefreshForm()
        picWait.Visible = True 'Datenladerbild aktivieren
        _IsFormLoaded = False

        If _MustRefresh Then
            FillCombos()
            txtSuchwert.Value = ""
            _MustRefresh = False
        End If

        ' The empty branch keeps the search text when the category has not changed, so reopening
        ' with the same category keeps the previous search.
        If CInt(cboKategorie.Value) = _ID_Kategorie_List Then
        Else
            txtSuchwert.Value = ""
        End If

        RefreshList()

        _IsFormLoaded = True
        picWait.Visible = False ' Datenladerbild deaktivieren
    End Sub

    Private Sub SetSelectedItemsFromList()
        Selected_ID_Arts.Clear()
        Selected_SystemCodes.Clear()
        Selected_Paths.Clear()
        Dim IDs As List(Of String) = lstArten.SelectedValuesList("ID_Art")

        ' Non-numeric IDs are skipped, but every SystemCode is taken. The two lists can therefore
        ' differ in length, and equal indexes do not necessarily refer to the same row. Paths run
        ' with the SystemCodes: each is the row's SystemCode ending in its ID_Art.
        For Each s As String In lstArten.SelectedValuesList("ID_Art")
            If Not IsNumber(s) Then
                Continue For
            Else
                Selected_ID_Arts.Add(CInt(s))
            End If
        Next
        For Each s As String In lstArten.SelectedValuesList("SystemCode")
            Selected_SystemCodes.Add(s)
            ' Selected_Paths.Count before this Add is the position of the current SystemCode, so
            ' it takes the ID at the same position in the unfiltered IDs list; Val turns a
            ' non-numeric ID into 0.
            Selected_Paths.Add(New clsArtNodeData With {.SystemCode = s, .ID_Art = CInt(Val(IDs(Selected_Paths.Count)))}.Path)
        Next
    End Sub

    ''' <summary>
    ''' <para>Sucht einen exakten Treffer in der Tabelle und wählt ihn aus.</para>
    ''' <para>Nur erste gefundene Art wird zurückgegeben.</para>
    ''' <para>Der Vergleich gegen die Spalten Art_Deutsch und Art_Wissenschaftlich erfolgt bei identischem Inhalt.</para>
    ''' </summary>
    ''' <returns>True, wenn ein Element gefunden und ausgewählt wurde
    ''' </returns>
    Private Function ExaktenTrefferAuswaehlen() As Boolean
        ' The search text is trimmed and compared without regard to case in the current culture,
        ' e.g. "rotfuchs " matches a row whose Art_Deutsch is "Rotfuchs".
        Dim SuchImmer As String = CStr(NZ(txtSuchwert.Value, "")).Trim

        If SuchImmer = "" Then Return False

        ' Rows are scanned in displayed order, and the first row where either name column matches
        ' wins; columns missing from the table are skipped.
        For i = 0 To lstArten.AnzahlZeilen - 1
            Dim row As DataRowView = lstArten.Zeile(i)
            If row Is Nothing Then Continue For

            For Each spalte In {"Art_Deutsch", "Art_Wissenschaftlich"}
                If Not row.Row.Table.Columns.Contains(spalte) Then
                    Continue For
                ElseIf String.Equals(CStr(NZ(row.Item(spalte), "")).Trim, SuchImmer, StringComparison.CurrentCultureIgnoreCase) Then
                    'identisch
                    lstArten.ZeileAuswaehlen(i, False)
                    Return True
                Else
                    Continue For
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Debounces typing: each change stops and restarts the 500 ms countdown, so the query runs
    ''' only once the user has paused for half a second.
    ''' </summary>
    Private Sub ReStartTimer()
        If _Timer Is Nothing Then
            _Timer = New Timer
        End If

        With _Timer
            .Stop()
            .Interval = 500
            .Start()
        End With
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' If a search is still pending, OK first runs it and leaves the dialog open, so the user
        ' confirms against the up-to-date list with a second OK.
        If _Timer IsNot Nothing AndAlso _Timer.Enabled Then
            _Timer.Stop()
            RefreshList()
        Else
            SetSelectedItemsFromList()
            If Application IsNot Nothing Then
                ' The confirmed category is stored in the registry, where the Kategorie_Init
                ' getter of a later instance reads it as the default.
                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", cboKategorie.Value.ToString)
            End If
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        ' Stopped first so one pause in typing causes exactly one query.
        _Timer.Stop()
        RefreshList()
    End Sub

    Private Sub lstArten_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles lstArten.CellDoubleClick
        If Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' Negative row indices are ignored so that double clicks outside a data row neither pick a
        ' species nor close the dialog.
        If RowIndex < 0 Then Exit Sub
        SetSelectedItemsFromList()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub lstArten_ShowColumnSelector() Handles lstArten.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub lstArten_RemoveColumn(ColumnName As String) Handles lstArten.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    Private Sub lstArten_ZelleFormatieren(e As ZellFormatEventArgs) Handles lstArten.ZelleFormatieren
        Dim Gruppenbezeichnung As String = ""

        ' Users can reorder or remove columns, so the category image list is moved to whichever
        ' column is now first before its cells are formatted.
        If Not FirstVisibleField = _KategorieIconsField Then
            lstArten.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        Select Case e.Spaltenname
            Case Is = FirstVisibleField
                ' The image index comes from ID_Kategorie: category 3 shows index 7 when ID_AddIn
                ' is 13 and index 2 otherwise; any other category uses ID_Kategorie minus 1, e.g.
                ' 2 gives index 1, the Artsuche_Pflanze_19 image.
                Gruppenbezeichnung = NZ(e.Wert("ID_Kategorie"), 0)
                If IsNumber(Gruppenbezeichnung) Then
                    Select Case CInt(Gruppenbezeichnung)
                        Case 3
                            Gruppenbezeichnung = NZ(e.Wert("ID_AddIn"), 0)
                            Select Case Gruppenbezeichnung.Trim
                                Case 13.ToString
                                    e.Bildnummer = 7
                                Case Else
                                    e.Bildnummer = 2
                            End Select
                        Case Else
                            e.Bildnummer = CInt(Gruppenbezeichnung) - 1
                    End Select
                End If
        End Select

        ' Cell text is not wrapped, so every row keeps a single line.
        e.Umbrechen = False
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim s As New StringBuilder
        Dim Liste As List(Of String)

        ' The checked column names are joined with pipes, the same format RemoveColumn and
        ' ShowColumnSelector read back from "Columns".
        Liste = _ColSelection.CheckedItems(False)

        For Each col In Liste
            If s.ToString = "" Then
                s.Append(col.ToString.Trim)
            Else
                s.Append("|" & col.ToString.Trim)
            End If
        Next

        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", s.ToString)
        RefreshList()
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Spaltenauswahl
                ShowColumnSelector()
            Case cKnopf_Aktualisieren
                RefreshList()
            Case cKnopf_Spaltenbreiten
                ' Fits the column widths to their content, capped by the configured maximum width.
                lstArten.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
        End Select
    End Sub

    Private Sub frmSearchArt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Stores the window size and position under the same key that the constructor restores
        ' from.
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Visible Then
            ' The title is set on every show, so it follows MultiSelect even if that was changed
            ' after construction.
            Text = If(MultiSelect, "Arten auswählen", "Art auswählen")
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub SuchwertFokussieren(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged
        ' BeginInvoke needs a window handle, hence the check; posting the focus call defers it
        ' until after the current show processing so the search box ends up with the focus.
        If Not Visible OrElse Not IsHandleCreated Then Exit Sub
        BeginInvoke(New Action(Sub() txtSuchwert.Focus()))
    End Sub

    Private Sub txtSuchwert_ValueChanged(Sender As Object) Handles txtSuchwert.ValueChanged
        If Not _IsFormLoaded Then Exit Sub
        ' Only user edits after loading restart the debounce timer; see _IsFormLoaded.
        ReStartTimer()
    End Sub

    Private Sub cboArtenTyp_ValueChanged(Sender As Object) Handles cboArtenTyp.ValueChanged
        ' Unlike typing, combo changes requery immediately without the timer.
        RefreshList()
    End Sub

    Private Sub cboKategorie_ValueChanged(Sender As Object) Handles cboKategorie.ValueChanged
        RefreshList()
    End Sub

    Private Sub lstArten_TasteGedrueckt(e As KeyEventArgs) Handles lstArten.TasteGedrueckt
        Select Case e.KeyValue
            ' Enter takes the same path as the OK button, including running a pending search
            ' first.
            Case Keys.Enter : FormFooter_OKButtonClick()
            Case Keys.Escape : FormFooter_CancelButtonClick()
            Case Keys.Tab : txtSuchwert.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both combo boxes share this handler so Enter and Escape act on the dialog from either of
    ''' them.
    ''' </summary>
    Private Sub cboArtenTyp_ControlKeyDown(sender As Object, e As KeyEventArgs) Handles cboArtenTyp.ControlKeyDown, cboUmfang.ControlKeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                FormFooter_OKButtonClick()
            Case Keys.Escape
                FormFooter_CancelButtonClick()
        End Select
    End Sub

    Private Sub frmSearchArt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Arrow keys only move the grid selection while the search box has focus, so the user can
        ' browse hits without leaving the text field.
        If Not txtSuchwert.ContainsFocus Then Exit Sub

        Dim ZeilenIndex As Integer
        Select Case e.KeyValue
            Case Keys.Up
                ' Navigation starts from the first selected row; with exactly one row, either
                ' arrow simply selects it.
                If lstArten.AnzahlZeilen > 1 AndAlso lstArten.AnzahlAusgewaehlt > 0 Then
                    ZeilenIndex = lstArten.AusgewaehlterZeilenindex(0)
                    If ZeilenIndex > 0 Then
                        lstArten.ZeileAbwaehlen(ZeilenIndex)
                        lstArten.ZeileAuswaehlen(ZeilenIndex - 1, True)
                    End If
                ElseIf lstArten.AnzahlZeilen = 1 Then
                    lstArten.ZeileAuswaehlen(0, True)
                End If
                e.Handled = True
            Case Keys.Down
                If lstArten.AnzahlZeilen > 1 AndAlso lstArten.AnzahlAusgewaehlt > 0 Then
                    ZeilenIndex = lstArten.AusgewaehlterZeilenindex(0)
                    If ZeilenIndex < lstArten.AnzahlZeilen - 1 Then
                        lstArten.ZeileAuswaehlen(ZeilenIndex + 1, False)
                    End If
                ElseIf lstArten.AnzahlZeilen = 1 Then
                    lstArten.ZeileAuswaehlen(0, True)
                End If
                e.Handled = True
        End Select
    End Sub

    Private Sub lstArten_RefreshGrid() Handles lstArten.RefreshGrid
        RefreshList()
    End Sub

    ''' <summary>
    ''' Releases the reused column selection dialog, which is created lazily and lives as long as
    ''' this form.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _ColSelection?.Dispose()
    End Sub

End Class
End Namespace
