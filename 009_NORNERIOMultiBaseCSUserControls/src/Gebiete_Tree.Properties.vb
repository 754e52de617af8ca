' Holds the state fields and properties of a user control that shows areas both as a tree
' (trvGebiete) and as a grouping grid list. Edit and delete permission checks ask
' clsGlobalFunctions with the user found for the area's tblGeometrie row, and can show a warning
' box. The selected GUID is read from the grid first and from the tree second. The folders-on-top
' list option is cached and kept in the registry. Most properties read _App, so Application should
' be set first; its setter clears _Ort and runs InitControl.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Drawing

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    Private _TreeView_NoSelectionLoad As Boolean = False
    Private _ListView_LoadedGUID As String = ""
    Private _IsInNewOrtMode As Boolean = False
    Private _SelectionInProgress As Boolean = False
    Private _DragDropEffects As System.Windows.Forms.DragDropEffects = DragDropEffects.None
    Private _BarSelectionInProgress As Boolean = False
    Private WithEvents _ContextMenu_Tree As ContextMenuStrip = New ContextMenuStrip
    Private WithEvents _ContextMenu_List As ContextMenuStrip = New ContextMenuStrip
    Private _EscapeEvents As Boolean = True ' events raised while the designer code runs are escaped too (Sub New keeps it True until TreeView_Init)
    ''' <summary>
    ''' Cache for IsListShowFoldersTop; _IsListShowFoldersTopLoaded records whether the registry has
    ''' been read yet, so the value is fetched at most once until it is set.
    ''' </summary>
    Private _IsListShowFoldersTopCache As Boolean = False
    Private _IsListShowFoldersTopLoaded As Boolean = False

    '----
    '- Contructor
    '----
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _EscapeEvents = True

    End Sub

    Public ReadOnly Property ListView_LoadedGUID() As String
        Get
            Return _ListView_LoadedGUID
        End Get
    End Property

    Private ReadOnly Property Functionen() As clsFunctions
        Get
            ' Creates the helper on first access and then reuses the same instance.
            If _Func Is Nothing Then _Func = New clsFunctions
            Return _Func
        End Get
    End Property

    ''' <summary>
    ''' Shared, so every instance of the control uses one IconPaint, built from the assembly's
    ''' resources with the prefix "LockStatusProvider.".
    ''' </summary>
    Private Shared ReadOnly Property IconPainter As IconPaint
        Get
            Dim Name As String = "LockStatusProvider"
            If _IconPainter Is Nothing Then
                _IconPainter = New IconPaint(Name & ".", GetType(Gebiete_Tree).Assembly)
            End If
            Return _IconPainter
        End Get
    End Property

    ''' <summary>
    ''' Returns False without any message when the database is not editable. An empty GUID is
    ''' checked with an empty user; otherwise the user is looked up from the tblGeometrie row with
    ''' that GUID_Ort.
    ''' </summary>
    Private ReadOnly Property CanEdit(GUID_Ort As String, Optional ShowMessage As Boolean = True) As Boolean
        Get
            Dim message As String = ""
            If Not _App.CanEditFileDataBase Then Return False
            Dim can As Boolean
            If GUID_Ort.Trim = "" Then
                can = clsGlobalFunctions.CanEditOrt(_App, GUID_Ort, "", message)
            Else
                can = clsGlobalFunctions.CanEditOrt(_App, GUID_Ort, _App.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App), message)
            End If
            ' A warning is shown only on refusal and only when ShowMessage is set; the generic
            ' German text is used when the check gives no reason.
            If Not can And ShowMessage Then
                If message.Trim <> "" Then
                    MessageBox.Show(message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return can
        End Get
    End Property

    ''' <summary>
    ''' Unlike CanEdit, an empty GUID is refused at once and no message is shown.
    ''' </summary>
    Private ReadOnly Property CanDelete(GUID_Ort As String, Optional ShowMessage As Boolean = True) As Boolean
        Get
            Dim message As String = ""
            If Not _App.CanEditFileDataBase Then Return False
            If GUID_Ort.Trim = "" Then Return False
            Dim can As Boolean = clsGlobalFunctions.CanDeleteOrt(_App, GUID_Ort, _App.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App), message)
            If Not can And ShowMessage Then
                If message.Trim <> "" Then
                    MessageBox.Show(message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return can
        End Get
    End Property


    Public ReadOnly Property NumSelected() As Integer
        Get
            If Not GridGroupingControl.Table.SelectedRecords Is Nothing Then
                Return GridGroupingControl.Table.SelectedRecords.Count
            Else : Return 0
            End If

        End Get
    End Property
    Public ReadOnly Property NumRows() As Integer
        Get
            If Not GridGroupingControl.Table.Records Is Nothing Then
                Return GridGroupingControl.Table.Records.Count
            Else : Return 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' Getter uses the first selected grid record only when the grid has records, a selection and
    ''' row data. Otherwise it uses the Tag of the tree's selected node, and returns "" when no node
    ''' is selected.
    ''' </summary>
    Public Property GUID_Ort_Selected() As String
        Get
            If GridGroupingControl.Table.Records.Count > 0 Then
                If GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    If Not GridGroupingControl.Table.SelectedRecords(0).Record.GetData Is Nothing Then
                        Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    End If
                End If
            End If
            Return If(trvGebiete.SelectedNode Is Nothing, "", CType(trvGebiete.SelectedNode.Tag, Tag_Ortsdaten).GUID_Ort)
        End Get
        Set(ByVal Value As String)
            ' Normalises the trimmed value into the standard GUID form before selecting the item.
            SelectItem(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim))
        End Set
    End Property

    Public Property IsListShowFoldersTop As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsListShowFoldersTopLoaded Then
                ' The registry value is the string "0" or "1", and "0" is the default when nothing
                ' is stored.
                _IsListShowFoldersTopCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsListShowFoldersTop", "0"))
                _IsListShowFoldersTopLoaded = True
            End If
            Return _IsListShowFoldersTopCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            ' Skips the registry write and the UpdateList call when the value is already loaded
            ' and unchanged.
            If _IsListShowFoldersTopLoaded AndAlso value = _IsListShowFoldersTopCache Then Return
            _IsListShowFoldersTopCache = value
            _IsListShowFoldersTopLoaded = True
            ' Stores "1" or "0", the same form the getter reads back, and then refreshes the list
            ' so the new order shows.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsListShowFoldersTop", CStr(IIf(value, "1", "0")))
            UpdateList()
        End Set
    End Property

    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, so the current application and control state stay as
            ' they are.
            If value Is Nothing Then Return
            _App = value
            _Ort = Nothing
            InitControl()
        End Set
    End Property

#Region " Events/Interrupts "


#End Region

End Class
