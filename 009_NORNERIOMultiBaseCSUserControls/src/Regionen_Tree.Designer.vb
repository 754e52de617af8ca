Partial Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents trvGebiete As System.Windows.Forms.TreeView
    Friend WithEvents SimpleFilterBar As Standard.Controls.SimpleFilterBar
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents NavigationView As Syncfusion.Windows.Forms.Tools.NavigationView

    Private Const cRegistryName As String = "UserControls.Regionen_Tree"

    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _Func As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions = Nothing
    Private _IsInit As Boolean = False
    Private _TreeView_NoSelectionLoad As Boolean = False
    Private _ListView_LoadedGUID As String = ""
    Private _IsInNewRegionMode As Boolean = False
    Private _IsFormLoaded As Boolean = False
    Private _SelectionInProgress As Boolean = False
    Private _Region As NORNERIO.MultiBaseCS.BaseClasses.clsRegion = Nothing
    Private _BarSelectionInProgress As Boolean = False
    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint

    Private WithEvents _ContextMenu_Tree As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
    Private WithEvents _ContextMenu_List As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()

    Public Event RegionSelected As RegionSelectedEventHandler
    Public Event DeleteRegion As DeleteRegionEventHandler
    Public Event NewRegion As NewRegionEventHandler
    Public Event EditRegion As EditRegionEventHandler
    Public Event RegionRenamed As RegionRenamedEventHandler
    Public Event RegionChange As RegionChangeEventHandler
    Public Event BeforeMove As BeforeMoveEventHandler
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event ShowWaitBar As ShowWaitBarEventHandler
    Public Event CloseWaitBar As CloseWaitBarEventHandler

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Shared ReadOnly Property IconPainter As Syncfusion.Drawing.IconPaint
        Get
            Dim strResourcePrefix As String = "LockStatusProvider"
            If _IconPainter Is Nothing Then _IconPainter = New Syncfusion.Drawing.IconPaint(strResourcePrefix & ".", GetType(Gebiete_Tree).Assembly)
            Return _IconPainter
        End Get
    End Property

    Public ReadOnly Property ListView_LoadedGUID As String
        Get
            Return _ListView_LoadedGUID
        End Get
    End Property

    Private ReadOnly Property Functionen As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
        Get
            If _Func Is Nothing Then _Func = New NORNERIO.MultiBaseCS.BaseClasses.clsFunctions()
            Return _Func
        End Get
    End Property

    Private ReadOnly Property CanEdit(GUID_Region As String, Optional ShowMessage As Boolean = True) As Boolean
        Get
            Dim strMessage As String = ""
            If Not _App.CanEditFileDataBase Then
                Return False
            Else
                Dim blnResult As Boolean
                If GUID_Region.Trim = "" Then
                    blnResult = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditRegion(_App, GUID_Region, "", strMessage)
                Else
                    blnResult = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditRegion(_App, GUID_Region, _App.NetObjects.Functions.GetGUID_User("tblRegionen", "GUID_Region=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Region, _App.Database.OLEDBConnection, ",", True), _App), strMessage)
                End If
                If Not blnResult And ShowMessage Then
                    If strMessage.Trim <> "" Then
                        MessageBox.Show(strMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                Return blnResult
            End If
        End Get
    End Property

    Private ReadOnly Property CanDelete(GUID_Region As String, Optional ShowMessage As Boolean = True) As Boolean
        Get
            Dim strMessage As String = ""
            If Not _App.CanEditFileDataBase Then
                Return False
            ElseIf GUID_Region.Trim = "" Then
                Return False
            Else
                Dim blnResult As Boolean = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanDeleteRegion(_App, GUID_Region, _App.NetObjects.Functions.GetGUID_User("tblRegionen", "GUID_Region=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Region, _App.Database.OLEDBConnection, ",", True), _App), strMessage)
                If Not blnResult And ShowMessage Then
                    If strMessage.Trim <> "" Then
                        MessageBox.Show(strMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                Return blnResult
            End If
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            If GridGroupingControl.Table.SelectedRecords IsNot Nothing Then
                Return GridGroupingControl.Table.SelectedRecords.Count
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            If GridGroupingControl.Table.Records IsNot Nothing Then
                Return GridGroupingControl.Table.Records.Count
            Else
                Return 0
            End If
        End Get
    End Property

    Public Property GUID_Region_Selected As String
        Get
            If GridGroupingControl.Table.Records.Count > 0 Then
                If GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Region").ToString())
                End If
            End If
            If trvGebiete.SelectedNode IsNot Nothing Then
                Return CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten).GUID_Region
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            SelectItem(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim))
        End Set
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            _IsInit = False
            InitControl()
            _Region = Nothing
        End Set
    End Property

    Public Sub InitControl()
        If _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        ContextMenu_Init()

        With GridGroupingControl
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        With NavigationView
            .ForeColor = Color.Black
            .VisualStyle = CType(1, Syncfusion.Windows.Forms.Tools.Navigation.VisualStyles)
            .BorderColor = Color.Black
        End With

        GridGroupingControl.Visible = True
        GridGroupingControl.AllowOptimizeLoadTime = True
        RemoveHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth
        AddHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

        With SimpleFilterBar
            .ExcludeColumns.Clear()
            .ExcludeColumns.Add("GUID_Region")
            .ExcludeColumns.Add("Flag_Group")
            .HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(CType(7060, NORNERIO.Standard.RessourcenFiles.eIcons16))
            .HeaderTitle = "In Liste suchen"
        End With

        SplitterMain.SplitterDistance = CInt(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(250)))

        _IsInit = True
    End Sub
End Class
