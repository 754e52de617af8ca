Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports NORNERIO.Standard.BaseClasses.Enums

Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout.Utils

Namespace DevEx

 ''' <summary>
 ''' Search bar over a DataTable. FilterChanged drives the BindingSource filter, and WhereClause
 ''' gives the same search as database SQL for the chosen DBMS.
 ''' </summary>
 Public Class SimpleFilterBar
  Inherits ctlBase

#Region "Events"

  Public Event FilterChanged(ByVal FilterText As String, ByVal FilterField As String)
  Public Event BindingSourceChanged(ByVal BindingSource As BindingSource)
  ''' <summary>
  ''' Raised for Up and Down in the search text so the host list can move its selection. The keys
  ''' are then marked handled.
  ''' </summary>
  Public Event ListeNavigieren(ByVal e As KeyEventArgs)

#End Region

#Region "Fields"

  Private _BarManager As DevExpress.XtraBars.BarManager

  Private WithEvents _MenuWildcard As DevExpress.XtraBars.PopupMenu

  Private _MenuEintraege As New Dictionary(Of Integer, DevExpress.XtraBars.BarCheckItem)

  ''' <summary>
  ''' True only while HakenSetzen sets the checks from code, so MenuEintrag_CheckedChanged ignores
  ''' those changes and does not set WildCardModus again.
  ''' </summary>
  Private _SetzeHaken As Boolean

  ''' <summary>
  ''' Root padding saved the first time the header is hidden, so it can be restored when the header
  ''' is shown again.
  ''' </summary>
  Private _InnenrandMitKopf As DevExpress.XtraLayout.Utils.Padding
  Private _InnenrandGemerkt As Boolean

  Private _Binding As BindingSource = Nothing

  ''' <summary>
  ''' Set by SuchtextSetzen so that writing the text from code does not start the search timer.
  ''' </summary>
  Private _UnterdrueckeSuche As Boolean = False

#End Region

#Region "Objekte"

#Region "Konstanten"

  ' Kennungen für Menueinträge
  Private Const cCMenu_Wildcard_Keine As Integer = 10001
  ''' <summary>
  ''' These ids are the keys of _MenuEintraege and the Tag of each menu item, so they must stay
  ''' distinct.
  ''' </summary>
  Private Const cCMenu_Wildcard_Vorn As Integer = 10002
  Private Const cCMenu_Wildcard_Hinten As Integer = 10003
  Private Const cCMenu_Wildcard_VornUndHinten As Integer = 10004

  ' Entspricht dem Eintrag, wenn in allen Feldern gesucht wird
  Private Const cAlleFelder = "- Alle Felder -"

  ' Kopfknöpfe
  Private Const cKnopfTrefferText As String = "Trefferzahl"
  ''' <summary>
  ''' Key used both to find the header button and to identify its click in Root_CustomButtonClick.
  ''' </summary>
  Private Const cKnopfWildcard As String = "Platzhaltermodus"

#End Region

#Region "Enumerationen"

  ''' <summary>
  ''' The names say where the wildcard goes. Vorn gives '%x' ("ends with") and Hinten gives 'x%'
  ''' ("begins with").
  ''' </summary>
  Public Enum eWildCardModus
    Keine = 1
    Vorn = 2
    Hinten = 3
    VornUndHinten = 4
  End Enum

#End Region

#End Region

#Region "Konstruktor"

  Public Sub New()
    InitializeComponent()

    Me.AutoMinimumSize = True
    If Not IsThemeActivated() Then Me.BackgroundColor = Color.FromKnownColor(KnownColor.Control)

    ' Numerische Datentypen
    _NumericColumns.Clear()
    ' Stored as full type names such as "System.Int32" because IsColNumeric compares them with
    ' DataType.ToString.
    _NumericColumns.Add(GetType(Byte).ToString)
    _NumericColumns.Add(GetType(Decimal).ToString)
    _NumericColumns.Add(GetType(Double).ToString)
    _NumericColumns.Add(GetType(Short).ToString)
    _NumericColumns.Add(GetType(Integer).ToString)
    _NumericColumns.Add(GetType(Long).ToString)
    _NumericColumns.Add(GetType(SByte).ToString)
    _NumericColumns.Add(GetType(Single).ToString)
    _NumericColumns.Add(GetType(UShort).ToString)
    _NumericColumns.Add(GetType(UInteger).ToString)
    _NumericColumns.Add(GetType(ULong).ToString)

    ' The buttons must exist before AllowChangeWildCardModus can find the wildcard button.
    ' MenuWildcardAnlegen sets the initial checks.
    KopfschaltflaechenAnlegen()
    MenuWildcardAnlegen()
  End Sub

