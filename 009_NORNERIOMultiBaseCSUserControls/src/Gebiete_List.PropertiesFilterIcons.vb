' Holds the lazily built state of the Gebiete_List user control and the properties that sit in
' front of its clsOrteList. Orte creates the list on first access, sets its defaults and pushes
' its standard fields, all fields and column captions into GridGroupingControl, so the grid's
' columns are only set up once something has touched Orte. The two filter properties forward to
' Orte and call RefreshList only when the value actually changes. The include flags call
' Orte.Reset instead. Icons come from an ImageList filled on first use and from one IconPaint
' shared by every instance of the control.
Imports System
Imports System.Threading
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Syncfusion.Drawing
Imports Syncfusion.Grouping
Imports Syncfusion.Data
Imports NORNERIO.Standard.Controls.GridGroupingControlEx.Filter
Imports NORNERIO.Standard.Controls.GridGroupingControlEx.Filter.frmEnhancedFilterEditor
Imports NORNERIO.Standard.Controls.GridGroupingControlEx.Filter.RowFilter
Imports NORNERIO.Standard.Controls.GridGroupingControlEx.Filter.RowFilter.clsRowFilter
Imports Microsoft.VisualBasic.FileIO
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.ComponentModel.Design
Imports NetTopologySuite.Operation.Distance
Imports NORNERIO.Standard.Controls.GridGroupingControlEx
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

