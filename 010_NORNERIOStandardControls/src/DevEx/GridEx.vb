' Declares the state and public events of a grid control that derives from ctlBase and wraps a
' DevExpress GridControl. The fields are lookup tables keyed by column name, row number, data type
' or editor, plus flags and counters around column width calculation and editing. Integer
' constants identify the context menu entries. Because it implements ISupportInitialize,
' designer-generated code brackets its property setup between BeginInit and EndInit.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports dBASE.NET
Imports DevExpress.Data.Browsing
Imports DevExpress.Data.Filtering
Imports DevExpress.Printing.Preview
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports OdsReaderWriter
Imports NORNERIO.Standard.DevEx

Namespace DevEx
Partial Public Class GridEx
  Inherits ctlBase
  Implements ISupportInitialize

  ''' <summary>
  ''' WithEvents lets methods of this class attach to the GridControl's events through Handles
  ''' clauses; assigning a new control moves those handlers to it.
  ''' </summary>
  Private WithEvents _GridDev As GridControl

  ' Hilfsvariablen für Breitenberechnung
  Private _RestbreiteLaeuft As Boolean
  Private _BreitenAutomatisch As Boolean
  Private _AnwenderGeste As Boolean

  ' Spalte zur nachgestellten Breitengleichung
  Private _AufgefuellteSpalte As GridColumn
  ''' <summary>
  ''' Holds an integer amount alongside _AufgefuellteSpalte; the column and the number are kept as a
  ''' pair.
  ''' </summary>
  Private _AufgefuelltUm As Integer
  Private _RestbreiteVorgemerkt As Boolean

  ' Interne Dictionarys zur Hinterlegung der Devexpress Items
  Private _DevBildlisten As Dictionary(Of String, ImageList)
  Private _DevEditoren As Dictionary(Of String, RepositoryItem)
  ''' <summary>
  ''' Maps one string to another rather than to the editor itself, so a name stored here has to
  ''' match a key in _DevEditoren to find a RepositoryItem.
  ''' </summary>
  Private _DevSpaltenEditor As Dictionary(Of String, String)
  Private _DevEditorGesperrt As RepositoryItemTextEdit
  ''' <summary>
  ''' Keyed by the RepositoryItem object itself, so each lookup needs the very editor instance used
  ''' as the key, not an equal-looking copy.
  ''' </summary>
  Private _DevKaestchenGesperrt As Dictionary(Of RepositoryItem, RepositoryItem)
  Private _DevMemoSpalten As List(Of String)
  Private _DevEditorMemo As RepositoryItemMemoExEdit
  Private _DevEditorMemoRuhe As RepositoryItemTextEdit
  Private _DevZellEditor As Dictionary(Of String, String)
  Private _DevZellKurzinfo As Dictionary(Of String, String)
  Private _DevZellBildnummer As Dictionary(Of String, String)
  Private _DevZellRandLinks As Dictionary(Of String, String)
  ''' <summary>
  ''' Widths are keyed by column name, while _FixedColumnWidths further down holds its own
  ''' name-keyed set of widths; the two tables are separate and can disagree.
  ''' </summary>
  Private _DevFesteBreiten As Dictionary(Of String, Integer)
  Private _DevFuellgewichte As Dictionary(Of String, Integer)
  Private _DevNichtAnlaufbar As List(Of String)

  ''' <summary>
  ''' Shared, so one value applies to every GridEx in the process; it starts as True, and changing
  ''' it on one grid changes it for all.
  ''' </summary>
  Public Shared Property TabUeberspringtSpalten As Boolean = True

  Private _FokusLaeuft As Boolean
  Private _TabRichtung As Integer
  Private _ZeilenRichtung As Integer
  Private _FuellgewichteLaufen As Boolean
  ''' <summary>
  ''' Keyed by an Integer row number, so a row colour only stays correct while that number still
  ''' refers to the same row.
  ''' </summary>
  Private _DevZeilenHintergrund As Dictionary(Of Integer, Color)

  ' Klassen für SpaltenState und FilterBarSchrift
  Private _Reg As clsRegistry
  Private _Res As clsRessourcen

  ' Sind Init-Vorgaengge abgeschlossen? Lade-Vorgang aktiv? Ist ein Recordset bereits selektiert worden?
  Private _IsInit As Boolean
  Private _LoadingInProgress As Boolean
  Private _SelectionInProgress As Boolean

  ' States-Key und Ini-Section (Registry des Entwicklers)
  Private _RegistryName As String
  Private _RegistryNameGebunden As String

  ' Interne Schlüsselfelder
  Private _DataBaseColumns As List(Of String)
  Private _StandardColumns As List(Of String)
  Private _AllColumns As List(Of String)
  Private _StandardColumnsIntern As List(Of String)
  Private _AllColumnsIntern As List(Of String)

  ' Spaltenbreiten Handling
  Private _FixedColumnWidths As Dictionary(Of String, Integer)
  ''' <summary>
  ''' Width tables keyed by a data Type rather than a column name, so one entry covers every column
  ''' of that type.
  ''' </summary>
  Private _FixedColumnWidthsType As Dictionary(Of Type, Integer)
  Private _MinimumColumnWidths As Dictionary(Of String, Integer)
  Private _MinimumColumnWidthsType As Dictionary(Of Type, Integer)

  ' Zuweisung von Spalten zu Kopfschriften (Vorgaben durch Anwender)
  Private _ColumnCaptionsUser As Dictionary(Of String, String)

  ' Wurde die FilterBar aktiviert?
  Private _IsShowFilterBar As Boolean

  ' Geordnete Liste der Spalten
  Private _SortedColumns As List(Of String)


  ' Zeilenstil in Instanz vorgeben
  Private _ListItemFont As eListItemFont
  Private _ListItemSize As eListItemSize

  ' Rahmen zeichnen?
  Private _RahmenSichtbar As Boolean

  ' Fusszeile anzeigen?
  Private _FusszeileSichtbar As Boolean
  Private _Fusszeilentext As String

  Private _IsUseAlternatingRowColor As Boolean
  Private _LastErrorMessage As String

  ' Gebundene Tabelle
  Private _ViewDataTable As DataTable

  ' Laufwerke hinzufügen (DBase-Dateien)
  Private _AllowDropDBFFiles As Boolean

  ' Mauskoordinaten für Zellenkontextmenü
  Private _Mouse_X As Integer
  Private _Mouse_Y As Integer

  ' Aufbereitungswerte für Zellen
  Private _CellStyles As SortedDictionary(Of Integer, clsCellStyle)

  ' Steuerungsmerkfälle
  Private _IsReadOnly As Boolean
  Private _MultiSelect As Boolean

  Private _ShowRowHeaders As Boolean

  ' Sollen die KontextMenü.Einträge eingehaengt werden
  Private _KurzinfoEingehaengt As Boolean

  ' Sperrzähler zur Ausserkraftsetzung von internen Events
  Private _Sperrtiefe As Integer

  ' Breiten müssen nach EndUpdate gerechnet werden
  Private _BreitenNachEndUpdate As Boolean

  ''' <summary>
  ''' ReadOnly fixes the dictionary reference after construction; its entries can still be added and
  ''' removed.
  ''' </summary>
  Private ReadOnly _AusdruecklicheBreiten As Dictionary(Of String, Integer)

  ''' <summary>
  ''' A fixed limit of 1000 rows, held as a constant so it cannot be changed at run time.
  ''' </summary>
  Private Const cAutomatischMaxZeilen As Integer = 1000

  Private _BildlaufWaagerecht As eBildlauf
  Private _BildlaufSenkrecht As eBildlauf
  Private _BreiteAusfuellen As eBreiteAusfuellen

  Private Const cDevMinWidthVorgabe As Integer = 20
  ''' <summary>
  ''' The Public constants here can be read from outside as GridEx.cBreiteJaNein and so on; the
  ''' Private ones are visible only inside this class.
  ''' </summary>
  Public Const cBreiteJaNein As Integer = 50
  Public Const cZugabeDatum As Integer = 20
  Public Const cRandSymbolLinks As Integer = 2
  Public Const cAbstandSymbolText As Integer = 4
  Public Const cBreiteSymbolspalte As Integer = 40
  Private Const cRandAnsicht As Integer = 2
  Public Const cBreiteZellRand As Integer = 3

  Private ReadOnly _SpaltenFormate As Dictionary(Of String, String)

  Private _FesteBreitenLaufen As Boolean
  ''' <summary>
  ''' A HashSet holds each GridColumn at most once, so adding a column twice has no further effect.
  ''' </summary>
  Private ReadOnly _FesteBreitenGesetzt As HashSet(Of GridColumn)

  Private _SortierenErlaubt As Boolean
  Private _EingefroreneSpalten As Integer

  Private _IsCanEditCell As Boolean
  Private _GruppenkopfBeschriftung As String

  Private _ZeilenkopfSymbol As ZeilenkopfSymbolHandler
  Private Const cZeilenkopfBreite As Integer = 24
  ''' <summary>
  ''' The % type character declares this field as Integer, and the $ on _LastContextMenuValue
  ''' declares a String.
  ''' </summary>
  Private _LastContextMenuRowIndex% ' Zeile bei letztem Rechtsklick
  Private _LastContextMenuColIndex% ' Spalte bei letztem Rechtsklick
  Private _LastContextMenuValue$ ' Wert bei letztem Rechtsklick

  Private ReadOnly _MenuHelfer As clsContextMenu

  ''' <summary>
  ''' There are two separate DXPopupMenu instances, so entries placed in one menu do not show up in
  ''' the other.
  ''' </summary>
  Private _ContextMenuInt As DXPopupMenu
  Private _ContextMenuDev As DXPopupMenu

