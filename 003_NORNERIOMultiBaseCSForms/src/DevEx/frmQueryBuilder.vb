' Hosts a dialog where the user builds a list of filter criteria, sees them in a grid and, if
' wanted, as generated SQL, and on OK gets the combined WHERE text from ResultQuery. Ribbon and
' grid-menu commands carry integer ids into MenueVerteilen. From there editor dialogs add or
' change criteria in FilterItems, and RefreshData then rebuilds the grid table, the SQL text and
' the button states. The operator, result mode, SQL visibility, splitter height and the criteria
' themselves are stored under cRegistryName. Callers set Application and FilterEntity before
' showing the form, and the Shown handler then reloads the saved criteria for that entity.
Imports DevExpress.Data
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields
Imports NORNERIO.MultiBaseCS.BaseClasses.clsQueryBuilderItem
Imports NORNERIO.MultiBaseCS.Forms.FilterBase
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports System.ComponentModel

Namespace DevEx

   Public Class frmQueryBuilder

      ''' <summary>
      ''' Registry section for every setting this form keeps (ShowSQL, Opperator, BatBaseResultMode,
      ''' SplitterSQL, LastConfigFolder and the window status). It is also the key under which the
      ''' criteria list is saved on OK and reloaded on Shown.
      ''' </summary>
      Private Const cRegistryName As String = "Forms.frmQueryBuilder"

      ' Filterdaten
      Private _App As clsApplication
      ''' <summary>
      ''' Only the FilterEntity setter assigns this field, and that setter also clears the criteria
      ''' and rebuilds the add-filter menu, so the three always change together.
      ''' </summary>
      Private _FilterEntity As eFilterEntity = 0

      ''' <summary>
      ''' Created on first use by the FilterItems property and reset to Nothing when a new
      ''' Application is assigned. Items are keyed by their GUID string, and GUID_Items gives the
      ''' iteration order used by GetQuery and GetDataTable.
      ''' </summary>
      Private _FilterItems As clsQueryBuilderItems = Nothing

      ''' <summary>
      ''' Per-filter-type cache of field definitions, filled on demand by the default property. It
      ''' is cleared when Application changes because each clsFilterFields is built with the
      ''' application object.
      ''' </summary>
      Private _FilterFields As Dictionary(Of eFilterType, clsFilterFields) = New Dictionary(Of eFilterType, clsFilterFields)

      ''' <summary>
      ''' Backing table for the grid. GetDataTable disposes and replaces it on every refresh, and
      ''' FormClosing disposes it.
      ''' </summary>
      Private _DataTable As DataTable = Nothing
      ''' <summary>
      ''' Binding source wrapping _DataTable. It is replaced and disposed on the same schedule as
      ''' the table.
      ''' </summary>
      Private _BindingSource As BindingSource = Nothing

      ''' <summary>
      ''' Multi-values editor kept alive between add and edit calls instead of being rebuilt each
      ''' time. It is created on first need and disposed only in the Disposed handler.
      ''' </summary>
      Private _frmEditQueryMultiValues As frmEditQueryMultiValues = Nothing

      ''' <summary>
      ''' Set at the end of InitControl so the one-time grid and window setup runs once. Until then
      ''' it also stops SplitterPositionChanged from saving positions.
      ''' </summary>
      Private _IsInit As Boolean = False

      ''' <summary>
      ''' Stored in the registry as its integer value, with 1 as the default, and shared by BatBase
      ''' and BirdBase. GetQuery appends an ID_FundTyp restriction for modes 2 to 4, and mode 4 also
      ''' changes how GetSubQuery matches records on the Wiederfund side.
      ''' </summary>
      Public Enum eBatBaseResultMode As Integer
         Alle_Beobachtungen = 1
         Nur_Beringungen = 2
         Nur_Wiederfunde = 3
         Nur_Gefilterte_Wiederfunde = 4
      End Enum


      ''' <summary>
      ''' Filled only by the OK button handler, so it stays empty when the dialog is cancelled.
      ''' </summary>
      Private _ResultQuery As String = ""

      ' Ribbon- und Menuesteuerung
      Private _Ribbon As clsRibbon = Nothing
      ''' <summary>
      ''' Drop button whose menu lists the filter types or multi-value fields of the current entity.
      ''' CreateContextMenu clears and refills it on each FilterEntity change.
      ''' </summary>
      Private _DropAddFilter As BarSubItem = Nothing
      ''' <summary>
      ''' Declared WithEvents so its Popup handler can set the check marks from the stored result
      ''' mode each time the menu opens.
      ''' </summary>
      Private WithEvents _DropErgebnismodus As BarSubItem = Nothing

      ''' <summary>
      ''' Builds the grid context menu. Entries are later looked up by id when the menu opens, to
      ''' set their visibility and enabled state.
      ''' </summary>
      Private ReadOnly _MenuHelferItems As New clsContextMenu
      Private _ContextMenu_Items As DXPopupMenu = Nothing


#Region "Konstanten"
      ''' <summary>
      ''' The three line counts are multiplied by Me.Font.Height. With a 13-pixel font this gives a
      ''' 52-pixel minimum SQL panel, a 78-pixel minimum list panel and a default SQL height of 143.
      ''' </summary>
      Private Const cZeilenSQLMindest As Integer = 4
      Private Const cZeilenListeMindest As Integer = 6
      Private Const cZeilenSQLVorgabe As Integer = 11
      ''' <summary>
      ''' True only while UebernehmeSQLHoehe moves the splitter, so the position-changed handler
      ''' does not write these programmatic positions back to the registry.
      ''' </summary>
      Private _StelltHoeheEin As Boolean = False

      Private Const cRibbon_Group_EditFilter As Integer = 1000
      Private Const cRibbon_Group_Ausgabe As Integer = 1001
      Private Const cRibbon_Group_FilterSpeichern As Integer = 1002

      ''' <summary>
      ''' Ribbon command ids; MenueVerteilen dispatches on them, and RefreshButtons uses them to
      ''' find buttons again.
      ''' </summary>
      Private Const cCMenu_AddFilter As Integer = 1100
      Private Const cCMenu_Logic As Integer = 1101
      Private Const cCMenu_ClearFilter As Integer = 1102
      Private Const cCMenu_Ergebnismodus As Integer = 1103
      Private Const cCMenu_SQLSyntax As Integer = 1104
      Private Const cCMenu_FilterSpeichern As Integer = 1105
      Private Const cCMenu_FilterLaden As Integer = 1106
      ''' <summary>
      ''' Base for add-filter entries: each entry id is this value plus the integer value of its
      ''' filter type. MenueVerteilen maps ids strictly between 2000 and 2100 back by subtracting
      ''' the base. For example, a type with value 5 gets id 2005, which becomes FilterItems_Add(,
      ''' 5).
      ''' </summary>
      Private Const cCMenu_FilterTyp_Basis As Integer = 2000

      ''' <summary>
      ''' The Edit and Delete ids name both the ribbon buttons and the grid context-menu entries, so
      ''' one Case in MenueVerteilen serves both sources. The other item ids appear only in the grid
      ''' menu.
      ''' </summary>
      Private Const cContextMenu_Item_Edit As Integer = 100001
      Private Const cContextMenu_Item_Delete As Integer = 100002
      Private Const cContextMenu_Item_All As Integer = 100003
      Private Const cContextMenu_Item_Beringung As Integer = 100004
      Private Const cContextMenu_Item_Wiederfunde As Integer = 100005
      Private Const cContextMenu_Item_Separator As Integer = 100006

      ''' <summary>
      ''' Handled in MenueVerteilen together with the ribbon save and load ids, so they lead to the
      ''' same export and import routines.
      ''' </summary>
      Private Const cContextMenu_Menu_ExportData As Integer = 200006
      Private Const cContextMenu_Menu_ImportData As Integer = 200005

      ''' <summary>
      ''' Ids of the Ergebnismodus drop entries. Each one writes the matching BatBaseResultMode
      ''' value and refreshes the data.
      ''' </summary>
      Private Const cContextMenu_Menu_BatBaseResultMode_Alle_Beobachtungen As Integer = 300001
      Private Const cContextMenu_Menu_BatBaseResultMode_Nur_Beringungen As Integer = 300002
      Private Const cContextMenu_Menu_BatBaseResultMode_Nur_Wiederfunde As Integer = 300003
      Private Const cContextMenu_Menu_BatBaseResultMode_Nur_Gefilterte_Wiederfunde As Integer = 300004
#End Region ' Konstanten


#Region "Konstruktoren und Destruktoren"

      ''' <summary>
      ''' Standardkonstruktor
      ''' </summary>
      ''' <remarks></remarks>
      Public Sub New()
         ' The ribbon is built here, before any application object exists, so
         ' Create_ModulRibbonButtons must not touch _App. Setup that needs _App happens in
         ' InitControl, through the Application setter.
         MyBase.New()

         'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
         InitializeComponent()

         ' Ribbon erzeugen
         _Ribbon = New clsRibbon(RibbonControl)

         ' Ribbon-Buttons erzeugen
         Create_ModulRibbonButtons()

      End Sub


      Protected Overrides Sub OnLoad(e As EventArgs)
         ' Applied before the base OnLoad raises the Load event.
         clsLayoutZeilen.ApplyGruppenkopfAlle(Me, Me.Font)

         ' Standard
         MyBase.OnLoad(e)

         ' Vorgabewert für Schaltfläche Abbrechen setzen
         Me.CancelButton = FormFooter.CancelButton

         ' Clamps the current splitter position again now that the form has its loaded size and
         ' font, so the font-based panel minimums hold from the start.
         UebernehmeSQLHoehe(SplitterMain.SplitterPosition)

      End Sub


      Protected Overrides Sub OnResize(e As EventArgs)
         ' Standard
         MyBase.OnResize(e)

         ' Bereitstellung beim Laden prüfen
         If SplitterMain IsNot Nothing Then
            ' Runs only once the window handle exists, so resizes during construction skip it.
            ' Later resizes keep the list panel at least cZeilenListeMindest lines high.
            If Me.IsHandleCreated Then UebernehmeSQLHoehe(SplitterMain.SplitterPosition)
         End If

      End Sub


#End Region ' Konstruktor und Destruktoren


