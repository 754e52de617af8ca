' Presents a modal picker for species records in two interchangeable views: a filterable grid
' (lstArten) and a lazily expanded tree (trvArten). Both views share one category combo and a
' details property grid. Rows come from the Arten property, which fetches the category's dataset
' already narrowed by Filter_Basis. The grid narrows them further with Filter_User through a
' BindingSource, and the tree is built level by level by GetArtenChildNodes as nodes expand.
' _IsFormLoaded stays False until the Shown handler has filled the combos and loaded the active
' view, so search edits and splitter moves do not react during setup. On OK or a grid double-click
' the selection is copied into Selected_ID_Arts and Selected_SystemCodes, and view mode, columns,
' splitter position and category are kept in the application registry.
Imports System.Text
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.GridGroupingEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDatasets
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.ComponentModel

''' <summary>
''' Dialog zum anzeigen und suchen von Arten. Diese können dann in der <see cref="lstArten"></see> angezeigt werden. Die 
''' gefundenen Arten werden dann als sogennante <see cref="clsArtNodeData"></see> Objekte über <see cref="Selected_Path"></see>
''' und <see cref="Selected_ID_Arts"></see> zurück gegeben.
''' </summary>
Public Class frmSearchArtWithTree

#Region "Private Member"

    ''' <summary>
    ''' Section key under which every registry setting of this dialog is read and written
    ''' (DisplayType, IsShowDetails, Kategorie, Columns, SplitterDistance). It is also handed to the
    ''' grid as its RegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchArtWithTree"

    ''' <summary>
    ''' When greater than zero, Filter_Basis adds an "ID_Art &lt;&gt; value" clause. It is ReadOnly
    ''' and initialised to 0 here, so it is fixed for the life of the form.
    ''' </summary>
    Private ReadOnly _Exclude_ID_Art As Integer = 0
    Private ReadOnly _AllFields As New Standard.BaseClasses.clsCollection
    Private ReadOnly _StdFields As New Standard.BaseClasses.clsCollection
    ''' <summary>
    ''' Binding source between the Arten table and the grid. Nothing means RefreshList must rebuild
    ''' it. ClearData disposes it and sets it to Nothing, which is how the filter properties force a
    ''' reload.
    ''' </summary>
    Private _Binding As System.Windows.Forms.BindingSource = Nothing
    Private _DataTable As DataTable = Nothing
    Private _UseFilterArtenTyp As Boolean = False
    Private _IsFormLoaded As Boolean = False
    ''' <summary>
    ''' Name of the grid column that currently carries the category icon image list.
    ''' QueryCellStyleInfo compares it with FirstVisibleField and moves the image list when the user
    ''' reorders columns.
    ''' </summary>
    Private _KategorieIconsField As String = ""
    ''' <summary>
    ''' 0 means "not set by the caller". The Kategorie_Init getter then falls back to the registry
    ''' value, and the Shown handler only forces the combo when this field is above 0.
    ''' </summary>
    Private _Kategorie_Init As eKategorie = 0 'Initiales Laden des Enums fragen
    Private _Kategorie_Locked As Boolean = False
    ''' <summary>
    ''' Together with _LastKategorie, remembers the base filter and category the binding was last
    ''' built for. RefreshList uses them to tell when the data source must be swapped and when only
    ''' the user filter has to change.
    ''' </summary>
    Private _LastFilter As String = ""
    Private _LastKategorie As eKategorie = 0
    Private _Root_Gruppe As Integer = 0
    Private _Root_SystemCode As String = ""
    Private _OnlyFHH As Boolean = False
    Private _Include_DummyArt As Boolean = False
    Private _Include_Negativnachweis As Boolean = False
    Private _Include_NichtKartiert As Boolean = False
    Private _CanSearchChilds As Boolean = False
    ''' <summary>
    ''' Category the grid and the tree were last loaded for. The -1 start value can never equal a
    ''' combo value, so the first switch to either view always loads it. After that, switching views
    ''' reloads only when the category has changed meanwhile.
    ''' </summary>
    Private _ID_Kategorie_List As eKategorie = CType(-1, eKategorie)
    Private _ID_Kategorie_Tree As eKategorie = CType(-1, eKategorie)

#End Region

#Region "Menüs und Formen"

    ''' <summary>
    ''' WithEvents so that _ContextMenu_Opening can enable or disable the single menu entry before
    ''' the menu is shown.
    ''' </summary>
    Private WithEvents _ContextMenuList As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Created on first use in ShowColumnSelector and reused afterwards. Its ApplyButtonClick event
    ''' writes the chosen columns to the registry and reloads the grid.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    ''' <summary>
    ''' Debounce timer for the search box and the species-type combo. It is created lazily by
    ''' ReStartTimer and fires RefreshList once after typing pauses.
    ''' </summary>
    Private WithEvents _Timer As Timer = Nothing
    Private _ImageList_KategorieIcons As ImageList = Nothing
    ''' <summary>
    ''' Menu command number. It serves both as the item key (as text) and as the number Menu_Clicked
    ''' reads back from the item's Tag.
    ''' </summary>
    Private Const cCMenu_List_ShowInTree As Integer = 200001

#End Region

#Region "Enums"

    Public Enum eDisplayType As Integer
        List = 1
        Tree = 2
    End Enum

#End Region