#Region "Events und Delegates"

  ''' <summary>
  ''' The events below have no effect until a handler is attached; in Visual Basic, RaiseEvent with
  ''' no subscribers does nothing.
  ''' </summary>
  Public Event ZeilenzahlGeaendert As ZeilenzahlGeaendertEventHandler
  Public Event ContextMenuOeffnet As ContextMenuOeffnetEventHandler
  Public Event SelectionChanged As SelectionChangedEventHandler

  Public Event ShowColumnSelector As ShowColumnSelectorEventHandler

  Public Event RecordFiltersChanged As RecordFiltersChangedEventHandler

  Public Event TableControlMouseMove As TableControlMouseMoveEventHandler

  Public Event RemoveColumn As RemoveColumnEventHandler

  Public Event CellDoubleClick As CellDoubleClickEventHandler
  Public Event CellClick As CellClickEventHandler
  Public Event HeaderCellClick As HeaderCellClickEventHandler

  Public Event AddTraceLog As AddTraceLogEventHandler

  Public Event DeleteColumnSchema As DeleteColumnSchemaEventHandler
  Public Event SaveColumnSchema As SaveColumnSchemaEventHandler
  Public Event LoadColumnSchema As LoadColumnSchemaEventHandler
  Public Event RefreshGrid As RefreshGridEventHandler

  Public Event FilterBarValuesChanged As FilterBarValuesChangedEventHandler

  Public Event DFBFileLoaded As DFBFileLoadedEventHandler

  Public Event SpalteVerschoben As SpalteVerschobenEventHandler

  Public Event SpaltenbreiteGeaendert As SpaltenbreiteGeaendertEventHandler
  Public Event SortierungGeaendert As SortierungGeaendertEventHandler

  Public Event ZelleFormatieren As ZelleFormatierenEventHandler
  Public Event ZelltextFormatieren As ZelltextFormatierenEventHandler
  Public Event SpaltenbreiteGesucht As SpaltenbreiteGesuchtEventHandler
  Public Event TasteGedrueckt As TasteGedruecktEventHandler
  Public Event SchaltflaecheGeklickt As SchaltflaecheGeklicktEventHandler

  Public Event ZellEditorGesucht As ZellEditorGesuchtEventHandler

  Public Event BearbeitungBeginnt As BearbeitungBeginntEventHandler
  Public Event ZelleBearbeitet As ZelleBearbeitetEventHandler
  Public Event BearbeitungBeendet As BearbeitungBeendetEventHandler

  Public Event ZelleAnlaufbarGesucht As ZelleAnlaufbarGesuchtEventHandler

  Public Event MausTasteGedrueckt As MausTasteGedruecktEventHandler

  Public Event DataSourceChanged As DataSourceChangedEventHandler

