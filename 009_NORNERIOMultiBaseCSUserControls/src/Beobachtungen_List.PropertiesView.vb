' Exposes the list control's settings as properties, most of which forward to contained controls:
' the grid's table control for scroll position, the header panel, label and picture box for header
' appearance, and the Beobachtungen object for filter flags and filtered items. A few properties
' keep their own state in backing fields: a reload flag, a hit text, and a registry-backed
' syntax-help option that is read lazily and written through on set. The search form is created
' once and stored in the application's object registry, so later reads return that shared
' instance.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Controls

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

    Public Property TopRowIndex() As Integer
        Get
            Return GridGroupingControl.TableControl.TopRowIndex
        End Get
        Set(ByVal value As Integer)
            GridGroupingControl.TableControl.TopRowIndex = value
        End Set
    End Property
    Public ReadOnly Property BottomRowIndex() As Integer
        Get
            ' Adds the number of visible rows to the top row index without clamping to the row
            ' count; for example, top row 10 with 20 visible rows gives 30.
            Return GridGroupingControl.TableControl.TopRowIndex + GridGroupingControl.TableControl.ViewLayout.VisibleRows
        End Get
    End Property
    Public Property HeaderBackColor As Color
        Get
            ' Only Color1 is returned, because the setter keeps Color1 and Color2 equal.
            Return PanelHeader.StateNormal.Color1
        End Get
        Set(ByVal Value As Color)
            ' Setting both gradient colors to the same value gives a solid header, and the picture
            ' box gets the same back color so the image area matches the panel.
            PanelHeader.StateNormal.Color1 = Value
            PanelHeader.StateNormal.Color2 = Value
            picHeader.BackColor = Value
        End Set
    End Property
    Public Property HeaderText As String
        Get
            Return lblHeader.Text
        End Get
        Set(ByVal value As String)
            lblHeader.Text = value
        End Set
    End Property
    Public Property HeaderImage As Image
        Get
            Return picHeader.Image
        End Get
        Set(ByVal value As Image)
            picHeader.Image = value
        End Set
    End Property
    Public Property HeaderHeight As Integer
        Get
            Return PanelHeader.Height
        End Get
        Set(ByVal value As Integer)
            PanelHeader.Height = value
        End Set
    End Property
    Public Property HeaderImageWidth As Integer
        Get
            Return picHeader.Width
        End Get
        Set(ByVal value As Integer)
            picHeader.Width = value
        End Set
    End Property
    Public Property HeaderVisible As Boolean
        Get
            Return PanelHeader.Visible
        End Get
        Set(ByVal value As Boolean)
            PanelHeader.Visible = value
        End Set
    End Property
    Public ReadOnly Property TrefferText As String
        Get
            Return _TrefferText
        End Get
    End Property
    Private ReadOnly Property SearchFile As frmSearchFile
        Get
            Dim MyForm As frmSearchFile
            ' On first access the form is created and registered under the SearchFile key. Every
            ' access, including the first, then returns the registered object, so all callers
            ' share one instance.
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchFile) Then
                MyForm = New frmSearchFile(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchFile, MyForm)
            End If
            Return _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchFile)
        End Get
    End Property

    Public Property IsUseSimpleSyntaxHelp() As Boolean
        Get
            ' The registry is read only once, on first access, with a default of "0", which CBool
            ' turns into False. Later reads use the cached value.
            If Not _IsUseSimpleSyntaxHelpLoaded Then
                _IsUseSimpleSyntaxHelpCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseSimpleSyntaxHelp", "0"))
                _IsUseSimpleSyntaxHelpLoaded = True
            End If
            Return _IsUseSimpleSyntaxHelpCache
        End Get
        Set(ByVal value As Boolean)
            ' Setting the cache and the loaded flag before saving keeps the getter from reading
            ' the registry again. The value is persisted as "1" or "0" so the getter's CBool can
            ' read it back.
            _IsUseSimpleSyntaxHelpCache = value
            _IsUseSimpleSyntaxHelpLoaded = True
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseSimpleSyntaxHelp", CStr(IIf(value = True, "1", "0")))
        End Set
    End Property

    Public Property DisableUserSQL As Boolean
        Get
            Return Beobachtungen.DisableUserSQL
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen.DisableUserSQL = value
        End Set
    End Property

    Public Property NoFalse As Boolean
        Get
            Return Beobachtungen.NoFalse
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen.NoFalse = value
        End Set
    End Property
    Public Property NoIntern As Boolean
        Get
            Return Beobachtungen.NoIntern
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen.NoIntern = value
        End Set
    End Property

    Public Property OnlyProtected As Boolean
        Get
            Return Beobachtungen.OnlyProtected
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen.OnlyProtected = value
        End Set
    End Property
    Private ReadOnly Property FirstVisibleField As String
        Get
            ' Returns an empty string when the grid has no visible columns, so the indexer is
            ' never called on an empty collection.
            If GridGroupingControl.TableDescriptor.VisibleColumns.Count = 0 Then
                Return ""
            Else
                Return GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
            End If
        End Get
    End Property

    Public ReadOnly Property LastServerResponseTime As Double
        Get
            ' Returns 0 when no data object exists, so reading this property before any load does
            ' not throw.
            If _Beobachtungen Is Nothing Then Return 0
            Return _Beobachtungen.LastServerResponseTime
        End Get
    End Property
    Public Property MustReload As Boolean
        Get
            Return _MustReload
        End Get
        Set(ByVal value As Boolean)
            _MustReload = value
        End Set
    End Property
    Public ReadOnly Property HasFilterBarValues As Boolean
        Get
            Return GridGroupingControl.HasFilterBarValues
        End Get
    End Property
    Public ReadOnly Property FilterItems_List As List(Of String)
        Get
            ' Projects each filtered item through its ToString, producing a new list on every
            ' read.
            Return FilterItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property
    Public ReadOnly Property FilterItems As List(Of clsBeobachtungData)
        Get
            Return Beobachtungen.FilterItems
        End Get
    End Property

    Public ReadOnly Property ListItems_List As List(Of String)
        Get
            ' Built from FilterItems, so it yields the same strings as FilterItems_List.
            Return FilterItems.Select(Function(e) e.ToString).ToList
        End Get
    End Property
End Class