#Region "Constructor, Dispose, Destruktor"

    ''' <summary>
    ''' Order matters here: the passed Application must be stored before any icon is fetched,
    ''' because every icon, the saved window size and the list font come from it. SetStdFields fills
    ''' ColumnCaption with Add, so it may run only once per instance, which holding it in the
    ''' constructor guarantees.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Replaces the default clsApplication created by the property initializer. All later
        ' registry, dataset and option lookups go through this instance.
        Me.Application = Application

        cmdShowList.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.MS_View_List_16_16)
        cmdShowTree.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Twitter_16_16)
        cmdShowColumnSelector.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Gears)
        cmdRefreshData.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.redo_green_16_16)
        cmdResizeColumns.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Column_16_16)

        picWait.Dock = DockStyle.Fill

        ' Restores the saved window state, using 800 x 550 when nothing has been saved. The
        ' Closing handler saves it again.
        Me.Application.NetObjects.Controls.RestoreFormStatus(Me, Me.Application.Version.AppTitle, 800, 550)

        ' The image order is significant: lstArten_QueryCellStyleInfo picks icons by index. For
        ' most categories it uses ID_Kategorie - 1, and it uses indexes 2 and 7 for Vorkommen
        ' rows. Inserting or reordering images shifts those icons.
        _ImageList_KategorieIcons = New ImageList
        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit
            '0
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_Gesamt_Baum_19))
            '1
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_Arten_19))
            '2
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_strukturen_19))
            '3
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_Vorkommen_19))
            '4
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_aufgabe_19))
            '5
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_Akteure_19))
            '6
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Katgorie_Beobachter_19))
            '7
            .Images.Add(Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Iguana_test_16x16_19))
        End With

        'Standard- und Allefelder
        SetStdFields()

        'Menüs intialisieren
        ContextMenu_Init()

        With PropertyGridEx
            .Visible = True
            .Font = Application.Optionen.ViewSettings.ListFont
            .Items.Clear()
        End With
    End Sub

    ''' <summary>  
    ''' Funktion zum freigeben des Objektes.
    ''' </summary>  
    Public Overloads Sub Dispose()
        ' Only releases the binding and the search state through ClearData. It does not close the
        ' form or dispose the controls.
        ClearData()
    End Sub

    ''' <summary>  
    ''' Sub zum Löschen der Daten.
    ''' </summary>  
    Private Sub ClearData()
        ' The search text is cleared while _IsFormLoaded is forced to False, so
        ' txtSuchwert_ValueChanged ignores the change and does not start the refresh timer. The
        ' previous flag value is then restored, so clearing before or after load leaves the load
        ' state untouched.
        Dim oIsFormLoaded As Boolean = _IsFormLoaded
        _IsFormLoaded = False
        txtSuchwert.Text = ""
        _IsFormLoaded = oIsFormLoaded

        'Daten löschen
        With lstArten.Table.SelectedRecords
            .Clear()
        End With

        'Objekte disposen
        _Binding?.Dispose() : _Binding = Nothing
        _DataTable?.Dispose() : _DataTable = Nothing

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Application Objekt welches für die Basisfunktionen verwendet wird. 
    ''' </summary>
    ''' <value>
    ''' Referenz auf das Application Objekt, in welchem das Formular selber geöffnet wurde. 
    ''' Es wird immer das Objekt vom Parent oder Mainform verwendet. Vorsicht! aber auch nur eines von beiden, 
    ''' da die Datentöpfe immer aus dem Parent (ProjectBase) Objekt gelesen.
    ''' </value>
    Public ReadOnly Property Application As clsApplication = New clsApplication()

    ''' <summary>
    ''' Dictionaty mit Spaltenüberschriften. Dient um schön lesbare Spaltenüberschriften zu erhalten.
    ''' </summary>
    ''' <value>
    ''' Dictionary. Key entspricht dem originalen Spaltennamen, Item dem schön lesbaren Text. 
    ''' </value>
    Public ReadOnly Property ColumnCaption As New Dictionary(Of String, String)

    ''' <summary>
    ''' Liste mit den ausgewählen Arten.
    ''' </summary>
    ''' <value>
    ''' Liste mit den ausgewählten Objekten. Inhalt des Objektes siehe <see cref="clsArtNodeData"></see> 
    ''' </value>
    Public ReadOnly Property Selected_ID_Arts As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Liste mit den ausgewählen <see cref="clsArtNodeData.SystemCode"></see>
    ''' </summary>
    ''' <value>
    ''' Liste mit den ausgewählten Objekten. Inhalt des Objektes siehe <see cref="clsArtNodeData"></see> 
    ''' </value>
    Public ReadOnly Property Selected_SystemCodes As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Liste mit den ausgewählen <see cref="clsArtNodeData.Path"></see>
    ''' </summary>
    ''' <value>
    ''' Liste mit den ausgewählten Objekten. Inhalt des Objektes siehe <see cref="clsArtNodeData"></see> 
    ''' </value>
    Public ReadOnly Property Selected_Paths As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Gibt an ob die Mehrfachauswahl in der Liste möglich sein soll.
    ''' </summary>
    ''' <value>
    ''' Standardwert: False. 
    ''' </value>
    Public Property MultiSelect As Boolean = False

    ''' <summary>
    ''' Kann abgefragt werden ob der Startwert der Kategorie fest ist (Bearbeitung eines bestimmten Aufgabenbereich). 
    ''' Wenn gesetzt, wird im Form nur die Kategoriecombobox deaktiviert. 
    ''' </summary>
    ''' <value><strong>Wenn True</strong>: Ansicht auf eine Kategorie beschränken. <strong>Wenn False</strong>: Der Anwender kann wählen.</value>
    Public Property Kategorie_Locked As Boolean
        Set(value As Boolean)
            ' The combo is enabled or disabled right away. FillCombos reapplies the same rule on
            ' Shown, so setting this before the form is shown also takes effect.
            _Kategorie_Locked = value
            cboKategorie.Enabled = Not _Kategorie_Locked
        End Set
        Get
            Return _Kategorie_Locked
        End Get
    End Property
    ''' <summary>
    ''' Kategorie welche nach dem Anzeigen des Formulars (event: OnShown) angezeigt werden soll. 
    ''' </summary>
    ''' <value>
    ''' Wert der Kategorie. 
    ''' </value>
    ''' <remarks>Wenn nicht gesetzt, wird der in der Registry gespeicherte Wert verwendet (Standard: 1).</remarks>
    Public Property Kategorie_Init As eKategorie
        Set(value As eKategorie)
            _Kategorie_Init = value
        End Set
        Get
            ' A stored 0 falls back to the last category saved on OK under the "Kategorie"
            ' registry value, defaulting to 1. A caller-supplied value always wins over the
            ' registry.
            If _Kategorie_Init = 0 Then 'Standardwert, also anhand der Registry unterscheiden ob Kategorie gesetzt ist oder nicht. 
                Return CType(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", 1), eKategorie)
            Else
                Return _Kategorie_Init
            End If
        End Get
    End Property

    ''' <summary>
    ''' Standardmässig sind die Filterkriterien für den Artentyp nicht gesetzt. 
    ''' </summary>
    ''' <value>
    ''' Wenn True, dann wird die Where-Bedingung für den Artentyp aus den Optionen verwendet. 
    ''' </value>
    ''' <remarks>
    ''' <strong>Standardmässig FALSE.</strong> 
    ''' </remarks>
    Public Property UseFilterArtentyp As Boolean
        Set(value As Boolean)
            ' Like the Include_*, OnlyFHH and Root_* setters below, an unchanged value returns
            ' early. A real change calls ClearData, because the filter depends on it. The view is
            ' not reloaded here; the next RefreshList rebuilds the binding because _Binding is
            ' Nothing.
            If _UseFilterArtenTyp = value Then Exit Property
            _UseFilterArtenTyp = value
            'Daten löschen
            ClearData()
        End Set
        Get
            Return _UseFilterArtenTyp
        End Get
    End Property

    Public Property Include_Negativnachweis As Boolean
        Set(value As Boolean)
            ' Controls the third ID_Art range clause in Filter_Basis. False excludes IDs 10000001
            ' to 10000007.
            If _Include_Negativnachweis = value Then Exit Property
            _Include_Negativnachweis = value
            ClearData()
        End Set
        Get
            Return _Include_Negativnachweis
        End Get
    End Property

    Public Property Include_NichtKartiert As Boolean
        Set(value As Boolean)
            ' Controls the fourth ID_Art range clause in Filter_Basis. False excludes IDs 10000011
            ' to 10000017.
            If _Include_NichtKartiert = value Then Exit Property
            _Include_NichtKartiert = value
            ClearData()
        End Set
        Get
            Return _Include_NichtKartiert
        End Get
    End Property

    Public Property Include_DummyArt As Boolean
        Set(value As Boolean)
            ' Controls the dummy range clause in Filter_Basis. False excludes IDs 9999991 to
            ' 9999997.
            If _Include_DummyArt = value Then Exit Property
            _Include_DummyArt = value
            ClearData()
        End Set
        Get
            Return _Include_DummyArt
        End Get
    End Property

    Public Property OnlyFHH As Boolean
        Set(value As Boolean)
            ' True adds "FFH > 0" to the base filter, so only rows with a positive FFH value
            ' remain.
            If _OnlyFHH = value Then Exit Property
            _OnlyFHH = value
            ClearData()
        End Set
        Get
            Return _OnlyFHH
        End Get
    End Property

    Public Property Root_SystemCode As String
        Set(value As String)
            ' A non-blank value takes priority over Root_Gruppe in Filter_Basis, which then keeps
            ' only rows whose SystemCode starts with it. InitTree also uses it to pick a single
            ' species node as the tree root.
            If _Root_SystemCode = value Then Exit Property
            _Root_SystemCode = value
            ClearData()
        End Set
        Get
            Return _Root_SystemCode
        End Get
    End Property

    Public Property Root_Gruppe As Integer
        Set(value As Integer)
            ' Used by Filter_Basis only when Root_SystemCode is blank and the value is above 0. It
            ' then restricts rows to that ID_Gruppe.
            If _Root_Gruppe = value Then Exit Property
            _Root_Gruppe = value
            ClearData()
        End Set
        Get
            Return _Root_Gruppe
        End Get
    End Property

    ''' <summary>
    ''' Ansichtsmodus (Liste oder Baum), wird in der Registry gespeichert.
    ''' </summary>
    Public Property DisplayType As eDisplayType
        Set(value As eDisplayType)
            ' The comparison is against the stored registry value, not a field. After saving,
            ' RefreshDesign swaps the panels, and the newly shown view is reloaded only when the
            ' combo category differs from the one it was last built for. For example, moving from
            ' the list to a tree built for the same category keeps the existing tree and its
            ' expanded nodes.
            If value = DisplayType Then Exit Property
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "DisplayType", CInt(value))
            RefreshDesign()
            Select Case DisplayType
                Case eDisplayType.List
                    If CInt(cboKategorie.Value) <> _ID_Kategorie_List Then RefreshList()
                    txtSuchwert.Focus()
                Case eDisplayType.Tree
                    If CInt(cboKategorie.Value) <> _ID_Kategorie_Tree Then InitTree()
            End Select
            RefreshArtDetailsEx()
        End Set
        Get
            ' Read from the registry on every access with a default of 1 (List), so the mode
            ' survives between dialog sessions.
            Return CType(CInt(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "DisplayType", 1)), eDisplayType)
        End Get
    End Property

    Public Property IsShowDetails As Boolean
        Set(value As Boolean)
            If value = IsShowDetails Then Exit Property
            ' Stored as "1" or "0" and read back with CBool, default 0. RefreshDesign is called,
            ' but it does not read this flag.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowDetails", IIf(value, "1", "0"))
            RefreshDesign()
        End Set
        Get
            Return CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowDetails", 0))
        End Get
    End Property

    ''' <summary>
    ''' Gibt zurück wieviel Felder man für die Arten hat. 
    ''' </summary>
    ''' <value>
    ''' Collection mit den Spaltennamen
    ''' Bsp.: Art_Deutsch,Art_wissenschaftlich,
    ''' </value>
    Public ReadOnly Property AllFields As Collection
        Get
            ' A sorted copy each time it is read. Callers iterate it; adding to the returned
            ' collection does not change _AllFields.
            Return _AllFields.SortedCollection
        End Get
    End Property
    ''' <summary>
    ''' Gibt zurück welche Standardfelder man für die Arten verwenden kann. 
    ''' </summary>
    ''' <value>
    ''' Collection mit den Spaltennamen
    ''' Bsp.: Art_Deutsch,Art_wissenschaftlich,
    ''' </value>
    Public ReadOnly Property StdFields As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField As String
        Get
            ' Assumes the grid already has at least one visible column, i.e. RefreshList has set a
            ' data source. Index 0 is the leftmost visible column, which may change when the user
            ' moves columns.
            Return lstArten.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the raw field name, so fields without an entry in ColumnCaption (for example
    ''' Autor or SysCode) are shown under their column names.
    ''' </summary>
    Public Function GetFieldCaption(FieldName As String) As String
        If ColumnCaption.ContainsKey(FieldName) Then
            Return ColumnCaption(FieldName)
        Else
            Return FieldName
        End If
    End Function

#End Region

#Region "Funktionen für MultiSelect"

    ''' <summary>
    ''' Bei MultiSelect kann die erste Art als Einzelvariable ausgelesen werden. 
    ''' </summary>
    ''' <value>
    ''' Gibt den Wert <see cref="clsArtNodeData.ID_Art"></see> zurück, oder 0 wenn nichts ausgewählt wurde. 
    ''' </value>
    Public ReadOnly Property Selected_ID_Art As Integer
        Get
            ' Always the first entry, which in tree mode is the only one. In list mode with
            ' MultiSelect it is the first ID returned by lstArten.SelectedValuesList.
            If Selected_ID_Arts.Count = 0 Then Return 0
            Return Selected_ID_Arts(0)
        End Get
    End Property
    ''' <summary>
    ''' Bei MultiSelect kann der erste <see cref="clsArtNodeData.SystemCode"></see> als Einzelvariable ausgelesen werden. 
    ''' </summary>
    ''' <value>
    ''' Gibt den Wert <see cref="clsArtNodeData.SystemCode"></see> zurück, oder '' wenn nichts ausgewählt wurde. 
    ''' </value>
    Public ReadOnly Property Selected_SystemCode As String
        Get
            If Selected_SystemCodes.Count = 0 Then Return ""
            Return Selected_SystemCodes(0)
        End Get
    End Property
    ''' <summary>
    ''' Bei MultiSelect kann der erste <see cref="clsArtNodeData.Path"></see> als Einzelvariable ausgelesen werden. 
    ''' </summary>
    ''' <value>
    ''' Gibt den Wert <see cref="clsArtNodeData.Path"></see> zurück, oder '' wenn nichts ausgewählt wurde. 
    ''' </value>
    Public ReadOnly Property Selected_Path As String
        Get
            If Selected_Paths.Count = 0 Then Return ""
            Return Selected_Paths(0)
        End Get
    End Property
#End Region

#Region "TreeView Eigenschaften"

    ''' <summary>
    ''' Gibt an, ob die untergeordneten Arten einbezogen werden sollen.
    ''' </summary>
    ''' <returns>
    ''' TRUE: untergeordneten Arten werden miteinbezogen. 
    ''' </returns>
    Public ReadOnly Property SearchChilds As Boolean
        Get
            ' Read live from the checkbox, so it reflects the state when the dialog closed. It
            ' matters only when CanSearchChilds made the checkbox panel visible.
            Return chkIncludeChilds.Checked
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob die Checkbox "untergeordnete Arten einschließen" sichtbar ist. 
    ''' </summary>
    Public Property CanSearchChilds As Boolean
        Set(value As Boolean)
            ' Setting this calls RefreshDesign at once to show or hide PanelSearchChilds.
            ' RefreshDesign also refreshes the details grid as a side effect.
            _CanSearchChilds = value
            RefreshDesign()
        End Set
        Get
            Return _CanSearchChilds
        End Get
    End Property