#End Region

#Region "Eigenschaften"

  ''' <summary>
  ''' Gibt an, welches Datenbanksystem verwendet wird
  ''' </summary>
  Public Property DBMS() As eDBMS

  ''' <summary>
  ''' Gibt an, ob Klammern bei der Suche ausgewertet werden
  ''' </summary>
  Public Property AllowKlammern() As Boolean = True

  ''' <summary>
  ''' Gibt an, ob ein Binding ausgegeben werden soll
  ''' </summary>
  Public Property ReturnBindingSource() As Boolean = True

  ''' <summary>
  ''' Gewünschte Höhe des Steuerelements
  ''' </summary>
  Public Overrides ReadOnly Property GewuenschteHoehe() As Integer
    Get
      ' Falls back to the base height until the layout exists and reports a real height.
      If Me.LayoutMain Is Nothing Then Return MyBase.GewuenschteHoehe

      Dim Groesse As System.Drawing.Size = Me.LayoutMain.GetPreferredSize(System.Drawing.Size.Empty)
      If Groesse.Height < 1 Then Return MyBase.GewuenschteHoehe

      ' Adds the border, the gap between Height and ClientSize.Height. Example: preferred 77,
      ' Height 79, client 77 gives 79.
      Return Groesse.Height + (Me.Height - Me.ClientSize.Height)
    End Get
  End Property

#End Region

#Region "Eigenschaften - Laufzeit"

  Private _BindingSourceAdditionalFilter As String = ""

  ''' <summary>
  ''' Wird zusätzlich an die Bindingsource weitergegeben und dort als Filter eingesetzt.
  ''' </summary>
  Public Property BindingSourceAdditionalFilter As String
    Get
      Return _BindingSourceAdditionalFilter
    End Get
    Set(value As String)
      ' value must not be Nothing. A value that differs only by surrounding blanks causes no
      ' refilter.
      If value.Trim = _BindingSourceAdditionalFilter.Trim Then Exit Property

      _BindingSourceAdditionalFilter = value.Trim
      SetNewFilterInt()
    End Set
  End Property

  Private _AutoStartSearch As Boolean = True

  ''' <summary>
  ''' Gibt an, ob die Suche unmittelbar nach Eingabe startet.
  ''' </summary>
  Public Property AutoStartSearch As Boolean
    Get
      Return _AutoStartSearch
    End Get
    Set(value As Boolean)
      _AutoStartSearch = value
      ' The search button is only needed when the search does not start by itself.
      Me.txtSuchtext.IsButtonVisible = Not _AutoStartSearch
    End Set
  End Property

  Private _AllowChangeWildCardModus As Boolean = False

  ''' <summary>
  ''' Kennzeichen, ob ein Umschalten des Wildcard-Modus erlaubt ist.
  ''' </summary>
  Public Property AllowChangeWildCardModus As Boolean
    Get
      Return _AllowChangeWildCardModus
    End Get
    Set(value As Boolean)
      _AllowChangeWildCardModus = value

      Dim oButton As GroupBoxButton = Kopfschaltflaechen.Knopf(Me.Root, cKnopfWildcard)
      If oButton IsNot Nothing Then oButton.Visible = _AllowChangeWildCardModus
    End Set
  End Property

  Private _WildCardModus As eWildCardModus = eWildCardModus.VornUndHinten

  ''' <summary>
  ''' Wildcard-Markierungen
  ''' </summary>
  Public Property WildCardModus() As eWildCardModus
    Get
      Return _WildCardModus
    End Get
    Set(value As eWildCardModus)
      ' Returning early on an equal value avoids a second FilterChanged.
      If _WildCardModus = value Then Exit Property

      _WildCardModus = value
      ' The menu checks are set before filtering so the popup matches the mode.
      HakenSetzen()
      SetNewFilterInt()
    End Set
  End Property

  ''' <summary>
  ''' Entspricht dem Suchtext
  ''' </summary>
  Public Property FilterText() As String
    Get
      Return Me.txtSuchtext.Value
    End Get
    Set
      Me.txtSuchtext.Value = Value
    End Set
  End Property

  ''' <summary>
  ''' Das BindingSource, das gefiltert wird.
  ''' </summary>
  Public ReadOnly Property BindingSource() As BindingSource
    Get
      ' Reading this property rebuilds and applies the filter every time. It returns Nothing when
      ' there is no table or ReturnBindingSource is False.
      If SetBindingSource(Me.txtSuchtext.Value, Me.GewaehltesFeld()) = True Then
        Return Me._Binding
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gibt das Feld zurück, für welches momentan die Filterung ausgeführt wird
  ''' </summary>
  Public ReadOnly Property Suchfeld() As String
    Get
      Return GetFieldName(Me.GewaehltesFeld)
    End Get
  End Property

  ''' <summary>
  ''' Gibt die Where-Clausel zurück
  ''' </summary>
  Public ReadOnly Property WhereClause() As String
    Get
      If _DataTable Is Nothing Then
        Return ""
      Else
        ' Database form: mapped field names without brackets, with DBMS-specific booleans, GUIDs
        ' and case handling.
        Return GetWhereClause(Me.txtSuchtext.Value, Me.GewaehltesFeld(), True)
      End If
    End Get
  End Property