#Region "Define Events"
#End Region
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuFilterBar As ContextMenuStrip = Nothing
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    ''' <summary>
    ''' Shared by all instances of the control and created on the first read of IconPainter.
    ''' </summary>
    Private Shared _IconPainter As IconPaint

#Region "Declarations"
    Private _GeometrieIconsField As String = ""
    Private _IsInit As Boolean = False
    Private _IsToolTipVisible As Boolean = True
    Private _IsContextMenuEnabled As Boolean = True
    Private _IsShowSQLFilter As Boolean = True
    Private _Include_Ortstypen As Boolean = False
    Private _Include_Regionen As Boolean = False


#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"
    Public Property Include_Ortstypen As Boolean
        Get
            Return _Include_Ortstypen
        End Get
        Set(value As Boolean)
            ' The equality guard keeps a repeated assignment from resetting the list. Unlike the
            ' filter setters below, this setter does not call RefreshList.
            If _Include_Ortstypen = value Then Exit Property
            _Include_Ortstypen = value
            ' Going through Me.Orte creates the list first if it does not exist yet.
            Me.Orte.Reset()
        End Set
    End Property

    Public Property Include_Regionen As Boolean
        Get
            Return _Include_Regionen
        End Get
        Set(value As Boolean)
            If _Include_Regionen = value Then Exit Property
            _Include_Regionen = value
            Me.Orte.Reset()
        End Set
    End Property

    ''' <summary>
    ''' The property has no As clause, so callers receive Object and must cast it to ImageList.
    ''' Images are stored under string keys that match the eIcons19 member names, and callers select
    ''' an icon by that key.
    ''' </summary>
    Private ReadOnly Property ImageListIcons
        Get
            If _ImageList Is Nothing Then
                _ImageList = New ImageList()
                With _ImageList
                    .ColorDepth = ColorDepth.Depth8Bit
                    ' ImageSize is set before any image is added, so every image is stored at
                    ' 19x16 and 8-bit color, and an image of another size is scaled.
                    .ImageSize = New Size(19, 16)
                    .Images.Add("Folder_Yellow_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Yellow_19))
                    .Images.Add("Shape_Line_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_19))
                    .Images.Add("Shape_Polygon_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Polygon_19))
                    .Images.Add("Shape_Point_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_19))
                    .Images.Add("Shape_Unknown_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_19))
                    .Images.Add("Lock_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Lock_19))
                    .Images.Add("Lock_Open_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Lock_Open_19))
                    .Images.Add("Certificate_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Certificate_19))
                    .Images.Add("Data_Out_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Data_Out_19))
                    .Images.Add("Folder_Gray_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Gray_19))
                    .Images.Add("Shape_Line_Gray_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Gray_19))
                    .Images.Add("Shape_Polygon_Gray_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Polygon_Gray_19))
                    .Images.Add("Shape_Point_Gray_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Gray_19))
                    .Images.Add("Shape_Unknown_Gray_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_Gray_19))
                    .Images.Add("Folder_Green_19", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Green_19))
                End With
            End If
            Return _ImageList
        End Get
    End Property

    ''' <summary>
    ''' Gives the name of the column at index 0 of VisibleColumns, which is the leftmost visible
    ''' column.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            ' Returns "" when the grid has no visible columns.
            If GridGroupingControl.TableDescriptor.VisibleColumns.Count = 0 Then
                Return ""
            Else
                Return GridGroupingControl.TableDescriptor.VisibleColumns.Item(0).Name
            End If
        End Get
    End Property

    Public Property Filter_ID_Geometrietyp As Integer
        Get
            ' Reading this property goes through Orte, so it creates and configures the list if
            ' needed.
            Return Me.Orte.Filter_ID_Geometrietyp
        End Get
        Set(value As Integer)
            ' The current value is read through the getter, so RefreshList runs only on a real
            ' change, for example 2 to 3 but not 3 to 3.
            If value = Filter_ID_Geometrietyp Then Exit Property
            Me.Orte.Filter_ID_Geometrietyp = value
            RefreshList()
        End Set
    End Property

    Public Property Filter_ID_Ortstyp As Integer
        Get
            Return Me.Orte.Filter_ID_Ortstyp
        End Get
        Set(value As Integer)
            If value = Filter_ID_Ortstyp Then Exit Property
            Me.Orte.Filter_ID_Ortstyp = value
            RefreshList()
        End Set
    End Property

    Private ReadOnly Property SearchFile As frmSearchFile
        Get
            ' One frmSearchFile is kept in the application-wide object registry. It is created on
            ' the first request, and every later caller of _App.Objects gets the same form.
            If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchFile) = False Then
                Dim ext As New frmSearchFile(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchFile, ext)
            End If
            Return _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchFile)
        End Get
    End Property

    Public ReadOnly Property LastServerResponseTime As Double
        Get
            ' Returns 0 without creating the list, unlike Orte and the filter getters.
            If _Orte Is Nothing Then
                Return 0
            Else
                Return _Orte.LastServerResponseTime
            End If
        End Get
    End Property

    Public ReadOnly Property Orte() As clsOrteList
        Get
            ' The defaults below are applied only when the list is created. Later changes must be
            ' made on Orte directly.
            If _Orte Is Nothing Then
                _Orte = New clsOrteList(_App)
                With _Orte
                    .IncludeDisabled = True
                    .IncludeGliederung = True
                    .MaxListCount = 100
                End With
                ' The grid's column setup comes from this list. It runs once, when the list is
                ' created, so column definitions changed later on the list do not reach the grid
                ' through this property.
                Me.GridGroupingControl.SetStdColumns(_Orte.StdFields)
                Me.GridGroupingControl.SetAllColumns(_Orte.AllFields)
                Me.GridGroupingControl.ColumnCaptions = _Orte.ColumnCaptions
            End If
            Return _Orte
        End Get
    End Property

#End Region
    Private Shared ReadOnly Property IconPainter As IconPaint
        Get
            ' The prefix is joined with a dot to give "LockStatusProvider.", which is passed to
            ' IconPaint together with the assembly that contains Gebiete_List.
            Dim AssemblyNamePrefix As String = "LockStatusProvider"
            ' _IconPainter is Shared, so this check means one IconPaint is built for all controls
            ' rather than one per instance.
            If _IconPainter Is Nothing Then
                _IconPainter = New IconPaint(AssemblyNamePrefix & ".", GetType(Gebiete_List).Assembly)
            End If
            Return _IconPainter
        End Get
    End Property

End Class
