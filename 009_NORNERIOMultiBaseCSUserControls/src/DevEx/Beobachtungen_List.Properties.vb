' Holds the state and public properties of a DevExpress grid control that lists observation
' records. Its fields keep the context-menu helpers, popup menus, filter bar, column-selection
' form, observation list object and application object, several of them declared WithEvents. The
' properties either pass straight through to the grid or the Beobachtungen member, or read the
' grid rows into lists of clsBeobachtungData. The application object _App must be assigned before
' SearchFile or IsUseSimpleSyntaxHelp is read, because both use it without a Nothing check.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsApplicationBase
Imports NORNERIO.Standard.BaseClasses.ctlApplicationBase
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects


Imports NORNERIO.Standard.Components.clsGlobalFunctions


Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList.eFilterModus
Imports NORNERIO.Standard.Controls.DevEx.ctlBase


Namespace DevEx
Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Public Event MoveItemsToBasket As MoveItemsToBasketEventHandler
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler

    ''' <summary>
    ''' Each popup menu has its own clsContextMenu helper, created together with the control, so the
    ''' menus never share one helper instance.
    ''' </summary>
    Private _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu()
    Private _MenuHelferSQL As New NORNERIO.Standard.DevEx.clsContextMenu()
    ''' <summary>
    ''' The popup menus start as Nothing; because they are WithEvents, any Handles clauses for them
    ''' attach automatically once an instance is assigned.
    ''' </summary>
    Private WithEvents _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private WithEvents _ContextMenuSQLList As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private WithEvents _ContextMenuFilterBar As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private WithEvents _ContextMenuPapierkorb As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private WithEvents _ColSelection As NORNERIO.Standard.Controls.DevEx.frmColumnSelection = Nothing
    Private WithEvents _FilterBar As NORNERIO.Standard.Controls.DevEx.FilterBarEx = Nothing
    Private _MenuHelferFilter As New NORNERIO.Standard.DevEx.clsContextMenu()
    Private _MenuHelferPapierkorb As New NORNERIO.Standard.DevEx.clsContextMenu()
    ''' <summary>
    ''' The observation list object starts as Nothing; LastServerResponseTime guards against that,
    ''' while the forwarding properties below do not touch this field directly.
    ''' </summary>
    Private WithEvents _Beobachtungen As clsBeobachtungenList = Nothing
    ''' <summary>
    ''' SearchFile and IsUseSimpleSyntaxHelp dereference this without checking, so reading them
    ''' before it is set throws a NullReferenceException.
    ''' </summary>
    Private WithEvents _App As clsApplication = Nothing
    Private _IsInit As Boolean = False
    Private _IsInitEditControl As Boolean = False
    Private _IsFilterPrepared As Boolean = False
    ''' <summary>
    ''' Unlike the other flags, the context menu starts enabled.
    ''' </summary>
    Private _IsContextMenuEnabled As Boolean = True
    ''' <summary>
    ''' Exposed unchanged through MustReload; this property has no side effects when set.
    ''' </summary>
    Private _MustReload As Boolean = False

    Private _KategorieIconsField As String = ""
    Private _ExportTabName As String = "Beobachtungen"
    Private _ExportFileName As String = "Beobachtungen"
    Private _TrefferText As String = ""

    Private _IsSQLQuery As Boolean = False
    ''' <summary>
    ''' Has no storage of its own: getting and setting go directly to the grid's TopRowIndex, so the
    ''' value always reflects the grid's current scroll position.
    ''' </summary>
    Public Property TopRowIndex As Integer
        Get
            Return Me.GridGroupingControl.TopRowIndex
        End Get
        Set(value As Integer)
            Me.GridGroupingControl.TopRowIndex = value
        End Set
    End Property

    Public ReadOnly Property BottomRowIndex As Integer
        Get
            Return Me.GridGroupingControl.BottomRowIndex
        End Get
    End Property

    ''' <summary>
    ''' Starts as an empty string until a value is assigned to _TrefferText.
    ''' </summary>
    Public ReadOnly Property TrefferText As String
        Get
            Return _TrefferText
        End Get
    End Property
    Private _CanShowFilterBar As Boolean = False
    Private _LastUsedQuery As String = ""
    Private _FilterBar_HasBatBaseItems As Boolean = False
    Private _SelectionInProgress As Boolean = False

#Region "構造"

    Public Sub New()


        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Private WithEvents _Dataset As DataSet = Nothing
#End Region

#Region "Neue Geschichten zum Suchdialog"

    ''' <summary>
    ''' Creates the search form lazily and at most once per application object registry. The first
    ''' read builds a frmSearchFile for _App and registers it under eObjects.frmSearchFile. Every
    ''' later read, including reads from other code sharing the same _App, returns that registered
    ''' instance.
    ''' </summary>
    Private ReadOnly Property SearchFile As frmSearchFile
        Get
            If Not _App.Objects.Exists(eObjects.frmSearchFile) Then
                Dim x As New frmSearchFile(_App)
                _App.Objects.AddObject(eObjects.frmSearchFile, x)
            End If
            Return _App.Objects.GetObject(eObjects.frmSearchFile)
        End Get
    End Property
    Private WithEvents _ImageList_KategorieIcons As ImageList = Nothing
    Private WithEvents _ImageList_Liste As ImageList = Nothing

#End Region

#Region "Properties"

    ''' <summary>
    ''' Cache and loaded flag for IsUseSimpleSyntaxHelp, so the registry is read at most once per
    ''' control instance.
    ''' </summary>
    Private _IsUseSimpleSyntaxHelpCache As Boolean = False
    Private _IsUseSimpleSyntaxHelpLoaded As Boolean = False
    Public Property IsUseSimpleSyntaxHelp As Boolean
        Get
            ' On the first read the registry value is loaded with "0" as its default. The string
            ' is converted implicitly to Boolean, so "1" gives True and "0" gives False.
            If Not _IsUseSimpleSyntaxHelpLoaded Then
                _IsUseSimpleSyntaxHelpCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseSimpleSyntaxHelp", "0")
                _IsUseSimpleSyntaxHelpLoaded = True
            End If
            Return _IsUseSimpleSyntaxHelpCache
        End Get
        Set(value As Boolean)
            ' Setting the property updates the cache and marks it loaded before saving, so a later
            ' Get returns the new value without reading the registry again.
            _IsUseSimpleSyntaxHelpCache = value
            _IsUseSimpleSyntaxHelpLoaded = True
            ' IIf converts the Boolean back into the "1"/"0" string form that the getter expects
            ' to read.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseSimpleSyntaxHelp", IIf(value, "1", "0"))
        End Set
    End Property

    ''' <summary>
    ''' DisableUserSQL, NoFalse, NoIntern and OnlyProtected keep no state here; each one reads and
    ''' writes the matching property of the Beobachtungen member.
    ''' </summary>
    Public Property DisableUserSQL As Boolean
        Get
            Return Beobachtungen.DisableUserSQL
        End Get
        Set(value As Boolean)
            Beobachtungen.DisableUserSQL = value
        End Set
    End Property
    Public Property NoFalse As Boolean
        Get
            Return Beobachtungen.NoFalse
        End Get
        Set(value As Boolean)
            Beobachtungen.NoFalse = value
        End Set
    End Property
    Public Property NoIntern As Boolean
        Get
            Return Beobachtungen.NoIntern
        End Get
        Set(value As Boolean)
            Beobachtungen.NoIntern = value
        End Set
    End Property
    Public Property OnlyProtected As Boolean
        Get
            Return Beobachtungen.OnlyProtected
        End Get
        Set(value As Boolean)
            Beobachtungen.OnlyProtected = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string when the grid has no column names, and otherwise the first entry of
    ''' SpaltenNamen.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            If GridGroupingControl.SpaltenNamen.Count = 0 Then
                Return ""
            End If
            Return GridGroupingControl.SpaltenNamen.Item(0)
        End Get
    End Property

    Public ReadOnly Property LastServerResponseTime As Double
        Get
            ' Before the list object is assigned this returns 0, which callers cannot tell apart
            ' from a measured response time of zero.
            If _Beobachtungen Is Nothing Then
                Return 0
            End If
            Return _Beobachtungen.LastServerResponseTime
        End Get
    End Property

    Public Property MustReload As Boolean
        Get
            Return _MustReload
        End Get
        Set(value As Boolean)
            _MustReload = value
        End Set
    End Property
    Public ReadOnly Property HasFilterBarValues As Boolean
        Get
            Return GridGroupingControl.HasFilterBarValues
        End Get
    End Property

    ''' <summary>
    ''' Turns each filter item into a string through its ToString method, keeping the order of
    ''' FilterItems.
    ''' </summary>
    Public ReadOnly Property FilterItems_List As List(Of String)
        Get
            Return Me.FilterItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property

    Public ReadOnly Property FilterItems As List(Of clsBeobachtungData)
        Get
            Return Me.Beobachtungen.FilterItems
        End Get
    End Property

    Public ReadOnly Property ListItems_List As List(Of String)
        Get
            Return Me.ListItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list from every grid row on each read, so repeated reads repeat the work and
    ''' return separate lists.
    ''' </summary>
    Public ReadOnly Property ListItems As List(Of clsBeobachtungData)
        Get
            Dim Liste As New List(Of clsBeobachtungData)

            ' All 16 columns are required: if any one of them is missing, an empty list is
            ' returned instead of partial records.
            If Not GridGroupingControl.Column_Contains("ID_Daten") Then Return Liste
            If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Art") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Nachweissicherheit") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Qualitaet") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Jahr") Then Return Liste
            If Not GridGroupingControl.Column_Contains("xWGS84") Then Return Liste
            If Not GridGroupingControl.Column_Contains("yWGS84") Then Return Liste
            If Not GridGroupingControl.Column_Contains("MTB") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Raster") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEACellCode") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEARaster") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEA1CellCode") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Toleranz") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Art_Deutsch") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Art_Wissenschaftlich") Then Return Liste


            ' When the grid has zero rows, the loop does not run and the empty list is returned.
            For i = 0 To GridGroupingControl.AnzahlZeilen - 1
                Dim Row = GridGroupingControl.Zeile(i)
                ' NZ replaces database nulls with defaults before conversion. IDs, year and cell
                ' codes go through CDbl, and the coordinates go through CDbl_DE. Raster and
                ' LAEARaster default to the number 0, so a null becomes the string "0" rather than
                ' "". The constructor receives ID_Toleranz before MTB, which differs from the
                ' order of the column checks above.
                Liste.Add(New clsBeobachtungData(
                          CDbl(NZ(Row.Item("ID_Daten"), 0)),
                          NZ(Row.Item("GUID_Daten"), "").ToString,
                          CDbl(NZ(Row.Item("ID_Art"), 0)),
                          CDbl(NZ(Row.Item("ID_Nachweissicherheit"), 0)),
                          CDbl(NZ(Row.Item("ID_Qualitaet"), 0)),
                          CDbl(NZ(Row.Item("Jahr"), 0)),
                          CDbl_DE(NZ(Row.Item("xWGS84"), 0)),
                          CDbl_DE(NZ(Row.Item("yWGS84"), 0)),
                          CDbl(NZ(Row.Item("ID_Toleranz"), 0)),
                          CDbl(NZ(Row.Item("MTB"), 0)),
                          CStr(NZ(Row.Item("Raster"), 0)),
                          CDbl(NZ(Row.Item("LAEACellCode"), 0)),
                          CStr(NZ(Row.Item("LAEARaster"), 0)),
                          CDbl(NZ(Row.Item("LAEA1CellCode"), 0)),
                          CStr(NZ(Row.Item("Art_Deutsch"), "")),
                          CStr(NZ(Row.Item("Art_Wissenschaftlich"), ""))))
            Next
            Return Liste

        End Get
    End Property


    Public ReadOnly Property FilterdListItems_List As List(Of String)
        Get
            Return Me.FilterdListItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property

    ''' <summary>
    ''' Works like ListItems, but covers only the rows left visible by the grid's current filter,
    ''' and it requires the same 16 columns.
    ''' </summary>
    Public ReadOnly Property FilterdListItems As List(Of clsBeobachtungData)
        Get
            Dim Liste As New List(Of clsBeobachtungData)

            If Not GridGroupingControl.Column_Contains("ID_Daten") Then Return Liste
            If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Art") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Nachweissicherheit") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Qualitaet") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Jahr") Then Return Liste
            If Not GridGroupingControl.Column_Contains("xWGS84") Then Return Liste
            If Not GridGroupingControl.Column_Contains("yWGS84") Then Return Liste
            If Not GridGroupingControl.Column_Contains("MTB") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Raster") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEACellCode") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEARaster") Then Return Liste
            If Not GridGroupingControl.Column_Contains("ID_Toleranz") Then Return Liste
            If Not GridGroupingControl.Column_Contains("LAEA1CellCode") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Art_Deutsch") Then Return Liste
            If Not GridGroupingControl.Column_Contains("Art_Wissenschaftlich") Then Return Liste

            ' The loop counts filtered rows only; with no filter active, AnzahlZeilenGefiltert
            ' presumably matches the full row count.
            For i = 0 To GridGroupingControl.AnzahlZeilenGefiltert - 1
                ' Each filtered position is first translated into a grid row number. For example,
                ' if the filter leaves three rows, i runs from 0 to 2, and each i is mapped
                ' through ZeilennummerAusGefilterter before Zeile reads the row.
                Dim Row = GridGroupingControl.Zeile(GridGroupingControl.ZeilennummerAusGefilterter(i))
                Liste.Add(New clsBeobachtungData(
                          CDbl(NZ(Row.Item("ID_Daten"), 0)),
                          NZ(Row.Item("GUID_Daten"), "").ToString,
                          CDbl(NZ(Row.Item("ID_Art"), 0)),
                          CDbl(NZ(Row.Item("ID_Nachweissicherheit"), 0)),
                          CDbl(NZ(Row.Item("ID_Qualitaet"), 0)),
                          CDbl(NZ(Row.Item("Jahr"), 0)),
                          CDbl_DE(NZ(Row.Item("xWGS84"), 0)),
                          CDbl_DE(NZ(Row.Item("yWGS84"), 0)),
                          CDbl(NZ(Row.Item("ID_Toleranz"), 0)),
                          CDbl(NZ(Row.Item("MTB"), 0)),
                          CStr(NZ(Row.Item("Raster"), 0)),
                          CDbl(NZ(Row.Item("LAEACellCode"), 0)),
                          CStr(NZ(Row.Item("LAEARaster"), 0)),
                          CDbl(NZ(Row.Item("LAEA1CellCode"), 0)),
                          CStr(NZ(Row.Item("Art_Deutsch"), "")),
                          CStr(NZ(Row.Item("Art_Wissenschaftlich"), ""))))
            Next
            ' Returns the list in the order of the filtered positions, or an empty list if a
            ' required column is missing.
            Return Liste

        End Get
    End Property


    Private _IsShowSQLFilterCache As Boolean = False
    Private _IsShowSQLFilterLoaded As Boolean = False

    ''' <summary>
    ''' Turns each selected item into a string through its ToString method, in the order of
    ''' SelectedListItems.
    ''' </summary>
    Public ReadOnly Property SelectedListItems_List As List(Of String)
        Get
            Return Me.SelectedListItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property


#End Region

End Class
End Namespace