#End Region

#Region "Datensuche (Grid):Filter"

    Private ReadOnly Property Arten As Data.DataTable
        Get
            ' Built on every access: the dataset type comes from the current combo category, and
            ' the current Filter_Basis is passed as row filter. Every read therefore reflects the
            ' latest filter properties. Details, tree expansion and root lookup all read it again
            ' rather than keeping a copy.
            Return Application.NetObjects.ComboBoxDatasets.StdDataTable(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(CInt(cboKategorie.Value), eKategorie)), False, 0, eAddInType.Unbekannt, Me.Filter_Basis, "")
        End Get
    End Property

    ''' <summary>
    ''' Gibt die Liste der Artengruppen zurück. Diese können dann als Root Startpunkt verwendet werden. 
    ''' </summary>
    Private ReadOnly Property ID_Gruppen As List(Of Integer)
        Get
            ' Distinct ID_Gruppe values of the filtered rows, skipping 0 and NULL. InitTree uses
            ' the count: exactly one group lets the tree start at that group instead of at the
            ' category.
            Dim dv As New DataView(Arten)
            Dim dt As DataTable = dv.ToTable(True, "ID_Gruppe")
            Dim oList As New List(Of Integer)

            For Each row As DataRow In dt.Rows
                If (NZ(row(0), 0) = 0) Then Continue For
                oList.Add(CInt(NZ(row(0), 0)))
            Next

            dv?.Dispose()
            dt?.Dispose()

            Return oList
        End Get
    End Property

    ''' <summary>  
    ''' Standardfelder zusammenfassen
    ''' Collection von Standardfeldern initializieren
    ''' </summary>  
    Private Sub SetStdFields()
        'Standardfelder gleich setzen
        _StdFields.Clear()
        ' The standard columns shown when no column list has been saved under "Columns".
        ' RemoveColumn and ShowColumnSelector rebuild that default from this list.
        _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Autor", ",")

        'Alle verfügbaren Felder setzen
        _AllFields.Clear()
        ' Every column the column selector offers. A field missing here can never be chosen as a
        ' grid column, even if Arten contains it.
        _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Autor,Art_Subgenus", ",")
        _AllFields.AddItemsToCollection("Art_User,Andere_Schreibweisen,wwSysCode", ",")
        _AllFields.AddItemsToCollection("Art_Kuerzel,SysCode,BfNCode", ",")
        _AllFields.AddItemsToCollection("Code_EU,Euring,SystemCode", ",")
        _AllFields.AddItemsToCollection("Gruppe,Gruppe_wiss", ",")
        _AllFields.AddItemsToCollection("Artentyp,Secundum", ",")
        _AllFields.AddItemsToCollection("Art_Kuerzel_BatBase,TaxaStatus", ",")

        'Spaltenüberschriften initializieren
        ColumnCaption.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
        ColumnCaption.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
        ColumnCaption.Add("Art_Subgenus", "Artbezeichnung (mit Untergattung)")
        ColumnCaption.Add("Art_Kuerzel", "Artbezeichnung (Kürzel)")
        ColumnCaption.Add("Art_User", "Artbezeichnung (Benutzer)")
        ColumnCaption.Add("wwSysCode", "Syscode (weltweit)")
        ColumnCaption.Add("Gruppe_wiss", "Artengruppe (wissenschaftlich)")
        ColumnCaption.Add("Gruppe", "Artengruppe")
        ColumnCaption.Add("Art_Kuerzel_BatBase", "Kürzel (BatBase)")
        ColumnCaption.Add("TaxaStatus", "Taxon-Status")
        ColumnCaption.Add("Andere_Schreibweisen", "Artbezeichnung (andere)")

        With lstArten
            .RegistryName = cRegistryName
            .RegistryType = ""
            .SetStdColumns(_StdFields.Collection)
            .SetAllColumns(_AllFields.Collection)
            .ColumnCaptions = ColumnCaption
        End With
    End Sub

    ''' <summary>  
    ''' Basisfilter setzen
    ''' </summary>  
    Private Function Filter_Basis() As String
        ' Clauses are joined with AND, each guarded by a length check so the first one has no
        ' leading AND. With all defaults (no dummies, no Negativnachweis, no NichtKartiert, no
        ' root) the result is "(ID_Art < 9999991 OR ID_Art > 9999997) AND (ID_Art < 10000001 OR
        ' ID_Art > 10000007) AND (ID_Art < 10000011 OR ID_Art > 10000017)".
        Dim sbFilter As New StringBuilder

        'Ausgeschlossene Art filtern
        If _Exclude_ID_Art > 0 Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("(ID_Art <> " & _Exclude_ID_Art & ")")
        End If

        'Dummyarten filtern
        If Not _Include_DummyArt Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("(ID_Art < 9999991 OR ID_Art > 9999997)")
        End If

        If Not Include_Negativnachweis Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("(ID_Art < 10000001 OR ID_Art > 10000007)")
        End If

        If Not Include_NichtKartiert Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("(ID_Art < 10000011 OR ID_Art > 10000017)")
        End If

        If _OnlyFHH Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("FFH > 0")
        End If

        ' Root_SystemCode and Root_Gruppe are exclusive: a set system code hides the group
        ' restriction entirely. For example, with Root_SystemCode "5.12" the clause is "SystemCode
        ' LIKE '5.12%'".
        If _Root_SystemCode.Trim <> "" Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append("SystemCode LIKE '" & _Root_SystemCode & "%'")
        Else
            If _Root_Gruppe > 0 Then
                If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
                sbFilter.Append("ID_Gruppe = " & _Root_Gruppe)
            End If
        End If

        Return sbFilter.ToString
    End Function

    ''' <summary>
    ''' Maskiert Hochkommas und Platzhalterzeichen für einen LIKE-Ausdruck im Datenfilter.
    ''' </summary>
    Private Shared Function EscapeLikeValue(Value As String) As String
        ' Brackets, asterisk and percent are wrapped in brackets so the DataView LIKE treats them
        ' literally, and a single quote is doubled so the string literal stays closed. For
        ' example, "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil".
        Dim sb As New StringBuilder
        For Each c As Char In Value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Function Filter_User() As String
        'User Filter setzen
        Dim sbFilter As New StringBuilder
        Dim sTemp As String

        ' A numeric search value is treated as an exact ID_Art lookup instead of a text search.
        ' For example, "4711" yields "(ID_Art=4711)" and matches no names.
        sTemp = txtSuchwert.Value
        If sTemp.Trim <> "" Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp) Then
                sbFilter.Append("(ID_Art=" & sTemp & ")")
            Else
                ' Text is matched as a substring across all name, code and group columns in one
                ' parenthesised OR block. "Meise" thus finds rows whose German name, scientific
                ' name, any code or group contains it.
                Dim sLike As String = EscapeLikeValue(sTemp)
                sbFilter.Append("(")
                sbFilter.Append("Art_Deutsch Like '%" & sLike & "%'")
                sbFilter.Append(" OR Art_Wissenschaftlich LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Art_Subgenus LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Art_User LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Autor LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Andere_Schreibweisen LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR wwSysCode LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Art_Kuerzel LIKE '%" & sLike & "%'")

                sbFilter.Append(" OR SysCode LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR BfNCode LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Code_EU LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Euring LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR SystemCode LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Gruppe LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Gruppe_wiss LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Secundum LIKE '%" & sLike & "%'")

                sbFilter.Append(" OR Art_BirdBase LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Art_Kuerzel_BirdBase LIKE '%" & sLike & "%'")
                sbFilter.Append(" OR Art_Kuerzel_BatBase LIKE '%" & sLike & "%'")
                sbFilter.Append(")")
            End If
        End If

        ' The options-defined species-type clause is appended verbatim and ANDed with the search
        ' text. It only applies when the caller enabled UseFilterArtentyp.
        If UseFilterArtentyp Then
            If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
            sbFilter.Append(Application.Optionen.Options.ID_Artentyp_Where_Clause)
        End If

        'Artentyp filterung
        sTemp = cboArtenTyp.Value
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp) Then
            If CInt(sTemp) <> 0 Then
                'ID_ArtenTyp = 0 = zusammengefaßt
                'ID_ArtenTyp > 0 = nach Artentyp
                If sbFilter.Length > 0 Then sbFilter.Append(" AND ")
                sbFilter.Append("ID_ArtenTyp=" & sTemp)
            End If
        End If

        Return sbFilter.ToString
    End Function

#End Region

#Region "Datenbank: Felder und Caption"

    ''' <summary>  
    ''' Refresh Panels
    ''' </summary>  
    Private Sub RefreshDesign()
        ' Only the button for the other view is visible. The column selector button is shown in
        ' list mode only, because it configures grid columns.
        Select Case DisplayType
            Case eDisplayType.List
                PanelList.Visible = True
                PanelTree.Visible = False
                cmdShowList.Visible = False
                cmdShowTree.Visible = True
                cmdShowColumnSelector.Visible = True
            Case eDisplayType.Tree
                PanelList.Visible = False
                PanelTree.Visible = True
                cmdShowList.Visible = True
                cmdShowTree.Visible = False
                cmdShowColumnSelector.Visible = False
        End Select
        PanelSearchChilds.Visible = CanSearchChilds

        ' Refreshes the property grid so it matches the view now shown. RefreshArtDetailsEx only
        ' fills it from the tree selection.
        RefreshArtDetailsEx()
    End Sub

    ''' <summary>  
    ''' Art suchen, im Baum anzeigen und Auswählen. 
    ''' </summary>  
    ''' <param name="SystemCode"></param>
    ''' <param name="ID_Art"></param>
    Public Sub GotoArt(SystemCode As String, ID_Art As Integer)
        Const cSeperator As String = "."

        Dim i As Integer
        Dim sTemp As String
        Dim sList As New List(Of String)

        'jetzt muss der node in der Hierarchie angezeigt werden. In dem Falle 
        'den hierarchiebaum verwenden um den Punkt zu zeigen
        Dim ArtData As clsArtNodeData

        Dim sSystemCode As String
        sSystemCode = SystemCode
        ' The check treats a bare ID ("250" for ID_Art 250) and a code already ending in ".250" as
        ' complete.
        If Not (sSystemCode = CStr(ID_Art) OrElse sSystemCode.EndsWith(cSeperator & ID_Art)) Then
            sSystemCode = SystemCode & cSeperator & ID_Art
        End If

        ' Fast path: the node is already built (its ancestors were expanded before), so it is
        ' selected and scrolled to the top directly.
        If trvArten.Nodes.Find(sSystemCode, True).Length > 0 Then
            trvArten.SelectedNode = trvArten.Nodes.Find(sSystemCode, True)(0)
            trvArten.TopNode = trvArten.Nodes.Find(sSystemCode, True)(0)
            ArtData = CType(trvArten.Nodes.Find(sSystemCode, True)(0).Tag, clsArtNodeData)
        Else
            sTemp = sSystemCode
            Do
                i = sTemp.LastIndexOf(cSeperator)
                If i = -1 Then Exit Do
                sTemp = sTemp.Substring(0, i)

                sList.Insert(0, GetSystemCode(sTemp))

                If trvArten.Nodes.Find(GetSystemCode(sTemp), True).Length > 0 Then Exit Do
            Loop

            ' Expanding each ancestor raises BeforeExpand, which loads that node's children via
            ' UpdateNodeChilds, so the next code in sList can be found. If any step is missing,
            ' for example because a filter hides it, the method gives up without changing the
            ' selection.
            For Each sArtcode As String In sList
                If trvArten.Nodes.Find(sArtcode, True).Length = 0 Then Exit Sub
                trvArten.Nodes.Find(sArtcode, True)(0).Expand()
            Next

            If trvArten.Nodes.Find(sSystemCode, True).Length > 0 Then
                trvArten.SelectedNode = trvArten.Nodes.Find(sSystemCode, True)(0)
                trvArten.TopNode = trvArten.Nodes.Find(sSystemCode, True)(0)
                ArtData = CType(trvArten.Nodes.Find(sSystemCode, True)(0).Tag, clsArtNodeData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no tree selection the grid is cleared. In list mode with a tree node still selected,
    ''' the grid is left unchanged, because only the Tree case fills it.
    ''' </summary>
    Private Sub RefreshArtDetailsEx()
        If trvArten.SelectedNode Is Nothing Then
            RefreshArtDetailsEx(0)
        Else
            Select Case DisplayType
                Case eDisplayType.Tree
                    If Not trvArten.SelectedNode Is Nothing Then
                        Dim oData As clsArtNodeData = TryCast(trvArten.SelectedNode.Tag, clsArtNodeData)
                        If oData Is Nothing Then
                            RefreshArtDetailsEx(0)
                        Else
                            RefreshArtDetailsEx(oData.ID_Art)
                        End If
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Rows are grouped by a category label prefixed with Chr(iSort), starting at 65, so the four
    ''' groups are labelled "A: Artbezeichnung", "B: Einordnung", "C: Weitere Daten" and "D:
    ''' ID-Werte". iSort is incremented between groups. Non-species nodes have ID_Art 0 and only
    ''' clear the grid.
    ''' </summary>
    Private Sub RefreshArtDetailsEx(ID_Art As Integer)
        Dim iIndex As Integer = 0
        Dim sText As String = ""
        Dim iSort As Integer = 65

        With PropertyGridEx
            .SuspendLayout()
            .Items.Clear()

            If ID_Art = 0 Then
                'leeren
                .Refresh()
            Else
                Dim oArtdata() As DataRow
                ' Looks the row up in the freshly filtered Arten table. An ID removed by the
                ' current base filter clears the grid instead of showing stale data.
                oArtdata = Arten.Select("ID_Art=" & ID_Art)

                If oArtdata.Length = 0 Then
                    'leeren
                    .Refresh()
                Else
                    With Me.PropertyGridEx

                        sText = NZ(oArtdata(0).Item("Art_Deutsch"), "")
                        iIndex = .Items.Add("Artbezeichnung (deutsch)", sText, True, Chr(iSort) & ": Artbezeichnung", "deutsche Artbezeichnung der Art", True)

                        sText = NZ(oArtdata(0).Item("Art_Wissenschaftlich"), "")
                        iIndex = .Items.Add("Artbezeichnung (wissenschaftlich)", sText, True, Chr(iSort) & ": Artbezeichnung", "wissenschaftliche Artbezeichnung der Art", True)

                        sText = NZ(oArtdata(0).Item("Art_Subgenus"), "")
                        iIndex = .Items.Add("Artbezeichnung (mit Untergattung)", sText, True, Chr(iSort) & ": Artbezeichnung", "wissenschaftliche Artbezeichnung der Art mit Untergattung", True)

                        sText = NZ(oArtdata(0).Item("Autor"), "")
                        iIndex = .Items.Add("Autor", sText, True, Chr(iSort) & ": Artbezeichnung", "Autor der Art", True)

                        sText = NZ(oArtdata(0).Item("Secundum"), "")
                        iIndex = .Items.Add("Secundum", sText, True, Chr(iSort) & ": Artbezeichnung", "Secundum der Art", True)

                        sText = NZ(oArtdata(0).Item("Art_User"), "")
                        iIndex = .Items.Add("Artbezeichnung (Benutzer)", sText, True, Chr(iSort) & ": Artbezeichnung", "benutzerdefinierte Artbezeichnung der Art", True)

                        ' Alternative spellings are stored pipe-separated and shown
                        ' comma-separated. For example, "A|B" is displayed as "A, B".
                        sText = NZ(oArtdata(0).Item("andere_Schreibweisen"), "").ToString.Replace("|", ", ")
                        iIndex = .Items.Add("Artbezeichnung (andere)", sText, True, Chr(iSort) & ": Artbezeichnung", "andere Schreibweisen für die Art", True)

                        iSort += 1

                        'Artentyp
                        sText = NZ(oArtdata(0).Item("ArtenTyp"), "")
                        iIndex = .Items.Add("Artentyp", sText, True, Chr(iSort) & ": Einordnung", "Artentyp der Art", True)

                        ' The numeric status is turned into text: 0 shows "gültiges Taxon", 1
                        ' "ungültiges Taxon", 2 "Synonym", and any other number an empty string.
                        sText = NZ(oArtdata(0).Item("ID_TaxaStatus"), 0)
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sText) Then
                            Select Case CInt(sText)
                                Case 0 : sText = "gültiges Taxon"
                                Case 2 : sText = "Synonym"
                                Case 1 : sText = "ungültiges Taxon"
                                Case Else : sText = ""
                            End Select
                        End If
                        iIndex = .Items.Add("Taxa-Status", sText, True, Chr(iSort) & ": Einordnung", "Taxa-Status der Art", True)

                        'Gruppe (deutsch)
                        sText = NZ(oArtdata(0).Item("Gruppe"), "")
                        iIndex = .Items.Add("Gruppe", sText, True, Chr(iSort) & ": Einordnung", "Artengruppe der Art", True)

                        sText = NZ(oArtdata(0).Item("Gruppe_wiss"), "")
                        iIndex = .Items.Add("Gruppe (wissenschaftlich)", sText, True, Chr(iSort) & ": Einordnung", "Artengruppe der Art", True)

                        'Kategorie
                        sText = NZ(oArtdata(0).Item("ID_Kategorie"), "")
                        iIndex = .Items.Add("Kategorie", GetEnumDescription(CType(CInt(sText), eKategorie)), True, Chr(iSort) & ": Einordnung", "Kategorie der Art", True)

                        iSort += 1

                        'SysCode
                        sText = NZ(oArtdata(0).Item("SysCode"), "")
                        iIndex = .Items.Add("SysCode", sText, True, Chr(iSort) & ": Weitere Daten", "SysCode der Art", True)

                        'wwSysCode
                        sText = NZ(oArtdata(0).Item("wwSysCode"), "")
                        iIndex = .Items.Add("SysCode (weltweit)", sText, True, Chr(iSort) & ": Weitere Daten", "SysCode (weltweit) der Art", True)

                        'Euring
                        sText = NZ(oArtdata(0).Item("Euring"), "")
                        iIndex = .Items.Add("Euring", sText, True, Chr(iSort) & ": Weitere Daten", "Euring-Code der Art", True)

                        'Code_EU
                        sText = NZ(oArtdata(0).Item("Code_EU"), "")
                        iIndex = .Items.Add("Code-EU", sText, True, Chr(iSort) & ": Weitere Daten", "Code-EU der Art", True)

                        'ID_Art und ID_Parent
                        iSort += 1

                        iIndex = .Items.Add("ID_Art", ID_Art, True, Chr(iSort) & ": ID-Werte", "ID_Art der Art", True)

                        sText = NZ(oArtdata(0).Item("ID_Parent"), "")
                        iIndex = .Items.Add("ID_Parent", sText, True, Chr(iSort) & ": ID-Werte", "ID_Parent der Art", True)

                        'System-Code
                        sText = NZ(oArtdata(0).Item("SystemCode"), "")
                        iIndex = .Items.Add("System-Code", sText, True, Chr(iSort) & ": ID-Werte", "System-Code der Art", True)

                        'Optionen setzen
                        .AutoSizeProperties = False
                        .ShowCustomProperties = True

                        .Refresh()

                    End With
                End If
            End If
            .ResumeLayout(True)
        End With
    End Sub

#End Region

#Region "TreeView: Aufbau"

    ''' <summary>
    ''' Rebuilds the tree from scratch for the combo category. Only the top level is created; deeper
    ''' levels are loaded on expand. Each node gets a dummy child so the plus sign is shown before
    ''' its real children exist.
    ''' </summary>
    Private Sub InitTree()
        Dim oNode As TreeNode
        Dim oData As clsArtNodeData = Nothing
        Dim oChild As clsArtNodeData

        Dim ChildNodes As List(Of clsArtNodeData)

        Dim iKat As Integer = 0
        Dim iGruppe As Integer = 0
        Dim oListGruppen As List(Of Integer)

        'Wait Cursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        iKat = CInt(cboKategorie.Value)

        With trvArten
            'Prepare TreeView
            .Nodes.Clear()

            .ShowLines = True
            .ShowRootLines = True
            .ShowPlusMinus = True
            .LabelEdit = False
            .AllowDrop = True

            ' Node images are looked up by ImageKey from this list, so the image list must be
            ' assigned before nodes are styled below.
            .ImageList = Application.NetObjects.Functions.GetArtenNodeImageList(Application)

            'remove selectednode
            .SelectedNode = Nothing

            .Sort()
        End With

        'Startnode bestimmen
        If oData Is Nothing Then
            ' A root system code becomes the tree root only if exactly one row matches it. The
            ' tree then starts at that species and lists its direct children. Zero or several
            ' matches fall through to the group or category root.
            If _Root_SystemCode.Trim <> "" Then
                'Wenn Root_SystemCode gesetzt ist,...
                Dim drows() As DataRow = Arten.Select("SystemCode LIKE '" & _Root_SystemCode & "'")
                If drows.Length = 1 Then
                    oData = New clsArtNodeData
                    With oData
                        .Table = clsTables.eTables.Tabelle_Arten
                        .ID_Art = CInt(NZ(drows(0)("ID_Art"), 0))
                        .ID_ArtenTyp = CInt(NZ(drows(0)("ID_ArtenTyp"), 0))
                        .ID_TaxaStatus = CInt(NZ(drows(0)("ID_TaxaStatus"), 0))
                    End With
                End If
            End If
        End If

        'Wenn keine definiert wurde, den ersten verwenden
        If oData Is Nothing Then
            oListGruppen = ID_Gruppen
            ' Zero groups and several groups both lead to a category root, which lists groups as
            ' top nodes. Exactly one group skips that level so the tree opens with the group's
            ' top-level species.
            If oListGruppen.Count > 1 Or oListGruppen.Count = 0 Then
                'Kategorie Root anzeigen 
                oData = New clsArtNodeData
                With oData
                    .Table = clsTables.eTables.CategoryNode
                    .ID_Kategorie = iKat
                    .ID_Art = 0 'Kennzeichnet das es ein ArtenCategoryRootNode ist. 
                End With
            Else
                iGruppe = oListGruppen.Item(0)
            End If
        End If

        If oData Is Nothing Then
            'Gruppe anzeigen 
            oData = New clsArtNodeData
            With oData
                .Table = clsTables.eTables.GruppenNode
                .ID_Kategorie = iKat
                .ID_Gruppe = iGruppe
                .ID_Art = 0 'ist keine Art!!
            End With
        End If

        ' The chosen root itself is never added as a node. Its children become the top-level nodes
        ' of the tree.
        ChildNodes = GetArtenChildNodes(oData)

        For Each oChild In ChildNodes
            oNode = New TreeNode(GetNodeText(oChild))
            oNode.Tag = oChild
            ' The node Name is the lookup key for Nodes.Find in GotoArt. It relies on Path
            ' producing the same dotted code form that GotoArt searches for.
            oNode.Name = oChild.Path

            Me.trvArten.Nodes.Add(oNode)

            With oNode
                'Temporären Node unterhalb des ausgewählten einfügen
                .Nodes.Add(oChild.Path & "_EMPTY", "")

                Dim Style As udtNodeStyle = Application.NetObjects.Functions.GetArtenNodeStyle(oChild.ID_Art, oChild.ID_ArtenTyp, oChild.ID_TaxaStatus)
                .ImageKey = Style.ImageKey
                .SelectedImageKey = Style.ImageKey
                .ForeColor = Style.FontColor
                .NodeFont = New Font(trvArten.Font, Style.FontStyle)
            End With
        Next

        RefreshArtDetailsEx()
        ' Records which category the tree was built for. DisplayType and the Shown handler use it
        ' to skip rebuilding an unchanged tree.
        _ID_Kategorie_Tree = CInt(cboKategorie.Value)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the next level below the given node, based on its Table kind. Keine lists categories
    ''' (code "k.0.0"), CategoryNode lists that category's groups ("k.g.0"), GruppenNode lists the
    ''' group's species without a parent, and Tabelle_Arten lists species whose ID_Parent is the
    ''' node's ID_Art. Any other kind returns an empty list.
    ''' </summary>
    Public Function GetArtenChildNodes(oData As clsArtNodeData) As List(Of clsArtNodeData)
        Dim oChild As clsArtNodeData = Nothing
        Dim Args As DataRow()
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Dim oList As New List(Of clsArtNodeData)

        With oData
            Select Case .Table
                Case clsTables.eTables.Keine
                    'Kategorien anzeigen
                    dv = New DataView(Arten)
                    ' Distinct category IDs in the filtered data. A category with no surviving
                    ' rows gets no node, and 0 or NULL is skipped.
                    dt = dv.ToTable(True, "ID_Kategorie")

                    For Each dr As DataRow In dt.Rows
                        If NZ(dr("ID_Kategorie"), 0) = 0 Then Continue For

                        oChild = New clsArtNodeData
                        With oChild
                            .Table = clsTables.eTables.CategoryNode
                            .ID_Kategorie = NZ(dr("ID_Kategorie"), 0)

                            .Art_Deutsch = GetEnumDescription(CType(.ID_Kategorie, eKategorie))
                            .Art_Wissenschaftlich = GetEnumDescription(CType(.ID_Kategorie, eKategorie))
                            .Art_Subgenus = ""
                            .Autor = ""
                            ' Synthetic code for a category node. For example, category 3 gets
                            ' "3.0.0", which matches GetSystemCode("3") in GotoArt.
                            .SystemCode = .ID_Kategorie & ".0.0"
                            .ArtenTyp = "Kategorie"
                            .ID_Art = 0
                            .ID_ArtenTyp = 0
                        End With
                        oList.Add(oChild)
                    Next

                Case clsTables.eTables.CategoryNode
                    'alle Gruppen anzeigen
                    dv = New DataView(Arten, "ID_Kategorie=" & oData.ID_Kategorie, "ID_Gruppe", DataViewRowState.CurrentRows)
                    dt = dv.ToTable(True, "ID_Gruppe", "Gruppe", "Gruppe_wiss")

                    For Each dr As DataRow In dt.Rows
                        If NZ(dr("ID_Gruppe"), 0) = 0 Then Continue For

                        oChild = New clsArtNodeData
                        With oChild
                            .Table = clsTables.eTables.GruppenNode
                            .ID_Kategorie = oData.ID_Kategorie
                            .ID_Gruppe = NZ(dr("ID_Gruppe"), 0)

                            .Art_Deutsch = NZ(dr("Gruppe"), "")
                            .Art_Wissenschaftlich = NZ(dr("Gruppe_wiss"), "")
                            .Art_Subgenus = ""
                            .Autor = ""
                            ' For example, category 3 and group 17 give "3.17.0", the same form
                            ' GetSystemCode produces for "3.17".
                            .SystemCode = .ID_Kategorie & "." & .ID_Gruppe & ".0"
                            .ArtenTyp = "Artengruppe"
                            .ID_Art = 0
                            .ID_ArtenTyp = 0
                        End With
                        oList.Add(oChild)
                    Next

                Case clsTables.eTables.GruppenNode
                    'Arten ohne übergeordnete Art der Gruppe
                    Args = Arten.Select("ID_Gruppe=" & oData.ID_Gruppe & " AND (ID_Parent=0 OR ID_Parent IS NULL)")

                    For Each dr As DataRow In Args
                        oChild = New clsArtNodeData
                        With oChild
                            .Table = clsTables.eTables.Tabelle_Arten
                            .ID_Kategorie = NZ(dr("ID_Kategorie"), 0)
                            .ID_Gruppe = NZ(dr("ID_Gruppe"), 0)
                            .ID_Art = NZ(dr("ID_Art"), 0)

                            .Art_Deutsch = NZ(dr("Art_Deutsch"), "")
                            .Art_Wissenschaftlich = NZ(dr("Art_wissenschaftlich"), "")
                            .Art_Subgenus = NZ(dr("Art_Subgenus"), "")
                            .Autor = NZ(dr("Autor"), "")
                            .SystemCode = NZ(dr("SystemCode"), "")
                            .ArtenTyp = NZ(dr("ArtenTyp"), "")
                            .ID_ArtenTyp = NZ(dr("ID_ArtenTyp"), 0)
                            .ID_TaxaStatus = NZ(dr("ID_TaxaStatus"), 0)
                            .ID_Parent = NZ(dr("ID_Parent"), 0)
                        End With
                        oList.Add(oChild)
                    Next
                Case clsTables.eTables.Tabelle_Arten
                    'Untergeordnete Arten
                    Args = Arten.Select("ID_Parent=" & oData.ID_Art)

                    For Each dr As DataRow In Args
                        oChild = New clsArtNodeData
                        With oChild
                            .Table = clsTables.eTables.Tabelle_Arten
                            .ID_Kategorie = NZ(dr("ID_Kategorie"), 0)
                            .ID_Gruppe = NZ(dr("ID_Gruppe"), 0)
                            .ID_Art = NZ(dr("ID_Art"), 0)

                            .Art_Deutsch = NZ(dr("Art_Deutsch"), "")
                            .Art_Wissenschaftlich = NZ(dr("Art_wissenschaftlich"), "")
                            .Art_Subgenus = NZ(dr("Art_Subgenus"), "")
                            .Autor = NZ(dr("Autor"), "")
                            .SystemCode = NZ(dr("SystemCode"), "")
                            .ArtenTyp = NZ(dr("ArtenTyp"), "")
                            .ID_ArtenTyp = NZ(dr("ID_ArtenTyp"), 0)
                            .ID_TaxaStatus = NZ(dr("ID_TaxaStatus"), 0)
                            .ID_Parent = NZ(dr("ID_Parent"), 0)
                        End With
                        oList.Add(oChild)
                    Next
            End Select
        End With

        dv?.Dispose() : dv = Nothing
        dt?.Dispose() : dt = Nothing

        Return oList
    End Function

    ''' <summary>
    ''' Picks the label from the display mode in the options. Unknown modes fall back to scientific
    ''' name with author. For category and group nodes the Subgenus fields are empty.
    ''' </summary>
    Private Function GetNodeText(oData As clsArtNodeData) As String
        If oData Is Nothing Then Return ""

        Select Case Application.Optionen.Options.ArtDisplayModus
            Case eArtDisplayModus.ArtDeutsch
                Return oData.Art_Deutsch
            Case eArtDisplayModus.ArtWissenschaftlich
                Return oData.Art_Wissenschaftlich
            Case eArtDisplayModus.ArtWissenschaftlichUndAutor
                Return oData.Art_Wissenschaftlich_Autor
            Case eArtDisplayModus.ArtSubgenus
                Return oData.Art_Subgenus
            Case eArtDisplayModus.ArtSubgenusUndAutor
                Return oData.Art_Subgenus_Autor
            Case Else
                Return oData.Art_Wissenschaftlich_Autor
        End Select
    End Function

    ''' <summary>
    ''' Called from BeforeExpand on every expansion, not only the first. The node's children,
    ''' including the placeholder, are discarded and rebuilt from Arten, so re-expanding a node
    ''' collapses any previously expanded descendants.
    ''' </summary>
    Private Sub UpdateNodeChilds(oNode As TreeNode)
        If oNode Is Nothing Then Exit Sub
        If TypeOf oNode.Tag IsNot clsArtNodeData Then Exit Sub

        Dim oNodeTemp As TreeNode

        'Wait Cursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        With trvArten
            ' BeginUpdate and EndUpdate keep the tree from repainting for each added child.
            .BeginUpdate()
            'Knoten des ausgewählten löschen
            oNode.Nodes.Clear()

            'Child-Knoten zum ausgewählten hinzufügen
            Dim oData As clsArtNodeData = Nothing
            Dim Arten As List(Of clsArtNodeData) = GetArtenChildNodes(CType(oNode.Tag, clsArtNodeData))
            For Each oData In Arten

                oNodeTemp = New TreeNode(GetNodeText(oData))
                oNodeTemp.Tag = oData
                oNodeTemp.Name = oData.Path

                oNode.Nodes.Add(oNodeTemp)

                With oNodeTemp
                    'Temporären Node unterhalb des ausgewählten einfügen
                    .Nodes.Add(oData.Path & "_EMPTY", "")

                    'Style des aktuellen Knoten holen
                    Dim Style As udtNodeStyle = Application.NetObjects.Functions.GetArtenNodeStyle(oData.ID_Art, oData.ID_ArtenTyp, oData.ID_TaxaStatus)
                    .ImageKey = Style.ImageKey
                    .SelectedImageKey = Style.ImageKey
                    .ForeColor = Style.FontColor
                    .NodeFont = New Font(trvArten.Font, Style.FontStyle)
                End With

            Next

            .EndUpdate()
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region


#Region "Context Menüs und Funktionen"
    ''' <summary>  
    ''' Contextmenü anzeigen
    ''' </summary>  
    Private Sub ContextMenu_Init()
        ' Builds the grid's context menu with its single "show in tree" entry, whose key is the
        ' command number as text. Menu_Clicked expects that number back from the item's Tag.
        Dim clsC As New clsControls
        _ContextMenuList = New ContextMenuStrip
        With _ContextMenuList
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With clsC
            .AddToolStripMenuItem(_ContextMenuList, cCMenu_List_ShowInTree.ToString, "In Baumansicht anzeigen", cCMenu_List_ShowInTree, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Twitter_16_16), "Zeigt die jeweilige Art in der Baumansicht an", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With

        lstArten.ContextMenuStrip = _ContextMenuList
    End Sub

    ''' <summary>
    ''' MenueEvent im Gridcontextmenu.
    ''' </summary>
    ''' <param name="sender">Buttons</param>
    ''' <param name="e">e</param>
    ''' <remarks>
    ''' Übergabe des Menüitems über die Eigenschaft Tag des Toolstripitems
    ''' </remarks>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        ' Dispatches on the menu item's Tag. A sender that is not a ToolStripMenuItem, or a
        ' non-numeric Tag, is ignored.
        Dim o As Object = Nothing
        Dim i As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim sTemp As String
        Dim sTemp1 As String
        Dim iTemp As Integer

        If Not i Is Nothing Then o = i.Tag

        'Der zu startende Step ist nun in o
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(o) Then Exit Sub

        Select Case CInt(o)
            Case cCMenu_List_ShowInTree
                'Aktuell selektierten Datensatz im Baum anzeigen. 
                If lstArten.Table.SelectedRecords.Count <> 1 Then Exit Sub
                sTemp = NZ(lstArten.Table.SelectedRecords(0).Record.Item(lstArten.Column_DataBaseFieldName("SystemCode")), "")
                If sTemp.Trim = "" Then Exit Sub

                sTemp1 = sTemp
                sTemp = NZ(lstArten.Table.SelectedRecords(0).Record.Item(lstArten.Column_DataBaseFieldName("ID_Art")), "")
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp) Then Exit Sub
                iTemp = CInt(sTemp)

                ' Switching to the tree first may rebuild it through InitTree when the category
                ' changed. GotoArt then expands down to the species and selects it.
                Me.DisplayType = eDisplayType.Tree
                GotoArt(sTemp1, iTemp)
        End Select
    End Sub