#End Region

#Region "Eigenschaften - Design"

  ''' <summary>
  ''' Datentabelle, in der die Spaltennamen abgeglichen werden
  ''' </summary>
  Private _DataTable As DataTable

  ''' <summary>
  ''' Gibt das Datatable zurück. Gesetzt wird es über SetDataTable.
  ''' </summary>
  Public ReadOnly Property DataTable() As DataTable
    Get
      Return _DataTable
    End Get
  End Property

  ''' <summary>
  ''' Liste aller Zahlendatentypen
  ''' </summary>
  Private ReadOnly _NumericColumns As New List(Of String)

  ''' <summary>
  ''' Kennzeichen, dass der Fensterinhalt geladen wird. Es werden keine Filter gesetzt, während
  ''' das Fenster lädt.
  ''' </summary>
  Private _IsLoading As Boolean = True

#End Region

#Region "Methoden - Öffentlich"

  ''' <summary>
  ''' Gibt die Datentabelle frei
  ''' </summary>
  Public Sub ClearDataTable()
    If _DataTable IsNot Nothing Then
      ' Disposes the table itself, not only the reference, so the caller must not use it
      ' afterwards.
      _DataTable.Dispose()
      _DataTable = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Legt die Datentabelle fest und baut die Spaltenliste auf
  ''' </summary>
  Public Sub SetDataTable(ByVal NewDataTable As DataTable, ByVal PreserveFilters As Boolean)
    ' The field is written directly rather than through the property, so clearing it raises no
    ' filter event.
    _DataTable = NewDataTable
    If PreserveFilters = False Then _BindingSourceAdditionalFilter = ""

    ' InitDataTable also ends the loading state. Until the first call, SetNewFilterInt does
    ' nothing.
    InitDataTable(PreserveFilters)
  End Sub

  ''' <summary>
  ''' Setzt den Fokus in den Suchtext
  ''' </summary>
  Public Sub SetFocusToFilterText()
    Me.txtSuchtext.Focus()
  End Sub

  ''' <summary>
  ''' Wendet den aktuellen Suchtext an
  ''' </summary>
  Public Sub ApplyFilterText()
    SetNewFilterInt()
  End Sub

#End Region

End Class

End Namespace