#End Region

#Region "Properties"

  ''' <summary>
  ''' Context menu item ids run from 10001 to 10020 with 10009 not taken; every value is distinct,
  ''' so a new entry needs a number not already used here.
  ''' </summary>
  Private Const cCMenu_List_Sort_ASC As Integer = 10001
  Private Const cCMenu_List_Sort_DESC As Integer = 10002
  ''' <summary>
  ''' Separators get ids of their own, so each separator can be told apart from the items it
  ''' divides.
  ''' </summary>
  Private Const cCMenu_List_Sort_Seperator As Integer = 10003

  Private Const cCMenu_List_RemoveColumn As Integer = 10004
  Private Const cCMenu_List_RemoveColumn_Seperator As Integer = 10005


  Private Const cCMenu_List_ShowColumnSelector As Integer = 10006


  Private Const cCMenu_List_FilterBarEnabled_Seperator As Integer = 10007
  Private Const cCMenu_List_FilterBarEnabled As Integer = 10008

  ''' <summary>
  ''' The query and copy entries form one block of ids, 10010 to 10014, ending with their own
  ''' separator.
  ''' </summary>
  Private Const cCMenu_List_Items_AddToQuery As Integer = 10010
  Private Const cCMenu_List_Items_Copy As Integer = 10011
  Private Const cCMenu_List_Items_ClearQuery As Integer = 10012
  Private Const cCMenu_List_Items_ClearAllQuery As Integer = 10013
  Private Const cCMenu_List_Items_Query_Seperator As Integer = 10014

  ''' <summary>
  ''' The ids for column schema save, load and delete sit next to the ones for setting column widths
  ''' and renaming a column.
  ''' </summary>
  Private Const cCMenu_List_ColumnSchema As Integer = 10015
  Private Const cCMenu_List_ColumnSchemaSave As Integer = 10016
  Private Const cCMenu_List_ColumnSchemaLoad As Integer = 10017
  Private Const cCMenu_List_ColumnSchemaDelete As Integer = 10018
  Private Const cCMenu_List_SetColumnWidths As Integer = 10019
  Private Const cCMenu_List_RenameColumn As Integer = 10020

  ''' <summary>
  ''' No values are given, so Visual Basic numbers the members in order: CopyPaste is 0 and
  ''' AddToQueryFixed is 3.
  ''' </summary>
  Private Enum eKontextMenuAllowed
    CopyPaste
    AddToQueryNot
    AddToQueryFree
    AddToQueryFixed
  End Enum






  Private _AllowUserResizeColumns As Boolean

  Private _AllowUserFilterColumns As Boolean





  ''' <summary>
  ''' Holds captions separately from _ColumnCaptionsUser, so the captions set in code and those
  ''' chosen by the user are stored apart.
  ''' </summary>
  Private _ColumnCaptions As Dictionary(Of String, String)

  Private _IsUseGridLines As Boolean











  ''' <summary>
  ''' Shared defaults for all instances: Small row size and Microsoft Sans Serif font unless
  ''' changed. The per-instance _ListItemSize and _ListItemFont are separate fields.
  ''' </summary>
  Private Shared _VorgabeListItemSize As eListItemSize = eListItemSize.Small
  Private Shared _VorgabeListItemFont As eListItemFont = eListItemFont.MicrosoftSansSerif

#End Region

End Class
End Namespace