#End Region

#Region "ToolstripItems Listenmodus"

    ''' <summary>
    ''' Reapplied on every RefreshList, so changed view settings and the MultiSelect flag take
    ''' effect on the next reload.
    ''' </summary>
    Private Sub SetGridOptions()
        With lstArten
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            'Spaltenauswahl zeigen
            .InternContextmenuOnHeaders_ShowColumnSelector = True

            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True

            'Filterleiste initialisieren
            .IsShowFilterBar = False

            .MultiSelect = Me.MultiSelect

            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            .IsReadOnly = True
            'Zeilenhöhe nicht editierbar. 
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True

            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            'Sorgt dafür das ein Spaltenkopf sortierbar ist. 
            .TableOptions.AllowSortColumns = True

        End With
    End Sub

#End Region

#Region "Datenmanagement: Laden und Speicherung"

    ''' <summary>
    ''' The data source is swapped only when the base filter, the category, the dataset cache state
    ''' or the binding itself changed. Otherwise only the user filter is reapplied. For example,
    ''' typing in the search box reuses the existing table and just changes _Binding.Filter.
    ''' </summary>
    Private Sub RefreshList()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        'Liste mit Arten aufbauen. 
        If _LastFilter <> Filter_Basis() Or _LastKategorie <> CInt(cboKategorie.Value) Or Not Application.NetObjects.ComboBoxDatasets.InCache(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(CInt(cboKategorie.Value), eKategorie))) Or _Binding Is Nothing Then
            'Datenquelle neu laden
            If _Binding Is Nothing Then _Binding = New System.Windows.Forms.BindingSource
            _Binding.DataSource = Arten
            _LastFilter = Filter_Basis()
            _LastKategorie = CInt(cboKategorie.Value)
        End If

        ' The search and type conditions work on the BindingSource filter, on top of the base
        ' filter already applied when Arten was built.
        _Binding.Filter = Filter_User()

        'Listenoptionen setzen
        SetGridOptions()

        With lstArten
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName

            .BeginUpdate()
            .SetDataSource(_Binding, False)

            ' The icon image list is attached to whatever column is leftmost after binding.
            ' QueryCellStyleInfo then sets each row's image index.
            _KategorieIconsField = FirstVisibleField
            If lstArten.TableDescriptor.Columns.Contains(_KategorieIconsField) Then
                lstArten.TableDescriptor.Columns(_KategorieIconsField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
            End If
            .EndUpdate(True)

            .Refresh()

            ' The first record is preselected after each reload, so OK in list mode returns a row
            ' even without an explicit click, provided any rows match.
            .Table.SelectedRecords.Clear()
            If .Table.Records.Count > 0 Then .Table.SelectedRecords.Add(.Table.Records(0))
        End With

        _ID_Kategorie_List = CInt(cboKategorie.Value)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>  
    ''' Spalte wieder entfernen. 
    ''' </summary>  
    Public Function RemoveColumn(ColumnName As String) As Boolean
        ' Reads the saved column list (pipe-separated, default built from StdFields), drops every
        ' entry equal to ColumnName ignoring case and surrounding blanks, and stores the rest.
        ' Nothing is written and no reload happens when the column is not in the list. The
        ' function always returns True.
        Dim sColumns As String
        Dim sColumnsArr() As String
        Dim foundColumn As Boolean = False
        Dim sbCols As New System.Text.StringBuilder
        Dim v As Object

        'Zuerst die StandardColumns sichern, wenn sie nicht angepasst wurden, also keine Colum in der Registry
        'existiert.
        For Each v In StdFields
            If sbCols.ToString = "" Then
                sbCols.Append(v.ToString.Trim)
            Else
                sbCols.Append("|" & v.ToString.Trim)
            End If
        Next

        sColumns = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbCols.ToString)
        sbCols.Clear()
        ' For example, removing "autor" from "Art_Deutsch|Art_Wissenschaftlich|Autor" saves
        ' "Art_Deutsch|Art_Wissenschaftlich". Empty entries are dropped along the way.
        sColumnsArr = sColumns.Split(New Char() {"|"c})

        For Each s As String In sColumnsArr
            If s.Trim = "" Then Continue For
            If s.Trim.ToLower = ColumnName.Trim.ToLower Then
                foundColumn = True
                'die Spalte wird nicht mit übernommen. 
                Continue For
            End If
            If sbCols.ToString = "" Then
                sbCols.Append(s.ToString.Trim)
            Else
                sbCols.Append("|" & s.ToString.Trim)
            End If
        Next

        'Wenn die Column gefunden wurde, dann löschen, sonst nicht. 
        If foundColumn Then
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbCols.ToString)
            RefreshList()
        End If

        Return True
    End Function

#End Region

#Region "Datenmanagement: Formular zum auswählen der Spalten (ColumSelector)"

    ''' <summary>
    ''' Fills the reusable selector with every field from AllFields under one type. A field is
    ''' checked when it appears in the saved column list, or in the standard fields when nothing is
    ''' saved. The selector is shown modally; applying it is handled in
    ''' _ColSelection_ApplyButtonClick.
    ''' </summary>
    Public Sub ShowColumnSelector()
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = Application
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' The selector is reused between calls, so old types and columns are cleared before the
        ' current state is added.
        _ColSelection.ClearTypes()

        Dim sbCols As New StringBuilder
        Dim sCols As String
        Dim v As Object
        Dim sColumns() As String
        Dim bChecked As Boolean
        'Zuerst die StandardColumns sichern, wenn sie nicht angepasst wurden, also keine Colum in der Registry
        'existiert.
        For Each v In StdFields
            If sbCols.ToString = "" Then
                sbCols.Append(v.ToString.Trim)
            Else
                sbCols.Append("|" & v.ToString.Trim)
            End If
        Next

        'Registry
        sCols = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbCols.ToString)
        sColumns = sCols.Split(New Char() {"|"c})

        With _ColSelection

            .AddType("Beobachtungen")

            For Each s As String In AllFields
                If s.Trim = "" Then Continue For
                bChecked = False
                For Each sTemp As String In sColumns
                    If sTemp.ToLower.Trim = s.ToLower.Trim Then
                        bChecked = True
                        Exit For
                    End If
                Next
                .AddTypeColumn("Beobachtungen", GetFieldCaption(s), s, bChecked)
            Next

        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = "Beobachtungen"
        End With

        Me.Cursor = Cursors.Default
        _ColSelection.ShowDialog()
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Form Events Basis: Form-Events"

    ''' <summary>
    ''' Pads a dotted prefix to the three-part form used by category and group nodes. "3" becomes
    ''' "3.0.0", "3.17" becomes "3.17.0", and codes with two or more dots are returned unchanged.
    ''' </summary>
    Private Function GetSystemCode(sTemp As String) As String
        If sTemp.IndexOf(".") = -1 Then
            'SystemCode
            Return sTemp & ".0.0"
        Else
            If sTemp.IndexOf(".") = sTemp.LastIndexOf(".") Then
                '0.0
                Return sTemp & ".0"
            Else
                '0.0.0
                Return sTemp
            End If
        End If

    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The selection is taken from the view currently shown. Then the combo category is saved
        ' so the next dialog opens on it when Kategorie_Init is not set.
        Select Case DisplayType
            Case eDisplayType.List
                Me.SetSelectedItemsFromList()
            Case eDisplayType.Tree
                Me.SetSelectedItemsFromTreeView()
        End Select

        If Application IsNot Nothing Then
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Kategorie", cboKategorie.Value.ToString)
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The category combo is filled only when it has fewer than 7 items, the number added here, so
    ''' a second Shown does not duplicate entries. The value is then aligned with Kategorie_Init,
    ''' and the lock state is reapplied.
    ''' </summary>
    Private Sub FillCombos()
        With cboArtenTyp
            .Clear()
            .SetDataSource(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Tabelle_ArtenTyp, True), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Tabelle_ArtenTyp), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Tabelle_ArtenTyp))
            ' 0 means all species types combined, which Filter_User ignores.
            .Value = CStr(0)
        End With

        With cboKategorie
            If .CountItems < 7 Then
                .Clear()
                .AddItem(eKategorie.Arten, GetEnumDescription(eKategorie.Arten))
                .AddItem(eKategorie.Populationen, GetEnumDescription(eKategorie.Populationen))
                .AddItem(eKategorie.Vorkommen, GetEnumDescription(eKategorie.Vorkommen))
                .AddItem(eKategorie.Monitoringaufgaben, GetEnumDescription(eKategorie.Monitoringaufgaben))
                .AddItem(eKategorie.Akteure, GetEnumDescription(eKategorie.Akteure))
                .AddItem(eKategorie.Beobachter, GetEnumDescription(eKategorie.Beobachter))
                .AddItem(eKategorie.Beobachtungen, GetEnumDescription(eKategorie.Beobachtungen))
            End If
            If .Value.ToString <> Kategorie_Init.ToString Then .Value = CInt(Kategorie_Init)
        End With
        cboKategorie.Enabled = Not Kategorie_Locked

    End Sub

    ''' <summary>
    ''' Runs the setup with _IsFormLoaded False. Combo changes during FillCombos and the splitter
    ''' restore therefore do not start the search timer or write the splitter position back.
    ''' </summary>
    Private Sub frmSearchArt_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        _IsFormLoaded = False

        picWait.Visible = True

        SplitterTree.SplitterDistance = CInt(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 400))

        FillCombos()

        'Props
        RefreshDesign()

        ' An explicit caller category is forced onto the combo again after FillCombos.
        If _Kategorie_Init > 0 Then
            cboKategorie.Value = CInt(_Kategorie_Init).ToString
        End If

        ' cboKategorie_ValueChanged does not check _IsFormLoaded, so a combo change during setup
        ' may already have loaded the view. The _ID_Kategorie_* comparison then avoids loading it
        ' a second time.
        Select Case Me.DisplayType
            Case eDisplayType.List
                'wenn keine geladen, dann neu laden.
                If CInt(cboKategorie.Value) <> _ID_Kategorie_List Then RefreshList()
                txtSuchwert.Focus()

            Case eDisplayType.Tree
                'wenn geladen und keine Kategorieänderung
                If CInt(cboKategorie.Value) <> _ID_Kategorie_Tree Then InitTree()
        End Select

        _IsFormLoaded = True

        picWait.Visible = False
    End Sub

    ''' <summary>
    ''' The timer is stopped before reloading, so one pause in typing leads to exactly one
    ''' RefreshList.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Stop()
            .Enabled = False
        End With
        RefreshList()
    End Sub

    Private Sub cmdShowList_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowList.Click
        DisplayType = eDisplayType.List
    End Sub

    Private Sub cmdShowTree_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowTree.Click
        DisplayType = eDisplayType.Tree
    End Sub

#End Region

#Region "Form Events Basis: TreeView Suchfunktionen settings sichern"

    ''' <summary>
    ''' Loads the node's real children just before it opens, replacing the placeholder. This is also
    ''' what makes GotoArt's step-by-step Expand calls work.
    ''' </summary>
    Private Sub trvArten_BeforeExpand(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvArten.BeforeExpand
        If e.Node Is Nothing Then Exit Sub
        UpdateNodeChilds(e.Node)
        trvArten.Focus()
    End Sub

#End Region

#Region "Form Events Basis: Events für Datensuche, Properties"

    ''' <summary>
    ''' Takes the selected node's ID and system code. Category and group nodes return ID_Art 0 with
    ''' a shortened code. Up to two trailing ".0" parts are removed: "3.17.0" becomes "3.17" and
    ''' "3.0.0" becomes "3".
    ''' </summary>
    Private Sub SetSelectedItemsFromTreeView()
        'Suchknoten anhand der ID suchen. 
        Dim nFind As TreeNode = trvArten.SelectedNode
        Dim oData As clsArtNodeData

        'Prüfen ob Knoten selektiert ist. 
        If nFind Is Nothing Then Exit Sub
        If TypeOf nFind.Tag IsNot clsArtNodeData Then Exit Sub

        oData = TryCast(nFind.Tag, clsArtNodeData)

        Selected_ID_Arts.Clear()
        Selected_SystemCodes.Clear()

        Selected_ID_Arts.Add(oData.ID_Art)
        Dim sTemp As String = oData.SystemCode
        If sTemp.EndsWith(".0") Then sTemp = sTemp.Substring(0, sTemp.Length - 2)
        If sTemp.EndsWith(".0") Then sTemp = sTemp.Substring(0, sTemp.Length - 2)
        Selected_SystemCodes.Add(sTemp)
    End Sub
    ''' <summary>
    ''' The IDs and system codes are collected in two separate passes. Non-numeric IDs are skipped,
    ''' so both lists keep the grid's selection order, but they are only parallel when every
    ''' selected ID is numeric.
    ''' </summary>
    Private Sub SetSelectedItemsFromList()
        Selected_ID_Arts.Clear()
        Selected_SystemCodes.Clear()

        For Each s As String In lstArten.SelectedValuesList("ID_Art")
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s) Then Continue For
            Selected_ID_Arts.Add(CInt(s))
        Next

        For Each s As String In lstArten.SelectedValuesList("SystemCode")
            Selected_SystemCodes.Add(s)
        Next
    End Sub

    Private Sub lstArten_TableControlCellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles lstArten.TableControlCellDoubleClick
        'Doppelclick
        If e.Inner.MouseEventArgs.Button <> MouseButtons.Left Then Exit Sub
        ' Row indexes below 2 are ignored, so a double-click there does not select anything.
        Dim iRow As Integer = e.Inner.RowIndex - 2
        If iRow < 0 Then Exit Sub

        'ausgewählte Datensätze einlesen und als Ergebnis übergeben. 
        SetSelectedItemsFromList()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdShowDetails_Click(sender As Object, e As EventArgs)
        IsShowDetails = Not IsShowDetails
    End Sub

#End Region

#Region "Form Events Basis: Treeview bearbeiten"

    Private Sub trvArten_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles trvArten.AfterSelect
        RefreshArtDetailsEx()
    End Sub

#End Region

#Region "Form Events Basis: UI"

    Private Sub SplitterTree_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterTree.SplitterMoved
        ' Saved only after load, so restoring the distance in the Shown handler does not write it
        ' back.
        If Not _IsFormLoaded Then Exit Sub
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterTree.SplitterDistance)
    End Sub

    Private Sub lstArten_ShowColumnSelector() Handles lstArten.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub lstArten_RemoveColumn(ColumnName As String) Handles lstArten.RemoveColumn
        Me.RemoveColumn(ColumnName)
    End Sub

    ''' <summary>
    ''' Restores the cell's original text color and format after setting the category icon, then
    ''' marks the event handled. Only cells of the two table cell types checked below are processed.
    ''' </summary>
    Private Sub lstArten_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles lstArten.QueryCellStyleInfo
        'Fontfarbe aus Properties holen. 
        Dim oRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim fc As Color = e.Style.TextColor
        Dim sFormat As String = e.Style.Format
        Dim sField As String
        Dim sKey As String
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        If e.TableCellIdentity.TableCellType <> CType(26, GridTableCellType) And e.TableCellIdentity.TableCellType <> CType(25, GridTableCellType) Then
            'ohne weitere Bearbeitung!
            Exit Sub
        End If

        'Der Datensatz kann als Gridrecord zugeordnet werden. 
        'Die Feldwerte zu den Feldern können herausgezogen werden. 
        oRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
        If oRecord Is Nothing Then Exit Sub

        ' The user may have moved another column to the front since the last reload, so the icon
        ' image list follows the current leftmost column.
        If FirstVisibleField <> _KategorieIconsField Then
            lstArten.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        sField = e.TableCellIdentity.Column.Name
        Select Case sField
            Case FirstVisibleField
                sKey = NZ(CType(oRecord, Record).Item(lstArten.Column_DataBaseFieldName("ID_Kategorie")), 0)
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey) Then
                    ' Icon index is normally ID_Kategorie - 1; for example, category 4 uses index
                    ' 3. Vorkommen rows use index 7 when their ID_AddIn is "13" and index 2
                    ' otherwise.
                    Select Case CInt(sKey)
                        Case eKategorie.Vorkommen
                            sKey = NZ(CType(oRecord, Record).Item(lstArten.Column_DataBaseFieldName("ID_AddIn")), 0)
                            Select Case sKey.Trim
                                Case "13" : e.Style.ImageIndex = 7
                                Case Else : e.Style.ImageIndex = 2
                            End Select
                        Case Else
                            e.Style.ImageIndex = CInt(sKey) - 1
                    End Select
                End If

        End Select
        e.Style.TextColor = fc
        e.Style.WrapText = False
        e.Style.Format = sFormat
        e.Handled = True
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim list As List(Of String)
        Dim sbCols As New Text.StringBuilder

        ' The selector's list is joined with "|" and saved under "Columns". Entries are trimmed
        ' and blank ones skipped. RefreshList rebinds the grid, which reads the saved columns by
        ' its RegistryName.
        list = _ColSelection(False)

        For Each s As String In list
            If s.Trim = "" Then Continue For
            If sbCols.ToString = "" Then
                sbCols.Append(s.ToString.Trim)
            Else
                sbCols.Append("|" & s.ToString.Trim)
            End If
        Next

        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbCols.ToString)
        RefreshList()
    End Sub

#End Region

#Region "Form Events Basis: Contextmenu"

    Private Sub cmdShowColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdShowColumnSelector.Click
        ShowColumnSelector()
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuList.Opening
        ' The "show in tree" entry is enabled only when exactly one record is selected, because
        ' Menu_Clicked needs a single SystemCode and ID_Art.
        _ContextMenuList.Items(cCMenu_List_ShowInTree.ToString).Enabled = lstArten.Table.SelectedRecords.Count = 1
    End Sub
#End Region

#Region "Form Events Basis: Others"

    Private Sub cmdRefreshData_Click(sender As Object, e As EventArgs) Handles cmdRefreshData.Click
        ' Rebuilds both views no matter which one is visible, so the hidden view is current when
        ' the user switches.
        RefreshList()
        InitTree()
    End Sub

#End Region

#Region "Form Events Basis: Form-Closing -> Save all Settings... "

    Private Sub frmSearchArt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle)
    End Sub

#End Region

#Region "Form Events Basis: Suchwert geändert. (Daten müssen neu geladen werde)"

    Private Sub txtSuchwert_ValueChanged(Sender As Object) Handles txtSuchwert.ValueChanged, cboArtenTyp.ValueChanged
        ' Ignored during setup and inside ClearData. Afterwards each change restarts the debounce
        ' timer instead of filtering at once.
        If Not _IsFormLoaded Then Exit Sub
        ReStartTimer()
    End Sub

    Private Sub ReStartTimer()
        ' Each call stops and restarts the timer with a 500 ms interval, so RefreshList runs only
        ' once typing has paused for half a second.
        If _Timer Is Nothing Then _Timer = New Timer
        With _Timer
            .Stop()
            .Enabled = False
            .Interval = 100
            .Interval = 500
            .Enabled = True
            .Start()
        End With
    End Sub

#End Region

#Region "Form Events Basis: Kategorieänderung (zurücksetzen des externen Filters)"

    ''' <summary>
    ''' Reloads only the visible view, without checking _IsFormLoaded. The other view is rebuilt
    ''' later when DisplayType switches to it and sees a different category.
    ''' </summary>
    Private Sub cboKategorie_ValueChanged(Sender As Object) Handles cboKategorie.ValueChanged
        'Daten neu laden. 
        Select Case DisplayType
            Case eDisplayType.List
                RefreshList()
            Case eDisplayType.Tree
                InitTree()
        End Select
    End Sub

#End Region

#Region "Form Column resize"

    Private Sub cmdResizeColumns_Click(sender As Object, e As EventArgs) Handles cmdResizeColumns.Click
        ' Fits the column widths to their contents, capped at the maximum width from the view
        ' settings.
        lstArten.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
    End Sub

#End Region

End Class