#Region "Eigenschaften"

      ''' <summary>
      ''' Default property, which is how Me(eFilterType...) in CreateContextMenu reaches it. An
      ''' unknown type gets a new, empty clsFilterFields that is cached, so the result is never
      ''' Nothing.
      ''' </summary>
      Default Friend ReadOnly Property FilterFields(FilterType As eFilterType) As clsFilterFields
         Get
            If Not _FilterFields.ContainsKey(FilterType) Then
               Dim oNew As New clsFilterFields(_App)
               oNew.FilterType = FilterType
               _FilterFields.Add(FilterType, oNew)
            End If
            Return _FilterFields.Item(FilterType)
         End Get
      End Property


      ''' <summary>
      ''' Delegates to the per-type cache. The result can be Nothing when the name is not defined
      ''' for that type, which GetFilterItemsText checks.
      ''' </summary>
      Private ReadOnly Property FilterField(FilterType As eFilterType, FieldName As String) As clsFilterField
         Get
            Return FilterFields(FilterType).FilterField(FieldName)
         End Get
      End Property


      ''' <summary>
      ''' Liefert die Collection der Items
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Private ReadOnly Property FilterItems As clsQueryBuilderItems
         Get
            ' Lazy creation makes the property safe to call before anything has been added, and
            ' again after the Application setter set the field to Nothing.
            If _FilterItems Is Nothing Then _FilterItems = New clsQueryBuilderItems
            Return _FilterItems
         End Get
      End Property


      Public Property Application As clsApplication
         Get
            Return _App
         End Get
         Set(value As clsApplication)
            ' Passing Nothing is ignored and the previous application is kept. A real value drops
            ' the criteria and field caches, runs the one-time InitControl, and then refreshes the
            ' grid.
            If value Is Nothing Then Return

            _App = value

            _FilterItems = Nothing
            _FilterFields.Clear()

            InitControl()

            RefreshData()
         End Set
      End Property

      Public Property FilterEntity As eFilterEntity
         Get
            ' The setter only clears criteria and rebuilds menus and buttons; it does not refresh
            ' the grid. The grid is refreshed by the Shown handler or by the next command.
            Return _FilterEntity
         End Get
         Set(value As eFilterEntity)
            ' Feld setzen
            _FilterEntity = value

            ' Item-Collection zurücksetzen
            FilterItems.Clear()

            ' Menüeinträge erzeugen
            CreateContextMenu()

            ' Ribbonschaltflächen setzen
            RefreshButtons()
         End Set
      End Property


      Public ReadOnly Property ResultQuery As String
         Get
            ' Meaningful only after ShowDialog returned OK, because only the OK handler assigns
            ' it.
            Return _ResultQuery
         End Get
      End Property


      '''<summary>
      ''' Gibt an, ob ein SQL-Statement angezeigt werden soll.
      '''</summary>
      '''<returns></returns>
      '''<remarks></remarks>
      Public Property IsShowSQL As Boolean
         Get
            ' Stored as "1" or "0", so CBool yields True or False. A missing value reads as "0",
            ' which hides the SQL panel.
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowSQL", "0"))
         End Get
         Set(value As Boolean)
            If value Then
               _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowSQL", "1")
            Else
               _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowSQL", "0")
            End If
         End Set
      End Property

      '''<summary>
      ''' Gibt an, ob mit UND oder ODER verknüpft werden soll.
      '''</summary>
      '''<returns></returns>
      '''<remarks></remarks>
      Public Property IsOpperatorAND As Boolean
         Get
            ' Stored as "&" for AND and "||" for OR. Any stored value other than "&" therefore
            ' reads as OR.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Opperator", "&") = "&"
         End Get
         Set(value As Boolean)
            If value Then
               _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Opperator", "&")
            Else
               _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Opperator", "||")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Gibt den Ergebnismodus einer BatBase-Abfrage an
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Property BatBaseResultMode As eBatBaseResultMode
         Get
            ' The stored string goes through CInt. The default "1" means Alle_Beobachtungen, which
            ' adds no final restriction in GetQuery.
            Return CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                   cRegistryName,
                                                                   "BatBaseResultMode",
                                                                   "1"))
         End Get
         Set(value As eBatBaseResultMode)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle,
                                                        cRegistryName,
                                                        "BatBaseResultMode",
                                                        CInt(value).ToString)
         End Set
      End Property


#End Region ' Eigenschaften


#Region "Methoden"

      ''' <summary>
      ''' Builds the WHERE text from all criteria in GUID_Items order. For BatBase and BirdBase,
      ''' criteria are split into a Beringung side and a Wiederfund side by their flags. Inside a
      ''' side they are always joined with AND, and only the two side subqueries are joined with the
      ''' chosen operator. Other entities simply join each criterion's Query with the operator.
      ''' </summary>
      Private Function GetQuery() As String
         Dim oResultQuery As New System.Text.StringBuilder
         Dim oResultQueryBeringung As New System.Text.StringBuilder
         Dim oResultQueryWiederfund As New System.Text.StringBuilder

         Dim sOpperator As String = " OR "
         ' bUseWiederfund stays False and is passed as GetSubQuery's AddJoins argument. Subqueries
         ' built here therefore get no LEFT OUTER JOIN lines, even when a criterion mentions
         ' tblArten or another joinable table.
         Dim bUseWiederfund As Boolean = False

         If IsOpperatorAND Then sOpperator = " AND "

         Dim sKey As String

         Select Case _FilterEntity
            Case eFilterEntity.BatBase
               ' Datensätze
               For Each sKey In FilterItems.GUID_Items
                  ' A criterion flagged for both sides contributes its Query to both strings. One
                  ' flagged for neither side contributes to neither string, so it has no effect on
                  ' the result.
                  If FilterItems.Item(sKey).FilterBeringung Then
                     If oResultQueryBeringung.ToString.Trim <> "" Then oResultQueryBeringung.Append(" AND ")
                     oResultQueryBeringung.Append(FilterItems.Item(sKey).Query)
                  End If
                  If FilterItems.Item(sKey).FilterWiederfund Then
                     If oResultQueryWiederfund.ToString.Trim <> "" Then oResultQueryWiederfund.Append(" AND ")
                     oResultQueryWiederfund.Append(FilterItems.Item(sKey).Query)
                  End If
               Next

               If oResultQueryBeringung.ToString.Trim <> "" Then
                  If oResultQuery.ToString.Trim <> "" Then oResultQuery.Append(sOpperator)
                  ' Example with AND: item A is Beringung only with Query "X=1", and item B has
                  ' both flags with "Y=2". This gives "(tblDaten.Ringnummer IN (SELECT DISTINCT
                  ' Ringnummer FROM tblDaten WHERE  (X=1 AND Y=2 AND ID_FundTyp=540)) AND
                  ' tblDaten.Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE  (Y=2
                  ' AND ID_FundTyp <> 540)))". The second closing parenthesis closes the "IN ("
                  ' opened by GetSubQuery.
                  oResultQuery.Append(GetSubQuery(oResultQueryBeringung.ToString.Trim, bUseWiederfund) & " " &
                                      "(" &
                                      oResultQueryBeringung.ToString.Trim & " AND " &
                                      "ID_FundTyp=" & 540 &
                                      "))")
               End If
               If oResultQueryWiederfund.ToString.Trim <> "" Then
                  If oResultQuery.ToString.Trim <> "" Then oResultQuery.Append(sOpperator)
                  oResultQuery.Append(GetSubQuery(oResultQueryWiederfund.ToString.Trim, bUseWiederfund, True) & " " &
                                      "(" &
                                      oResultQueryWiederfund.ToString.Trim & " AND " &
                                      "ID_FundTyp <> " & 540 &
                                      "))")
               End If

               ' Only a non-empty result is parenthesized and restricted. With no criteria, or
               ' none flagged for either side, the method returns "" whatever the mode. Modes 3
               ' and 4 append the same suffix; mode 4 differs only in how GetSubQuery selects the
               ' Wiederfund side.
               If oResultQuery.ToString.Trim <> "" Then
                  oResultQuery.Insert(0, "(").Append(")")
                  Select Case BatBaseResultMode
                     Case eBatBaseResultMode.Nur_Beringungen
                        oResultQuery.Append(" AND ID_FundTyp = " & 540)
                     Case eBatBaseResultMode.Nur_Wiederfunde
                        oResultQuery.Append(" AND ID_FundTyp <> " & 540)
                     Case eBatBaseResultMode.Nur_Gefilterte_Wiederfunde
                        oResultQuery.Append(" AND ID_FundTyp <> " & 540)
                  End Select
               End If

               Return oResultQuery.ToString.Trim

            ' Same construction as the BatBase branch, including the shared BatBaseResultMode
            ' setting. Only the ring column that GetSubQuery picks differs.
            Case eFilterEntity.BirdBase
               ' Datensätze
               For Each sKey In FilterItems.GUID_Items
                  If FilterItems.Item(sKey).FilterBeringung Then
                     If oResultQueryBeringung.ToString.Trim <> "" Then oResultQueryBeringung.Append(" AND ")
                     oResultQueryBeringung.Append(FilterItems.Item(sKey).Query)
                  End If
                  If FilterItems.Item(sKey).FilterWiederfund Then
                     If oResultQueryWiederfund.ToString.Trim <> "" Then oResultQueryWiederfund.Append(" AND ")
                     oResultQueryWiederfund.Append(FilterItems.Item(sKey).Query)
                  End If
               Next

               If oResultQueryBeringung.ToString.Trim <> "" Then
                  If oResultQuery.ToString.Trim <> "" Then oResultQuery.Append(sOpperator)
                  oResultQuery.Append(GetSubQuery(oResultQueryBeringung.ToString.Trim, bUseWiederfund) & " " &
                                      "(" &
                                      oResultQueryBeringung.ToString.Trim & " AND " &
                                      "ID_FundTyp=" & 540 &
                                      "))")
               End If
               If oResultQueryWiederfund.ToString.Trim <> "" Then
                  If oResultQuery.ToString.Trim <> "" Then oResultQuery.Append(sOpperator)
                  oResultQuery.Append(GetSubQuery(oResultQueryWiederfund.ToString.Trim, bUseWiederfund, True) & " " &
                                      "(" &
                                      oResultQueryWiederfund.ToString.Trim & " AND " &
                                      "ID_FundTyp <> " & 540 &
                                      "))")
               End If

               If oResultQuery.ToString.Trim <> "" Then
                  oResultQuery.Insert(0, "(").Append(")")
                  Select Case BatBaseResultMode
                     Case eBatBaseResultMode.Nur_Beringungen
                        oResultQuery.Append(" AND ID_FundTyp = " & 540)
                     Case eBatBaseResultMode.Nur_Wiederfunde
                        oResultQuery.Append(" AND ID_FundTyp <> " & 540)
                     Case eBatBaseResultMode.Nur_Gefilterte_Wiederfunde
                        oResultQuery.Append(" AND ID_FundTyp <> " & 540)
                  End Select
               End If

               Return oResultQuery.ToString.Trim

            ' Other entities ignore the Beringung and Wiederfund flags. For example, with OR and
            ' queries "A=1" and "B=2" the result is "A=1", a line break, then " OR B=2". The
            ' result is returned untrimmed.
            Case Else
               ' Datensätze
               For Each sKey In FilterItems.GUID_Items
                  If oResultQuery.ToString.Trim = "" Then
                     oResultQuery.Append(FilterItems.Item(sKey).Query)
                  Else
                     oResultQuery.Append(vbNewLine)
                     oResultQuery.Append(sOpperator)
                     oResultQuery.Append(FilterItems.Item(sKey).Query)
                  End If
               Next

               Return oResultQuery.ToString
         End Select

      End Function


      ''' <summary>
      ''' Returns only the opening part of a subquery, ending in "WHERE ", which GetQuery completes
      ''' with a condition and the closing parentheses. Normally records are matched by ring number,
      ''' so a condition that hits one record pulls in every record with that ring. In mode
      ''' Nur_Gefilterte_Wiederfunde the Wiederfund side matches the records themselves by
      ''' GUID_Daten. For any other entity only "WHERE " is produced.
      ''' </summary>
      Private Function GetSubQuery(WhereClause As String, Optional AddJoins As Boolean = True, Optional IsWiederfunde As Boolean = False) As String
         Dim oResult As New System.Text.StringBuilder

         Select Case FilterEntity
            Case eFilterEntity.BatBase
               ' Uses And, not AndAlso, so both operands are evaluated. The result is the same
               ' because both are Boolean.
               If BatBaseResultMode = eBatBaseResultMode.Nur_Gefilterte_Wiederfunde And IsWiederfunde Then
                  oResult.Append("tblDaten.GUID_Daten IN (")
                  oResult.Append("SELECT DISTINCT GUID_Daten FROM tblDaten ")
               Else
                  oResult.Append("tblDaten.Ringnummer IN (")
                  oResult.Append("SELECT DISTINCT Ringnummer FROM tblDaten ")
               End If
            Case eFilterEntity.BirdBase
               If BatBaseResultMode = eBatBaseResultMode.Nur_Gefilterte_Wiederfunde And IsWiederfunde Then
                  oResult.Append("tblDaten.GUID_Daten IN (")
                  oResult.Append("SELECT DISTINCT GUID_Daten FROM tblDaten ")
               Else
                  ' BirdBase matches on RingnummerText and qualifies it with tblDaten inside the
                  ' subquery, whereas BatBase uses Ringnummer.
                  oResult.Append("tblDaten.RingnummerText IN (")
                  oResult.Append("SELECT DISTINCT tblDaten.RingnummerText FROM tblDaten ")
               End If
         End Select


         ' Join detection is a case-insensitive substring test on the whole where clause, done
         ' only when AddJoins is True. Each of the three tables is joined at most once; for
         ' example, a clause containing "tblArten.Name" adds the tblArten join.
         If WhereClause.Trim.ToLower.Contains("tblArten".ToLower) And AddJoins Then
            oResult.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
         End If

         If WhereClause.Trim.ToLower.Contains("tblDatenZusatz".ToLower) And AddJoins Then
            oResult.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten  ")
         End If

         If WhereClause.Trim.ToLower.Contains("tblBeobachter".ToLower) And AddJoins Then
            oResult.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
         End If

         oResult.Append("WHERE ")

         Return oResult.ToString
      End Function

      ''' <summary>
      ''' Public builder for the grid's data: one row per criterion, in collection order. It returns
      ''' the new binding source that RefreshData hands to the grid. The table and source from the
      ''' previous call are disposed first, so a source returned earlier is gone after the next
      ''' call.
      ''' </summary>
      Public Function GetDataTable() As BindingSource
         Dim sKey As String
         Dim oRow As DataRow

         ' Altes DataTable entfernen
         If _DataTable IsNot Nothing Then _DataTable.Dispose()
         _DataTable = Nothing

         If _BindingSource IsNot Nothing Then _BindingSource.Dispose()
         _BindingSource = Nothing

         ' Neues DataTable erzeugen
         _DataTable = New DataTable

         With _DataTable
            ' GUID_Item carries the criterion key as passed through FormatGUID_Std. RefreshData
            ' hides this column, but the selection, edit and delete code read it from the selected
            ' rows to find their items.
            .Columns.Add(New DataColumn("GUID_Item", System.Type.GetType("System.String")))

            .Columns.Add(New DataColumn("Beringungen", System.Type.GetType("System.Boolean")))
            .Columns.Add(New DataColumn("Wiederfunde", System.Type.GetType("System.Boolean")))
            .Columns.Add(New DataColumn("FilterType", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("FieldName", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Relation", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("SearchValue", System.Type.GetType("System.String")))

            .Columns.Add(New DataColumn("Query", System.Type.GetType("System.String")))
         End With

         For Each sKey In FilterItems.GUID_Items
            oRow = _DataTable.NewRow
            With oRow
               .Item("GUID_Item") = FormatGUID_Std(FilterItems.Item(sKey).GUID_Item)

               ' Feldbezeichnung
               .Item("FieldName") = FilterItems.Item(sKey).FieldName

               ' Relation / Suchwerte
               If FilterItems.Item(sKey).DataType = eDataType.eBoolean Then
                  ' For boolean fields the relation column shows "Ja" when the stored relation is
                  ' "=" and "Nein" for any other relation, instead of the raw operator.
                  Select Case CStr(FilterItems.Item(sKey).Relation)
                     Case "="
                        .Item("Relation") = "Ja"
                     Case Else
                        .Item("Relation") = "Nein"
                  End Select
               Else
                  .Item("Relation") = FilterItems.Item(sKey).Relation
               End If

               .Item("Beringungen") = FilterItems.Item(sKey).FilterBeringung
               .Item("Wiederfunde") = FilterItems.Item(sKey).FilterWiederfund

               ' The search-value text comes from GetFilterItemsText. For choice fields that means
               ' display values rather than stored ids or GUIDs.
               .Item("SearchValue") = GetFilterItemsText(sKey)

               .Item("FilterType") = FilterItems.Item(sKey).FilterTypeText

               .Item("Query") = FilterItems.Item(sKey).Query
            End With
            _DataTable.Rows.Add(oRow)
         Next

         ' BindingSource erzeugen und sortieren
         Select Case _FilterEntity
            Case eFilterEntity.BatBase
               _BindingSource = New BindingSource
               With _BindingSource
                  .DataSource = _DataTable
                  ' Criteria flagged for Beringung come first, then those flagged for Wiederfund.
                  ' Other entities keep collection order because their source is not sorted.
                  .Sort = "Beringungen DESC,Wiederfunde DESC"
               End With
            Case eFilterEntity.BirdBase
               _BindingSource = New BindingSource
               With _BindingSource
                  .DataSource = _DataTable
                  .Sort = "Beringungen DESC,Wiederfunde DESC"
               End With
            Case Else
               _BindingSource = New BindingSource
               With _BindingSource
                  .DataSource = _DataTable
               End With
         End Select


         Return _BindingSource
      End Function


      ''' <summary>
      ''' Applies column captions and the user's display options (alternating colours, grid lines,
      ''' item size and font) from the application settings. InitControl calls it once.
      ''' </summary>
      Private Sub SetGridOptions()
         ' Optionen setzen
         With GridGroupingEx
            ' Usereinstellungen setzen
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' Spalten einstellen
            .ColumnCaptions.Add("FieldName", "Feldbezeichnung")
            .ColumnCaptions.Add("SearchValue", "Suchwert")

            .ColumnCaptions.Add("FilterType", "Filter-Typ")
            .ColumnCaptions.Add("Beringungen", "Beringungen")
            .ColumnCaptions.Add("Wiederfunde", "Wiederfunde")

            .IsUseAutoColumnWidths = True

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
         End With

      End Sub


      ''' <summary>
      ''' Central refresh after every change to the criteria or settings. It rebuilds the grid, the
      ''' title and the SQL text from FilterItems under a wait cursor, then updates the buttons.
      ''' </summary>
      Private Sub RefreshData()
         Dim oExcludeColumns As New List(Of String)

         Me.UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor

         ' GUID_Item and Query are always hidden. BatBase and BirdBase also hide FilterType, while
         ' other entities hide the two flag columns, which they do not use.
         oExcludeColumns.AddRange({"GUID_Item", "Query"})
         Select Case _FilterEntity
            Case eFilterEntity.BatBase, eFilterEntity.BirdBase
               ' FilterType nicht anzeigen
               oExcludeColumns.Add("FilterType")
            Case Else
               ' Beringung und Wiederfund nicht anzeigen
               oExcludeColumns.Add("Beringungen")
               oExcludeColumns.Add("Wiederfunde")
         End Select


         With GridGroupingEx
            ' Spalten, die nicht angezeigt werden sollen
            .ExcludeColumns = oExcludeColumns

            ' Datasource neu erzeugen
            .BeginUpdate()
            ' BeginUpdate here is paired with EndUpdate(True) further down, so the title and SQL
            ' text are set while grid updates are suspended.
            .SetDataSource(GetDataTable, False, True)
         End With

         ' Titel anpassen
         Select Case _FilterEntity
            ' For BatBase and BirdBase the title names the current result mode. The generic
            ' "Filter erstellen" of the Case Else branch is replaced moments later by
            ' RefreshButtons for Arten, Beobachter, Beobachtungen and OrteUndGebiete.
            Case eFilterEntity.BatBase
               Select Case BatBaseResultMode
                  Case eBatBaseResultMode.Alle_Beobachtungen
                     Root.Text = "BatBase-Filter erstellen (Alle Beobachtungen)"
                  Case eBatBaseResultMode.Nur_Beringungen
                     Root.Text = "BatBase-Filter erstellen (Nur Beringungen)"
                  Case eBatBaseResultMode.Nur_Wiederfunde
                     Root.Text = "BatBase-Filter erstellen (Nur Wiederfunde)"
                  Case eBatBaseResultMode.Nur_Gefilterte_Wiederfunde
                     Root.Text = "BatBase-Filter erstellen (Nur gefilterte Wiederfunde)"
               End Select
            Case eFilterEntity.BirdBase
               Select Case BatBaseResultMode
                  Case eBatBaseResultMode.Alle_Beobachtungen
                     Root.Text = "BirdBase-Filter erstellen (Alle Beobachtungen)"
                  Case eBatBaseResultMode.Nur_Beringungen
                     Root.Text = "BirdBase-Filter erstellen (Nur Beringungen)"
                  Case eBatBaseResultMode.Nur_Wiederfunde
                     Root.Text = "BirdBase-Filter erstellen (Nur Wiederfunde)"
                  Case eBatBaseResultMode.Nur_Gefilterte_Wiederfunde
                     Root.Text = "BirdBase-Filter erstellen (Nur gefilterte Wiederfunde)"
               End Select
            Case Else
               Root.Text = "Filter erstellen"
         End Select


         ' SQL-Statement aktualisieren
         txtSQL.Text = GetQuery()

         ' Relative fill weights. Columns hidden for the current entity are given a weight as
         ' well.
         With GridGroupingEx
            ' Spaltenbreiten setzen
            .SpalteFuellgewicht("FilterType") = 14
            .SpalteFuellgewicht("Beringungen") = 10
            .SpalteFuellgewicht("Wiederfunde") = 10
            .SpalteFuellgewicht("FieldName") = 36
            .SpalteFuellgewicht("Relation") = 10
            .SpalteFuellgewicht("SearchValue") = 40

            ' Spaltenbreiten Kopftexte anpassen
            .SpaltenkoepfeLesbarMachen()

            ' Grid aktualisieren
            .EndUpdate(True)
            ' EndUpdate(True) ends the update block opened before SetDataSource. The following
            ' Refresh redraws the grid.
            .Refresh()
         End With

         ' Mauszeiger zurücksetzen
         Me.Cursor = Cursors.Default
         Me.UseWaitCursor = False


         ' Buttons aktualisieren
         RefreshButtons()
      End Sub

      ''' <summary>
      ''' Schließt das geöffnete Formular
      ''' </summary>
      ''' <param name="sender"></param>
      ''' <param name="e"></param>
      ''' <remarks></remarks>
      Private Sub frmQueryBuilder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
         ' Without an application nothing was restored or loaded, so there is nothing to save.
         ' This handler also runs after OK, when _ResultQuery has already been built and the
         ' criteria saved, so clearing the items here affects neither.
         If _App Is Nothing Then Return

         ' Position des Formulars in der Registry speichern
         _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

         ' Items löschen
         FilterItems.Clear()

         ' Daten löschen
         If _DataTable IsNot Nothing Then _DataTable.Dispose()
         _DataTable = Nothing
         If _BindingSource IsNot Nothing Then _BindingSource.Dispose()
         _BindingSource = Nothing

         ' Filteritems löschen
         _FilterItems.Clear()
      End Sub


      ''' <summary>
      ''' Brings the window title, the SQL panel and the ribbon state into line with the registry
      ''' and the grid selection. The title is set before the _App check, so it works even before
      ''' Application is assigned.
      ''' </summary>
      Private Sub RefreshButtons()
         ' Titel anpassen
         Select Case FilterEntity
            Case eFilterEntity.Arten
               Root.Text = "Filter für Artdaten erstellen"
            Case eFilterEntity.Beobachter
               Root.Text = "Filter für Beobachter erstellen"
            Case eFilterEntity.Beobachtungen
               Root.Text = "Filter für Beobachtungsdaten erstellen"
            Case eFilterEntity.OrteUndGebiete
               Root.Text = "Filter für Orte und Gebiete erstellen"
         End Select


         If _App Is Nothing Then Return


         ' SQL-Syntax anzeigen
         If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowSQL", "0") = "0" Then
            ' Reads the ShowSQL string directly: "0" shows only the list panel, and any other
            ' value shows both. This is how a toggle of IsShowSQL in MenueVerteilen becomes
            ' visible without a data refresh.
            SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
         Else
            SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
         End If

         ' Item bearbeiten und löschen
         _Ribbon.ButtonIsEnabled(cContextMenu_Item_Delete) = (GridGroupingEx.AnzahlAusgewaehlt > 0)
         _Ribbon.ButtonIsEnabled(cContextMenu_Item_Edit) = (GridGroupingEx.AnzahlAusgewaehlt = 1)

         ' Logic
         Dim oBut As BarButtonItem = _Ribbon.GetButton(cCMenu_Logic)
         ' The logic button's icons and caption show the operator currently stored. They are read
         ' from the registry each time, so they follow every toggle and every reset to AND.
         If oBut IsNot Nothing Then
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                          "Opperator", "&") = "&" Then
               _Ribbon.ButtonLargeImage(cCMenu_Logic, eIcons32.Restriktion32)
               _Ribbon.ButtonSmallImage(cCMenu_Logic, eIcons16.Restriktion16)
               _Ribbon.ButtonToolTipImage(cCMenu_Logic) = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Restriktion32)

               oBut.Caption = "Verknüpfungsmodus" & vbNewLine & "UND"
            Else
               _Ribbon.ButtonLargeImage(cCMenu_Logic, eIcons32.Aggregation32)
               _Ribbon.ButtonSmallImage(cCMenu_Logic, eIcons16.Aggregation16)
               _Ribbon.ButtonToolTipImage(cCMenu_Logic) = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Aggregation32)

               oBut.Caption = "Verknüpfungsmodus" & vbNewLine & "ODER"
            End If
         End If

         ' SQL-Syntax
         _Ribbon.ButtonIsChecked(cCMenu_SQLSyntax) = SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both

         ' Ergebnismodus
         Select Case FilterEntity
            ' The result-mode button is shown only for BatBase and BirdBase, the only entities
            ' whose queries use the mode.
            Case eFilterEntity.BatBase, eFilterEntity.BirdBase
               _Ribbon.ButtonIsVisible(cCMenu_Ergebnismodus) = True
            Case Else
               _Ribbon.ButtonIsVisible(cCMenu_Ergebnismodus) = False
         End Select
      End Sub


      Private Sub InitControl()
         ' Runs once after the first application assignment. It restores window placement with the
         ' fallback values 850, 550, -1, -1 (centered, normal state) and the stored splitter
         ' height, defaulting to 11 font lines (143 pixels for a 13-pixel font). It then locks the
         ' grid's column layout and calls SetGridOptions and RefreshButtons. _IsInit is set last.
         If _IsInit Then Return

         ' Position des Formulars aus Registry lesen
         _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 850, 550, -1, -1,
                                                    FormStartPosition.CenterScreen, FormWindowState.Normal)

         ' Splitter für die SQL-Syntax setzen
         UebernehmeSQLHoehe(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                       cRegistryName,
                                                       "SplitterSQL",
                                                       CStr(Me.Font.Height * cZeilenSQLVorgabe))))

         ' Grid
         With GridGroupingEx
            ' Grundeinstellungen
            .AppTitle = _App.Version.AppTitle
            ' The grid is read-only; criteria change only through the editor dialogs and menu
            ' commands.
            .IsReadOnly = True

            ' Benutzereinstellungen setzen
            .IsUseAutoColumnWidths = True

            ' Headeroptionen
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .IsSetColumnsWidth = False
            .IsSetColumnsPosition = False
            .IsSetVisibleColumns = False

            ' Benutzermodifikation
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False

         End With

         ' Optionen Selektionsgrid setzen
         SetGridOptions()

         ' Ribbonbuttons prüfen
         RefreshButtons()


         _IsInit = True
      End Sub


      ''' <summary>
      ''' Moves the splitter to Hoehe, clamped between the SQL panel minimum and the largest value
      ''' that still leaves the list panel its minimum plus room for the bar. Without the
      ''' SplitterMain check, calls made before the designer controls exist would fail.
      ''' </summary>
      Private Sub UebernehmeSQLHoehe(Hoehe As Integer)
         If SplitterMain Is Nothing Then Return

         SplitterMain.Panel1.MinSize = Me.Font.Height * cZeilenListeMindest
         SplitterMain.Panel2.MinSize = Me.Font.Height * cZeilenSQLMindest

         Dim iMax As Integer

         ' Example: font 13 and splitter height 400 with a 5-pixel bar give minimums of 78 and 52,
         ' so iMax = 400 - 78 - 5 = 317. Then 143 stays 143, 500 becomes 317, and 20 becomes 52.
         ' If iMax falls below 52, the outer Max still yields 52.
         iMax = SplitterMain.Height - SplitterMain.Panel1.MinSize - SplitterMain.SplitterBounds.Height

         ' Try/Finally resets the flag even if the assignment throws. Otherwise every later move
         ' by the user would be skipped by the save handler.
         _StelltHoeheEin = True
         Try
            SplitterMain.SplitterPosition = Math.Max(Math.Min(Hoehe, iMax), SplitterMain.Panel2.MinSize)
         Finally
            _StelltHoeheEin = False
         End Try

      End Sub

#End Region ' Methoden


#Region "Ribbon-Steuerung"

      ''' <summary>
      ''' Builds the Filter tab with its three groups. The ids given here are the ones that
      ''' MenueVerteilen, RefreshButtons and the popup handler address later. It is called from the
      ''' constructor, so it uses only icons and constants.
      ''' </summary>
      Private Sub Create_ModulRibbonButtons()
         Dim oPage As RibbonPage = _Ribbon.AddTab("Filter", Nothing, "Tab_Filter", "", "Funktionen des Filterassistenten", "Filter", AccessibleRole.Default, True)

         Dim oGroup As RibbonPageGroup = _Ribbon.AddGroup(oPage, "Filter bearbeiten", cRibbon_Group_EditFilter, "", True)
         oGroup.AllowMinimize = False

         ' Drop buttons get Nothing as click handler. Their entries are added later with
         ' Ribbon_Clicked, by CreateContextMenu for add-filter and by the calls below for the
         ' result mode.
         _DropAddFilter = _Ribbon.AddBigDropButton(oGroup, "Filterkriterium" & vbNewLine & "hinzufügen",
                                 cCMenu_AddFilter,
                                 0,
                                 eIcons16.Add16,
                                 eIcons32.NewFilter32,
                                 "Fügt ein neues Filterkriterium dem Filter hinzu.",
                                 "Filterkriterium hinzufügen",
                                 Keys.None,
                                 "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 Nothing)

         _Ribbon.AddSmallButton(oGroup, "Filterkriterium bearbeiten",
                                cContextMenu_Item_Edit,
                                0,
                                eIcons16.EditColumnValue16,
                                eIcons32.EditColumnValue32,
                                "Öffnet den Dialog zum Bearbeiten des ausgewählten Filterkriteriums.",
                                "Filterkriterium bearbeiten",
                                Keys.None,
                                "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 AddressOf Ribbon_Clicked)
         _Ribbon.AddSmallButton(oGroup, "Filterkriterium löschen",
                                cContextMenu_Item_Delete,
                                0,
                                eIcons16.Delete,
                                eIcons32.Delete,
                                "Löscht das ausgewählte Filterkriterium.",
                                "Filterkriterium löschen",
                                Keys.None,
                                "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 AddressOf Ribbon_Clicked)

         _Ribbon.AddSmallButton(oGroup, "Alle Filterkriterien löschen",
                                cCMenu_ClearFilter,
                                0,
                                eIcons16.RemoveAll16,
                                eIcons32.Clear32,
                                "Löscht alle Filterkriterien.",
                                "Alle Filterkriterien löschen",
                                Keys.None,
                                "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 AddressOf Ribbon_Clicked)

         _Ribbon.AddBigButton(oGroup, "Verknüpfungsmodus" & vbNewLine & "UND",
                                cCMenu_Logic,
                                0,
                                eIcons16.Restriktion16,
                                eIcons32.Restriktion32,
                                "Geben Sie an, wie mehrere Filterkriterien miteinander verknüpft werden sollen.",
                                "Verknüpfungsmodus",
                                Keys.None,
                                "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 AddressOf Ribbon_Clicked)

         ' Gruppe für die Filterergebnissanzeige erzeugen
         oGroup = _Ribbon.AddGroup(oPage, "Ausgabe", cRibbon_Group_Ausgabe, "", True)
         oGroup.AllowMinimize = False

         ' This drop is shown or hidden per entity by RefreshButtons. Its check marks are set in
         ' the Popup handler, not here.
         _DropErgebnismodus = _Ribbon.AddBigDropButton(oGroup, "Ergebnismodus",
                                 cCMenu_Ergebnismodus,
                                 0,
                                 eIcons16.List16,
                                 eIcons32.List32,
                                 "Geben Sie an, wie das Ergebnis ausgegeben werden soll.",
                                 "Ergebnismodus",
                                 Keys.None,
                                 "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 Nothing)

         ' The four mode entries are check-style items with the mode ids. Clicking one goes
         ' through Ribbon_Clicked into MenueVerteilen, which writes the mode and refreshes the
         ' data.
         _Ribbon.AddDropMenuItem(_DropErgebnismodus, "Alle Beobachtungen", cContextMenu_Menu_BatBaseResultMode_Alle_Beobachtungen, 0, 0,
                                 "Alle Beobachtungen anzeigen", Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False,
                                 DevExpress.XtraBars.BarButtonStyle.Check,
                                 AddressOf Ribbon_Clicked)
         _Ribbon.AddDropMenuItem(_DropErgebnismodus, "Nur Beringungen", cContextMenu_Menu_BatBaseResultMode_Nur_Beringungen, 0, 0,
                                 "Nur die Beringungen anzeigen", Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False,
                                 DevExpress.XtraBars.BarButtonStyle.Check,
                                 AddressOf Ribbon_Clicked)
         _Ribbon.AddDropMenuItem(_DropErgebnismodus, "Nur Wiederfunde", cContextMenu_Menu_BatBaseResultMode_Nur_Wiederfunde, 0, 0,
                                 "Nur die Wiederfunde anzeigen", Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False,
                                 DevExpress.XtraBars.BarButtonStyle.Check,
                                 AddressOf Ribbon_Clicked)
         _Ribbon.AddDropMenuItem(_DropErgebnismodus, "Nur gefilterte Wiederfunde", cContextMenu_Menu_BatBaseResultMode_Nur_Gefilterte_Wiederfunde, 0, 0,
                                 "Nur die gefilterten Wiederfunde anzeigen", Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False,
                                 DevExpress.XtraBars.BarButtonStyle.Check,
                                 AddressOf Ribbon_Clicked)

         ' Check-style toggle. Its checked state is set after every command by RefreshButtons,
         ' which compares it with the splitter's panel visibility.
         _Ribbon.AddBigButton(oGroup, "SQL-Syntax" & vbNewLine & "anzeigen",
                                                 cCMenu_SQLSyntax,
                                                 0,
                                                 eIcons16.Database16,
                                                 eIcons32.Database,
                                                 "Gibt an, ob das resultierende SQL-Statement angezeigt werden soll.",
                                                 "SQL-Syntax anzeigen",
                                                 Keys.None,
                                                 "",
                                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                                 True,
                                                 AddressOf Ribbon_Clicked).ButtonStyle = BarButtonStyle.Check

         ' Gruppe für Speichern und Laden von Filter erzeugen
         oGroup = _Ribbon.AddGroup(oPage, "Filter speichern", cRibbon_Group_FilterSpeichern, "", True)
         ' The save and load buttons share MenueVerteilen cases with the export and import ids.
         ' They lead to ExportData and ImportData, which work with XML files.
         _Ribbon.AddBigButton(oGroup, "Filterdefinition" & vbNewLine & "speichern",
                                              cCMenu_FilterSpeichern,
                                              0,
                                              eIcons16.Filter,
                                              eIcons32.Filter,
                                              "Speichern Sie die erstellte Filterdefinition für die spätere Verwendung.",
                                              "Filterdefinition speichern",
                                              Keys.None,
                                              "",
                                              DevExpress.XtraBars.BarItemVisibility.Always,
                                              True,
                                              AddressOf Ribbon_Clicked)

         _Ribbon.AddBigButton(oGroup, "Filterdefinition" & vbNewLine & "laden",
                                              cCMenu_FilterLaden,
                                              0,
                                              eIcons16.FilterDatabase16,
                                              eIcons32.FilterDatabase32,
                                              "Laden Sie eine bestehende Filterdefinition aus einer XML-Datei.",
                                              "Filterdefinition laden",
                                              Keys.None,
                                              "",
                                              DevExpress.XtraBars.BarItemVisibility.Always,
                                              True,
                                              AddressOf Ribbon_Clicked)


      End Sub


      ''' <summary>
      ''' Reads the stored mode once, then checks the matching entry and unchecks the rest. A stored
      ''' value outside 1 to 4 leaves all four unchecked.
      ''' </summary>
      Private Sub _DropErgebnismodus_Popup(sender As Object, e As EventArgs) Handles _DropErgebnismodus.Popup
         Dim eMode As eBatBaseResultMode = BatBaseResultMode

         _Ribbon.ButtonIsChecked(cContextMenu_Menu_BatBaseResultMode_Alle_Beobachtungen) = (eMode = eBatBaseResultMode.Alle_Beobachtungen)
         _Ribbon.ButtonIsChecked(cContextMenu_Menu_BatBaseResultMode_Nur_Beringungen) = (eMode = eBatBaseResultMode.Nur_Beringungen)
         _Ribbon.ButtonIsChecked(cContextMenu_Menu_BatBaseResultMode_Nur_Wiederfunde) = (eMode = eBatBaseResultMode.Nur_Wiederfunde)
         _Ribbon.ButtonIsChecked(cContextMenu_Menu_BatBaseResultMode_Nur_Gefilterte_Wiederfunde) = (eMode = eBatBaseResultMode.Nur_Gefilterte_Wiederfunde)
      End Sub


      ''' <summary>
      ''' Ribbon items carry one of two tag kinds. A clsRibbonTag holds a menu id and goes to
      ''' MenueVerteilen; a plain string is treated as a field name for FeldkriteriumHinzufuegen.
      ''' Items without a usable tag are ignored.
      ''' </summary>
      Private Sub Ribbon_Clicked(sender As Object, e As ItemClickEventArgs)
         Dim oTag As clsRibbonTag

         If e Is Nothing OrElse e.Item Is Nothing Then Return

         oTag = TryCast(e.Item.Tag, clsRibbonTag)
         If oTag IsNot Nothing Then
            ' Menübefehl ausführen
            MenueVerteilen(oTag.MenuConstants)
         Else
            Dim sTag As String = TryCast(e.Item.Tag, String)
            If sTag IsNot Nothing Then
               ' Feldkriterium hinzufügen
               FeldkriteriumHinzufuegen(sTag)
            End If
         End If
      End Sub


      ''' <summary>
      ''' Grid context-menu entries are identified through KennungVon. Only numeric identifiers are
      ''' dispatched, and anything else is ignored.
      ''' </summary>
      Private Sub Menu_Clicked(sender As System.Object, e As System.EventArgs)
         Dim oKennung As Object

         oKennung = clsContextMenu.KennungVon(sender)
         If oKennung IsNot Nothing Then
            If IsNumber(oKennung) Then
               ' Abarbeiten
               MenueVerteilen(CInt(oKennung))
            End If
         End If
      End Sub


      ''' <summary>
      ''' Looks up the named field among the current entity's multi-values fields and hands it to
      ''' FilterItems_Add, which opens the editor. Other entities and unknown names leave
      ''' oFilterField Nothing, so nothing happens.
      ''' </summary>
      Private Sub FeldkriteriumHinzufuegen(Feldbezeichnung As String)
         Dim oFilterField As clsFilterField = Nothing

         ' Processes pending window messages before the lookup and the modal dialog that may
         ' follow.
         System.Windows.Forms.Application.DoEvents()

         Select Case _FilterEntity
            Case eFilterEntity.BatBase
               oFilterField = FilterFields(eFilterType.BatBase_MultiValues).FilterField(Feldbezeichnung)
            Case eFilterEntity.BirdBase
               oFilterField = FilterFields(eFilterType.BirdBase_MultiValues).FilterField(Feldbezeichnung)
         End Select

         If oFilterField Is Nothing Then Return

         FilterItems_Add(oFilterField)

      End Sub

      ''' <summary>
      ''' Single dispatcher for ribbon and grid-menu ids. Every path except the add-filter range
      ''' ends in RefreshButtons, even when the case already refreshed, and an unknown id only
      ''' refreshes the buttons.
      ''' </summary>
      Private Sub MenueVerteilen(nTag As Integer)
         System.Windows.Forms.Application.DoEvents()

         ' Add-filter ids are base + filter type, so subtracting 2000 recovers the type, for
         ' example 2007 becomes 7. The strict bounds exclude type 0, which FilterItems_Add treats
         ' as not given.
         If nTag > cCMenu_FilterTyp_Basis AndAlso nTag < 2100 Then
            FilterItems_Add(, nTag - cCMenu_FilterTyp_Basis)

            ' Buttons aktualisieren
            RefreshButtons()
            Return
         End If

         Select Case nTag
            Case cContextMenu_Item_Edit
               ' Filtereinträge bearbeiten
               EditSelectedItem()

            Case cContextMenu_Item_Delete
               ' Filtereinträge löschen
               DeleteSelectedItems()

            Case cCMenu_ClearFilter
               ' Alle Filtereinträge löschen
               FilterItems_Clear()

            ' The operator is flipped in the registry and RefreshData rebuilds the SQL with it.
            ' The button caption and icon follow in the final RefreshButtons.
            Case cCMenu_Logic
               ' Logik Und-Oder umstellen
               IsOpperatorAND = Not IsOpperatorAND

               ' Daten-Tabelle und Grid aktualisieren
               RefreshData()

            ' "Nur Beringungen" sets the Beringung flag to True and the Wiederfund flag to False
            ' on every selected criterion, "Nur Wiederfunde" the reverse, and "Alle" sets both.
            ' RefreshData then rebuilds the SQL, so the criteria move between the two subqueries.
            Case cContextMenu_Item_Beringung
               ' Beringungs-Datensatz
               SetSelectedBeringungenWiederfunde(True, True)
               SetSelectedBeringungenWiederfunde(False, False)

               ' Daten-Tabelle und Grid aktualisieren
               RefreshData()

            Case cContextMenu_Item_Wiederfunde
               ' Wiederfund-Datensatz
               SetSelectedBeringungenWiederfunde(True, False)
               SetSelectedBeringungenWiederfunde(False, True)

               ' Daten-Tabelle und Grid aktualisieren
               RefreshData()

            Case cContextMenu_Item_All
               ' Beringungs- und Wiederfund Datensatz
               SetSelectedBeringungenWiederfunde(True, True)
               SetSelectedBeringungenWiederfunde(False, True)

               ' Daten-Tabelle und Grid aktualisieren
               RefreshData()

            ' Both the grid-menu id and the ribbon id lead to the same export, and the next case
            ' likewise for import.
            Case cContextMenu_Menu_ExportData, cCMenu_FilterSpeichern
               ' Filterdefinition speichern
               ExportData()

            Case cContextMenu_Menu_ImportData, cCMenu_FilterLaden
               ' Filterdefinition laden
               ImportData()

            ' Each mode case writes the registry value first and then calls RefreshData, which
            ' rebuilds the title and the query for the new mode.
            Case cContextMenu_Menu_BatBaseResultMode_Alle_Beobachtungen
               ' Ergebnismodus setzen
               BatBaseResultMode = eBatBaseResultMode.Alle_Beobachtungen
               RefreshData()

            Case cContextMenu_Menu_BatBaseResultMode_Nur_Beringungen
               ' Ergebnismodus setzen
               BatBaseResultMode = eBatBaseResultMode.Nur_Beringungen
               RefreshData()

            Case cContextMenu_Menu_BatBaseResultMode_Nur_Gefilterte_Wiederfunde
               ' Ergebnismodus setzen
               BatBaseResultMode = eBatBaseResultMode.Nur_Gefilterte_Wiederfunde
               RefreshData()

            Case cContextMenu_Menu_BatBaseResultMode_Nur_Wiederfunde
               ' Ergebnismodus setzen
               BatBaseResultMode = eBatBaseResultMode.Nur_Wiederfunde
               RefreshData()

            ' Only the setting is toggled here. The final RefreshButtons reads it and shows or
            ' hides the SQL panel.
            Case cCMenu_SQLSyntax
               ' SQL-Statement anzeigen
               IsShowSQL = Not IsShowSQL
         End Select

         ' Buttons aktualisieren
         RefreshButtons()
      End Sub


      ''' <summary>
      ''' Sets one flag on every selected criterion: ForBeringung picks the Beringung flag,
      ''' otherwise the Wiederfund flag. Callers refresh the grid afterwards.
      ''' </summary>
      Private Sub SetSelectedBeringungenWiederfunde(ForBeringung As Boolean, NewValue As Boolean)
         Dim oList As List(Of String)
         Dim sGUID_Item As String

         ' GUIDs come from the hidden GUID_Item column of the selected rows and are used directly
         ' as keys for FilterItems.Item.
         oList = GridGroupingEx.SelectedValuesList("GUID_Item")

         For Each sGUID_Item In oList
            If ForBeringung Then
               FilterItems.Item(sGUID_Item).FilterBeringung = NewValue
            Else
               FilterItems.Item(sGUID_Item).FilterWiederfund = NewValue
            End If
         Next
      End Sub


      ''' <summary>
      ''' Edits only the first selected row, even when a double-click happens while several rows are
      ''' selected.
      ''' </summary>
      Private Sub EditSelectedItem()
         Dim sGUID_Item As String
         Dim oItem As clsQueryBuilderItem

         If GridGroupingEx.AnzahlAusgewaehlt = 0 Then Return

         ' The selected row's hidden GUID_Item value names the criterion to edit. A row whose item
         ' is no longer in the collection is skipped by the Nothing check below.
         sGUID_Item = CStr(GridGroupingEx.AusgewaehlterWert(0, "GUID_Item"))

         ' FilterItem finden
         oItem = FilterItems.Item(sGUID_Item)
         If oItem Is Nothing Then Return

         ' Bei Phänogrammen nicht erlauben
         If oItem.FilterType = eFilterType.Arten_Phänogramm Then Return

         ' Item editieren
         FilterItems_Edit(oItem)
      End Sub

      ''' <summary>
      ''' Removes each selected criterion through FilterItems_Remove, which refreshes the grid after
      ''' every single removal. The RefreshData afterwards refreshes once more.
      ''' </summary>
      Private Sub DeleteSelectedItems()
         If GridGroupingEx.AnzahlAusgewaehlt = 0 Then Return

         ' Einträge entfernen
         For Each oRowView As DataRowView In GridGroupingEx.AusgewaehlteZeilen
            FilterItems_Remove(CStr(oRowView.Item("GUID_Item")))
         Next

         RefreshData()
      End Sub

      ''' <summary>
      ''' Asks for confirmation first. On OK it empties the list and, if OR was active, resets the
      ''' operator to AND, so a fresh list always starts with AND.
      ''' </summary>
      Private Sub FilterItems_Clear()
         If clsTaskDialog.ZeigeMeldung(Me,
                                       "Alle Filterkriterien löschen?",
                                       "Möchten Sie alle Filterkriterien löschen?",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OKCancel,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1) = DialogResult.OK Then

            ' Item-Collection zurücksetzen
            FilterItems.Clear()

            If Not IsOpperatorAND Then
               IsOpperatorAND = True
               RefreshButtons()
            End If

            ' Daten-Tabelle und Grid aktualisieren
            RefreshData()
         End If
      End Sub

      ''' <summary>
      ''' Public removal by GUID. The key goes through FormatGUID_Std before the lookup and the
      ''' removal. A key not in the collection returns True without refreshing. Removing the last
      ''' criterion while OR is active resets the operator to AND, as clearing does. The result is
      ''' always True.
      ''' </summary>
      Public Function FilterItems_Remove(GUID_Item As String) As Boolean
         If Not FilterItems.Contains(FormatGUID_Std(GUID_Item)) Then Return True

         ' Item-Collection zurücksetzen
         FilterItems.Remove(FormatGUID_Std(GUID_Item))

         If Not FilterItems.FilterItems.Count > 0 Then
            If Not IsOpperatorAND Then
               IsOpperatorAND = True
               RefreshButtons()
            End If
         End If

         ' Daten-Tabelle und Grid aktualisieren
         RefreshData()

         Return True
      End Function

      ''' <summary>
      ''' Inserts an item or replaces it by GUID: an existing item with the same GUID is removed
      ''' first, so an editor returning the edited item's GUID replaces that item. Nothing is
      ''' accepted as a no-op returning True.
      ''' </summary>
      Private Function FilterItems_Add_Int(oItem As clsQueryBuilderItem) As Boolean
         If oItem Is Nothing Then Return True

         If FilterItems.Contains(oItem.GUID_Item) Then FilterItems.Remove(oItem.GUID_Item)
         FilterItems.Add(oItem.GUID_Item, oItem)

         Return True
      End Function

      ''' <summary>
      ''' Two modes: a field opens the multi-values editor for that field, and a filter type opens
      ''' the type's editor. It returns FilterItems_Add_Int's result after OK, and False on cancel
      ''' or when neither argument applies. The grid is refreshed only on OK.
      ''' </summary>
      Public Function FilterItems_Add(Optional ByVal oFilterField As clsFilterField = Nothing,
                                         Optional ByVal oFilterType As eFilterType = 0) As Boolean
         Dim bReturn As Boolean = False

         If oFilterField IsNot Nothing Then
            Select Case oFilterField.FilterType
               ' With a field, only the two multi-values types open a dialog. A field of any other
               ' type falls through and returns False without action.
               Case eFilterType.BatBase_MultiValues, eFilterType.BirdBase_MultiValues
                  ' Prüfen, ob das Formular schon existiert
                  If _frmEditQueryMultiValues Is Nothing Then
                     ' The dialog is built with the entity current at creation. Later calls reuse
                     ' it and pass only the filter type and caption to InitForm, so a later change
                     ' of FilterEntity does not reach its constructor.
                     _frmEditQueryMultiValues = New frmEditQueryMultiValues(_App, _FilterEntity)
                  End If

                  ' Formular initialisieren
                  _frmEditQueryMultiValues.InitForm(oFilterField.FilterType, Nothing, oFilterField.Caption)
                  If _frmEditQueryMultiValues.ShowDialog(Me) = DialogResult.OK Then
                     ' Filter übernehmen
                     bReturn = FilterItems_Add_Int(_frmEditQueryMultiValues.QueryBuilderItem)

                     ' Daten-Tabelle und Grid aktualisieren
                     RefreshData()
                  End If

            End Select

            Return bReturn
         End If

         ' A type value of 0 counts as not given, so a call with neither argument returns False.
         If oFilterType > 0 Then
            Select Case oFilterType
               ' set aside: this version has no integer/double/data-entry filter types (accepted without a dialog, adding no criterion)
               ' Case eFilterType.beobachtungs_daten_int, eFilterType.beobachtungs_daten_dbl, eFilterType.aufnahme_dateneingabe_txt
               '    Return True

               Case eFilterType.Arten_Phänogramm
                  ' Phänogramme selektieren
                  Using dlgView As New frmEditQueryPhaenogramm(_App, FilterEntity, "")
                     If dlgView.ShowDialog(Me) = DialogResult.OK Then
                        bReturn = FilterItems_Add_Int(dlgView.QueryBuilderItem)

                        ' Daten-Tabelle und Grid aktualisieren
                        RefreshData()
                     End If
                  End Using

               ' Every type without its own case uses the generic editor, which starts empty and
               ' is disposed by Using once its QueryBuilderItem has been read.
               Case Else
                  Using dlgView As New frmEditQuery(_App, FilterEntity)
                     ' Formular initialisieren
                     dlgView.InitForm(oFilterType, Nothing, "")
                     If dlgView.ShowDialog(Me) = DialogResult.OK Then
                        bReturn = FilterItems_Add_Int(dlgView.QueryBuilderItem)

                        ' Daten-Tabelle und Grid aktualisieren
                        RefreshData()
                     End If
                  End Using

            End Select

            Return bReturn
         End If

         Return False
      End Function

      ''' <summary>
      ''' Opens the editor matching the item's type, pre-filled with oItem. On OK it stores the
      ''' returned item through FilterItems_Add_Int (replace by GUID) and refreshes the grid. The
      ''' wait cursor set first is reset at the end, and the result is always False.
      ''' </summary>
      Public Function FilterItems_Edit(oItem As clsQueryBuilderItem) As Boolean
         Me.UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor

         ' The Phänogramm case opens no dialog. EditSelectedItem already filters that type out
         ' before calling here.
         Select Case oItem.FilterType
            Case eFilterType.Arten_Phänogramm
               ' Phänogramm bearbeiten
               ' 2014-05-17: macht keinen Sinn

            Case eFilterType.BatBase_MultiValues
               ' Prüfen, ob das Formular schon existiert
               If _frmEditQueryMultiValues Is Nothing Then
                  _frmEditQueryMultiValues = New frmEditQueryMultiValues(_App, _FilterEntity)
               End If

               ' Formular initialisieren
               _frmEditQueryMultiValues.InitForm(oItem.FilterType, oItem, "")
               If _frmEditQueryMultiValues.ShowDialog(Me) = DialogResult.OK Then
                  ' Filter übernehmen
                  FilterItems_Add_Int(_frmEditQueryMultiValues.QueryBuilderItem)

                  ' Daten-Tabelle und Grid aktualisieren
                  RefreshData()
               End If

            Case eFilterType.BirdBase_MultiValues
               ' Prüfen, ob das Formular schon existiert
               If _frmEditQueryMultiValues Is Nothing Then
                  _frmEditQueryMultiValues = New frmEditQueryMultiValues(_App, _FilterEntity)
               End If

               ' Formular initialisieren
               _frmEditQueryMultiValues.InitForm(oItem.FilterType, oItem, "")
               If _frmEditQueryMultiValues.ShowDialog(Me) = DialogResult.OK Then
                  ' Filter übernehmen
                  FilterItems_Add_Int(_frmEditQueryMultiValues.QueryBuilderItem)

                  ' Daten-Tabelle und Grid aktualisieren
                  RefreshData()
               End If
            Case Else
               Using dlgView As New frmEditQuery(_App, _FilterEntity)
                  ' Formular initialisieren
                  dlgView.InitForm(oItem.FilterType, oItem, "")
                  If dlgView.ShowDialog(Me) = DialogResult.OK Then
                     ' Filter übernehmen
                     FilterItems_Add_Int(dlgView.QueryBuilderItem)

                     ' Daten-Tabelle und Grid aktualisieren
                     RefreshData()
                  End If
               End Using
         End Select

         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default

         Return False
      End Function

      ''' <summary>
      ''' Builds the Suchwert text for one criterion. Phänogramm criteria show their first search
      ''' value. Other types need a known field definition and at least one value; otherwise the
      ''' text is empty.
      ''' </summary>
      Private Function GetFilterItemsText(GUID_Item As String) As String
         Dim oStringBuilder As New System.Text.StringBuilder

         Dim oFilterField As clsFilterField

         Select Case FilterItems.Item(GUID_Item).FilterType
            Case eFilterType.Arten_Phänogramm
               If FilterItems.Item(GUID_Item).SearchValues.Count > 0 Then
                  Return FilterItems.Item(GUID_Item).SearchValues(0)
               Else
                  Return ""
               End If
            Case Else
               oFilterField = FilterField(FilterItems.Item(GUID_Item).FilterType,
                                                   FilterItems.Item(GUID_Item).FieldName)
               ' The field definition is taken from the cache by the item's filter type and field
               ' name. GetDisplayValue below needs it.
               If oFilterField Is Nothing Then Return ""
               If FilterItems.Item(GUID_Item).SearchValues.Count = 0 Then Return ""

               Select Case FilterItems.Item(GUID_Item).DataType
                  Case eDataType.eAuswahlText, eDataType.eAuswahlID, eDataType.eAuswahlGUID, eDataType.eMultiValuesID, eDataType.eMultiValuesGUID, eDataType.eMultiValuesText
                     Dim a As Integer

                     For a = 0 To FilterItems.Item(GUID_Item).SearchValues.Count - 1
                        ' Choice and multi-value types turn each stored value into its display
                        ' text through the field definition; other types show raw values. The
                        ' comma is added only after non-blank text, so values "", "A", "B" become
                        ' "A, B".
                        If oStringBuilder.ToString.Trim <> "" Then oStringBuilder.Append(", ")
                        oStringBuilder.Append(oFilterField.GetDisplayValue(FilterItems.Item(GUID_Item).SearchValues(a)))
                     Next
                  Case Else
                     Dim a As Integer

                     For a = 0 To FilterItems.Item(GUID_Item).SearchValues.Count - 1
                        If oStringBuilder.ToString.Trim <> "" Then oStringBuilder.Append(", ")
                        oStringBuilder.Append(FilterItems.Item(GUID_Item).SearchValues(a))
                     Next
               End Select

         End Select

         Return oStringBuilder.ToString
      End Function

      ''' <summary>
      ''' Adds one add-filter entry whose id is the base plus the type's integer value, which is
      ''' what MenueVerteilen decodes. Trenner True starts a new visual group at this entry.
      ''' </summary>
      Private Sub FiltertypEintrag(FilterType As eFilterType,
                                  Text As String,
                                  Beschreibung As String,
                                  Optional Trenner As Boolean = False)
         _Ribbon.AddDropMenuItem(_DropAddFilter, Text,
                                 cCMenu_FilterTyp_Basis + FilterType,
                                 0,
                                 0,
                                 Beschreibung,
                                 Keys.None,
                                 "",
                                 DevExpress.XtraBars.BarItemVisibility.Always,
                                 True,
                                 False,
                                 Trenner,
                                 DevExpress.XtraBars.BarButtonStyle.Default,
                                 AddressOf Ribbon_Clicked)
      End Sub


      ''' <summary>
      ''' Refills the add-filter drop for the current entity and rebuilds the grid context menu.
      ''' Called from the FilterEntity setter, so the offered types always match the entity.
      ''' </summary>
      Private Sub CreateContextMenu()
         If _DropAddFilter IsNot Nothing Then
            ' Old entries are removed first; otherwise entries from the previous entity would stay
            ' in the drop.
            _Ribbon.ClearDropMenuItems(_DropAddFilter)

            Select Case FilterEntity
               Case eFilterEntity.Arten
                  FiltertypEintrag(eFilterType.Arten_Standard, "Nach Artdaten", "Filter für Artdaten hinzufügen")
                  FiltertypEintrag(eFilterType.Arten_Steckbrief, "Nach Artensteckbriefdaten", "Filter für Artensteckbriefdaten hinzufügen")
                  FiltertypEintrag(eFilterType.Arten_Steckbrief_Memos, "Nach Artensteckbriefdaten (Memo)", "Filter für Artensteckbriefdaten (Memo) hinzufügen")
                  FiltertypEintrag(eFilterType.Arten_Phänogramm, "Nach Phänogrammdaten", "Filter für Phänogrammdaten hinzufügen")

               Case eFilterEntity.Beobachter
                  FiltertypEintrag(eFilterType.Beobachter_Standard, "Nach Beobachterdaten", "Filter für Beobachterdaten hinzufügen")

               Case eFilterEntity.OrteUndGebiete
                  FiltertypEintrag(eFilterType.Orte_Standard, "Nach Ortsdaten", "Filter für Ortsdaten hinzufügen")
                  FiltertypEintrag(eFilterType.Orte_Details, "Nach Ortsdetails", "Filter für Ortsdetails hinzufügen")
                  FiltertypEintrag(eFilterType.Orte_Ortstypen, "Nach Ortstypen", "Filter für Ortstypen hinzufügen")

               Case eFilterEntity.Beobachtungen
                  FiltertypEintrag(eFilterType.Beobachtungen_Standard, "Nach Beobachtungsdaten", "Filter für Beobachtungsdaten hinzufügen")
                  ' For Beobachtungen the optional types are offered only when their field cache,
                  ' created on demand through the default property, has fields. The Arten,
                  ' Beobachter and Orte entries follow, each group starting with a separator.
                  If Me(eFilterType.Aufnahme_Standard).FilterFields.Count > 0 Then
                     FiltertypEintrag(eFilterType.Aufnahme_Standard, "Nach Aufnahmedaten", "Filter für Aufnahmedaten hinzufügen")
                  End If
                  If Me(eFilterType.Aufnahme_Details).FilterFields.Count > 0 Then
                     FiltertypEintrag(eFilterType.Aufnahme_Details, "Nach Aufnahmedetails", "Filter für Aufnahmedetails hinzufügen")
                  End If
                  If Me(eFilterType.Beobachtungen_Monitoring_Daten).FilterFields.Count > 0 Then
                     FiltertypEintrag(eFilterType.Beobachtungen_Monitoring_Daten, "Nach Monitoringdaten", "Filter für Monitoringdaten hinzufügen")
                  End If
                  If Me(eFilterType.Beobachtungen_Anzahlen).FilterFields.Count > 0 Then
                     FiltertypEintrag(eFilterType.Beobachtungen_Anzahlen, "Nach weiteren Anzahlfeldern", "Filter für weitere Anzahlfelder hinzufügen")
                  End If
                  ' set aside: this version has no weather filter type; weather items are part of Beobachtungen_Details (offered below)
                  ' If Me(eFilterType.wetter_daten_txt).FilterFields.Count > 0 Then
                  '    FiltertypEintrag(eFilterType.wetter_daten_txt, "Nach Wetterdaten", "Filter für Wetterdaten hinzufügen")
                  ' End If
                  If Me(eFilterType.Beobachtungen_Details).FilterFields.Count > 0 Then
                     FiltertypEintrag(eFilterType.Beobachtungen_Details, "Nach Zusatzfeldern", "Filter für Benutzerdetails hinzufügen")
                  End If

                  ' Trennzeichen vor weiteren Items
                  FiltertypEintrag(eFilterType.Arten_Standard, "Nach Artdaten", "Filter für Artdaten hinzufügen", True)
                  FiltertypEintrag(eFilterType.Arten_Steckbrief, "Nach Artensteckbriefdaten", "Filter für Artensteckbriefdaten hinzufügen")
                  FiltertypEintrag(eFilterType.Arten_Steckbrief_Memos, "Nach Artensteckbriefdaten (Memo)", "Filter für Artensteckbriefdaten (Memo) hinzufügen")
                  FiltertypEintrag(eFilterType.Arten_Phänogramm, "Nach Phänogrammdaten", "Filter für Phänogrammdaten hinzufügen")

                  FiltertypEintrag(eFilterType.Beobachter_Standard, "Nach Beobachterdaten", "Filter für Beobachterdaten hinzufügen", True)

                  FiltertypEintrag(eFilterType.Orte_Standard, "Nach Ortsdaten", "Filter für Ortsdaten hinzufügen", True)
                  FiltertypEintrag(eFilterType.Orte_Details, "Nach Ortsdetails", "Filter für Ortsdetails hinzufügen")
                  FiltertypEintrag(eFilterType.Orte_Ortstypen, "Nach Ortstypen", "Filter für Ortstypen hinzufügen")

               Case eFilterEntity.BatBase
                  FiltertypEintrag(eFilterType.Beobachtungen_Standard, "Nach Beobachtungsdaten", "Filter für Beobachtungsdaten hinzufügen")
                  Dim b As Integer

                  ' BatBase lists each multi-values field by caption after the
                  ' Beobachtungen_Standard entry, passing True as the last argument only for the
                  ' first field (b = 0). The caption also serves as the text that the string-tag
                  ' path in Ribbon_Clicked resolves as a field name.
                  For b = 0 To Me(eFilterType.BatBase_MultiValues).FilterFields.Count - 1
                     With Me(eFilterType.BatBase_MultiValues).FilterFields(b)
                        _Ribbon.AddDropButtonItem(_DropAddFilter,
                                                  .Caption,
                                                  Nothing,
                                                  .Caption,
                                                  False,
                                                  AddressOf Ribbon_Clicked,
                                                  b = 0)
                     End With
                  Next

               Case eFilterEntity.BirdBase
                  Dim b As Integer

                  ' BirdBase offers no Beobachtungen_Standard entry and passes False for every
                  ' field.
                  For b = 0 To Me(eFilterType.BirdBase_MultiValues).FilterFields.Count - 1
                     With Me(eFilterType.BirdBase_MultiValues).FilterFields(b)
                        _Ribbon.AddDropButtonItem(_DropAddFilter,
                                                  .Caption,
                                                  Nothing,
                                                  .Caption,
                                                  False,
                                                  AddressOf Ribbon_Clicked,
                                                  False)
                     End With
                  Next
            End Select
         End If

         ' The context menu needs _App for its icons. Without it the ribbon drop is rebuilt, but
         ' the grid menu is not.
         If _App Is Nothing Then Return

         ' Menu erzeugen
         _ContextMenu_Items = _MenuHelferItems.MenueAnlegen(GridGroupingEx)

         ' Menueeinträge erzeugen
         _MenuHelferItems.EintragAnlegen(_ContextMenu_Items, cContextMenu_Item_Edit, "Filterkriterium bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditColumnValue16), "Filtereintrag bearbeiten", AddressOf Menu_Clicked)
         _MenuHelferItems.EintragAnlegen(_ContextMenu_Items, cContextMenu_Item_Delete, "Filterkriterium löschen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete), "Ausgewählte Filtereinträge löschen", AddressOf Menu_Clicked)

         _MenuHelferItems.TrennerSetzen(cContextMenu_Item_Separator)

         _MenuHelferItems.EintragAnlegen(_ContextMenu_Items, cContextMenu_Item_All, "Filter für Beringungen und Wiederfunde", Nothing, "Filter für Beringungen und Wiederfunde anwenden", AddressOf Menu_Clicked)
         _MenuHelferItems.EintragAnlegen(_ContextMenu_Items, cContextMenu_Item_Beringung, "Filter nur für Beringungen", Nothing, "Filter nur für Beringungen anwenden", AddressOf Menu_Clicked)
         _MenuHelferItems.EintragAnlegen(_ContextMenu_Items, cContextMenu_Item_Wiederfunde, "Filter nur für Wiederfunde", Nothing, "Filter nur für Wiederfunde anwenden", AddressOf Menu_Clicked)

         GridGroupingEx.ContextMenuDev = _ContextMenu_Items
      End Sub


      ''' <summary>
      ''' When the menu opens, the flag entries and their separator are shown only for BatBase and
      ''' BirdBase. Edit is enabled for exactly one selected row and the other entries for at least
      ''' one, matching RefreshButtons.
      ''' </summary>
      Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
         ' Kontextmenüeinträge deaktivieren
         _MenuHelferItems.Eintrag(cContextMenu_Item_Separator).Visible = _FilterEntity = eFilterEntity.BatBase OrElse _FilterEntity = eFilterEntity.BirdBase
         _MenuHelferItems.Eintrag(cContextMenu_Item_All).Visible = _FilterEntity = eFilterEntity.BatBase OrElse _FilterEntity = eFilterEntity.BirdBase
         _MenuHelferItems.Eintrag(cContextMenu_Item_Beringung).Visible = _FilterEntity = eFilterEntity.BatBase OrElse _FilterEntity = eFilterEntity.BirdBase
         _MenuHelferItems.Eintrag(cContextMenu_Item_Wiederfunde).Visible = _FilterEntity = eFilterEntity.BatBase OrElse _FilterEntity = eFilterEntity.BirdBase

         _MenuHelferItems.Eintrag(cContextMenu_Item_Edit).Enabled = GridGroupingEx.AnzahlAusgewaehlt = 1
         _MenuHelferItems.Eintrag(cContextMenu_Item_Delete).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0

         _MenuHelferItems.Eintrag(cContextMenu_Item_All).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0
         _MenuHelferItems.Eintrag(cContextMenu_Item_Beringung).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0
         _MenuHelferItems.Eintrag(cContextMenu_Item_Wiederfunde).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0

      End Sub

      ''' <summary>
      ''' Formular schliessen
      ''' </summary>
      ''' <remarks></remarks>
      Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
         'Formular schliessen
         Me.DialogResult = DialogResult.Cancel
         Me.Close()
      End Sub

      ''' <summary>
      ''' Formular schliessen (Abfrage übernehmen)
      ''' </summary>
      ''' <remarks></remarks>
      Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
         ' Query prüfen
         If Not CheckQuery() Then Return

         ' Item-Collection sichern
         FilterItems.SaveProperties(cRegistryName, True, _App.Version.AppTitle, FilterEntity)

         ' Query bereitstellen
         _ResultQuery = GetQuery()

         ' Reached only after CheckQuery accepted the list. The criteria are saved under the
         ' current entity and ResultQuery is built before Close, so the clearing in FormClosing
         ' cannot affect them.
         Me.DialogResult = DialogResult.OK
         Me.Close()
      End Sub

      ''' <summary>
      ''' BatBase and BirdBase skip the checks. Other entities compare criteria by the key "type
      ''' value_field name", with any date-part suffix removed by GetFieldName. With AND, the first
      ''' repeated key triggers a question; with OR, the question appears as soon as a second
      ''' distinct key appears. Yes accepts the query and No keeps the dialog open. An empty list
      ''' returns True.
      ''' </summary>
      Private Function CheckQuery() As Boolean
         Dim oKey As String
         Dim oFieldName As String
         Dim sText As String

         Dim oFieldList As New List(Of String)

         If _FilterEntity = eFilterEntity.BatBase Then Return True
         If _FilterEntity = eFilterEntity.BirdBase Then Return True

         ' With AND, two criteria on the same field key usually cannot both match. For example,
         ' two conditions on one date field with different date parts reduce to the same key.
         If IsOpperatorAND Then
            For Each oKey In FilterItems.GUID_Items
               ' Fieldname String nach Muster «FilterType»_«FieldName
               oFieldName = CStr(FilterItems.Item(oKey).FilterType) & "_" & FilterItems.Item(oKey).FieldName

               ' FieldName bereinigen
               oFieldName = GetFieldName(oFieldName)

               ' Prüfen, ob die Spalte schon verwendet wird
               If (oFieldList.Contains(oFieldName)) Then
                  sText = "Sie haben den Verknüpfungstyp »UND« ausgewählt und in Ihrer Abfrage mehrfach das selbe Datenbankfeld ausgewählt." & vbNewLine &
                          vbNewLine &
                          "Diese Abfrage führt in der Regel zu keinem Filterergebnis." & vbNewLine &
                          vbNewLine &
                          "Möchten Sie diese Abfrage dennoch verwenden?"
                  If clsTaskDialog.ZeigeMeldung(Me,
                                               "Abfrage ohne Treffer?",
                                               sText,
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                     Return True
                  Else
                     Return False
                  End If
               Else
                  ' Feld in Liste eintragen
                  oFieldList.Add(oFieldName)
               End If
            Next
         Else
            For Each oKey In FilterItems.GUID_Items
               ' Fieldname String nach Muster «FilterType»_«FieldName
               oFieldName = CStr(FilterItems.Item(oKey).FilterType) & "_" & FilterItems.Item(oKey).FieldName

               ' FieldName bereinigen
               oFieldName = GetFieldName(oFieldName)

               ' Prüfen, ob die Spalte schon verwendet wurde
               If Not oFieldList.Contains(oFieldName) Then
                  oFieldList.Add(oFieldName)
               End If

               ' With OR, the question appears when criteria use different fields. Several
               ' criteria on one field share a single key and pass without asking.
               If oFieldList.Count > 1 Then
                  ' Meldung einblenden, wenn verschiedene Felder mit ODER verknüpft werden
                  sText = "Sie haben den Verknüpfungstyp »ODER« ausgewählt und in Ihrer Abfrage verschiedene Datenbankfelder ausgewählt." & vbNewLine &
                          vbNewLine &
                          "Möchten Sie diese Abfrage dennoch verwenden?"
                  If clsTaskDialog.ZeigeMeldung(Me,
                                               "Verknüpfung auf »UND« umstellen?",
                                               sText,
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                     Return True
                  Else
                     Return False
                  End If
               End If
            Next
         End If

         Return True
      End Function


      ''' <summary>
      ''' Reduces a "type_field" key to its part before the date-part suffix, dropping the character
      ''' just before "(". For example "3_Datum (Jahr)" has "(" at index 8, so Substring(0, 7) gives
      ''' "3_Datum". Keys without "(" are returned unchanged.
      ''' </summary>
      Private Function GetFieldName(FieldName As String) As String
         Dim iPos As Integer

         ' Fieldname String nach Muster «FilterType»_«FieldName»
         ' Prüfen, ob es sich um ein Datum mit Datumsteilstück handelt.
         iPos = FieldName.IndexOf("(")

         If iPos > -1 Then
            ' Alles abschneiden ab dem Datumsteilstück ab
            FieldName = FieldName.Substring(0, iPos - 1).Trim
         End If

         Return FieldName
      End Function


#End Region ' Ribbon-Steuerung

      ''' <summary>
      ''' Saves only splitter moves made by the user after initialization. Moves before InitControl,
      ''' without an application, or made by UebernehmeSQLHoehe are skipped.
      ''' </summary>
      Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
         If Not _IsInit OrElse _App Is Nothing Then Return

         If _StelltHoeheEin Then Return

         ' Splitterposition in Registry speichern
         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                     "SplitterSQL",
                                                     CStr(SplitterMain.SplitterPosition))
      End Sub


      ''' <summary>
      ''' A double-click on any cell edits the first selected criterion, with the same checks as the
      ''' Edit command.
      ''' </summary>
      Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
         EditSelectedItem()
      End Sub


      ''' <summary>
      ''' Lets the user pick an XML file, starting in the last used folder, and remembers the chosen
      ''' folder. It then writes the criteria and reports success or failure in a task dialog.
      ''' </summary>
      Private Sub ExportData()
         Dim oDialog As New Windows.Forms.SaveFileDialog

         With oDialog
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1

            .Title = "Filterdefinition speichern"

            .CheckPathExists = True

            .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                                           "LastConfigFolder", "")

            ' Standarderweiterung festlegen
            .DefaultExt = "*.xml"

            ' Dialog anzeigen
            If .ShowDialog(Me) <> DialogResult.OK Then Return
         End With

         ' Dateiname ermitteln
         Dim sFileName As String = oDialog.FileName
         ' The save call always passes "MultiBaseCS" and eFilterEntity.Beobachtungen, whatever
         ' FilterEntity is current.
         If sFileName = "" Then Return

         ' Ordner in Registry sichern
         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                     "LastConfigFolder", IO.Path.GetDirectoryName(sFileName))

         ' Filterdefinition in Datei speichern
         If FilterItems.SaveProperties(sFileName, False, "MultiBaseCS", eFilterEntity.Beobachtungen) Then
            clsTaskDialog.ZeigeMeldung(Me,
                                       "Filterdefinition gespeichert",
                                       "Die Filterdefinition wurde gespeichert.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
         Else
            clsTaskDialog.ZeigeMeldung(Me,
                                       "Filterdefinition nicht gespeichert",
                                       "Die Filterdefinition konnte nicht gespeichert werden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
         End If
      End Sub


      ''' <summary>
      ''' Mirrors ExportData with an open dialog and the same fixed "MultiBaseCS" and Beobachtungen
      ''' arguments. This routine does not clear the list before loading.
      ''' </summary>
      Private Sub ImportData()
         Dim oDialog As New Windows.Forms.OpenFileDialog

         With oDialog
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1

            .Title = "Filterdefinition laden"

            .CheckPathExists = True

            .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                                           "LastConfigFolder", "")

            ' Standarderweiterung festlegen
            .DefaultExt = "*.xml"

            ' Dialog anzeigen
            If .ShowDialog(Me) <> DialogResult.OK Then Return
         End With

         ' Dateiname ermitteln
         Dim sFileName As String = oDialog.FileName
         ' After the load attempt the grid is refreshed in both outcomes, so it shows whatever the
         ' collection holds afterwards.
         If sFileName = "" Then Return

         ' Ordner in Registry sichern
         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                     "LastConfigFolder", IO.Path.GetDirectoryName(sFileName))

         ' Filterdefinition aus Datei laden
         If FilterItems.LoadProperties(sFileName, False, "MultiBaseCS", eFilterEntity.Beobachtungen) Then
            ' Daten-Tabelle und Grid aktualisieren
            RefreshData()

            clsTaskDialog.ZeigeMeldung(Me,
                                       "Filterdefinition geladen",
                                       "Die Filterdefinition wurde geladen.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
         Else
            ' Daten-Tabelle und Grid aktualisieren
            RefreshData()

            clsTaskDialog.ZeigeMeldung(Me,
                                       "Filterdefinition nicht geladen",
                                       "Die Filterdefinition konnte nicht geladen werden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
         End If
      End Sub

      ''' <summary>
      ''' Loads the criteria saved for the current FilterEntity, so FilterEntity must be set before
      ''' the form is shown for the right list to appear. RefreshData then displays them.
      ''' </summary>
      Private Sub frmQueryBuilder_Shown(sender As Object, e As EventArgs) Handles Me.Shown
         If _App Is Nothing Then Return

         ' Filterkriterien aus Registry laden
         FilterItems.LoadProperties(cRegistryName, True, _App.Version.AppTitle, FilterEntity)

         ' Daten-Tabelle und Grid aktualisieren
         RefreshData()
      End Sub

      ''' <summary>
      ''' Keeps the Edit and Delete enablement in step with the grid selection.
      ''' </summary>
      Private Sub GridGroupingEx_SelectedRecordsChanged() Handles GridGroupingEx.SelectionChanged
         ' Buttons auffrischen
         RefreshButtons()
      End Sub


      ''' <summary>
      ''' Gibt alle geöffneten Dialoge frei.
      ''' </summary>
      ''' <param name="sender"></param>
      ''' <param name="e"></param>
      ''' <remarks></remarks>
      Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) Handles Me.Disposed
         ' Disposes the cached multi-values editor. The dialogs opened per call are disposed by
         ' their Using blocks.
         If _frmEditQueryMultiValues IsNot Nothing Then _frmEditQueryMultiValues.Dispose()
      End Sub
   End Class

End Namespace
