' Shows the change history of one species record in a read-only grid. The host sets Application
' and ReferenzEditor and picks the species with SetNewArtNode, then calls RefreshData. RefreshData
' checks that state, has the editor select the species, and hands over to RefreshArtLogs to load
' and bind the log table. ID columns and the raw action code are hidden. The grid's first column
' instead shows an icon chosen per row from that action code while cells are formatted.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns

Namespace DevEx
Partial Public Class ctlReferenzEditArtChangeLog
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Key passed to the grid as RegistryName on every load, under which the grid keeps its layout.
    ''' </summary>
    Const cRegistryName As String = "Forms.ctlReferenzEditArtChangeLog"

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    Private _REST_EUNomen As clsREST_EUNomen = Nothing

    ''' <summary>
    ''' Log table currently bound to the grid; each RefreshArtLogs disposes it and replaces it.
    ''' </summary>
    Private _Logs As DataTable = Nothing
    ''' <summary>
    ''' Column that last received the image list; the formatting handler compares it with
    ''' FirstVisibleField to notice when another column has become first.
    ''' </summary>
    Private _IconsField As String = ""

    Private _Protokollbilder As ImageList = Nothing

    Public Event DataStored()
    Public Event RefreshButtons()

#Region "Innere Klasse"
    ''' <summary>
    ''' These values are written to e.Bildnummer as image indices for the Protokollbilder list.
    ''' </summary>
    Private Enum eProtokollbild As Integer
        Bemerkung = 0
        Angelegt = 1
        Geaendert = 2
        Geloescht = 3
    End Enum
#End Region

    Public Sub New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#Region "private Properties"

    ''' <summary>
    ''' First entry of the grid's SpaltenNamen, or an empty string while the grid has no columns.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String

        Get
            If GridGroupingEx.SpaltenNamen.Count = 0 Then
                Return ""
            Else
                Return GridGroupingEx.SpaltenNamen(0)
            End If
        End Get

    End Property
#End Region

#Region "public, internal Properties"
    <System.ComponentModel.Browsable(False)>
    Public Property CancelSave As Boolean = False

    <System.ComponentModel.Browsable(False)>
    Private ReadOnly Property REST_EUNomen() As clsREST_EUNomen
        Get
            ' Created on first access from the current _App, so Application must be set before
            ' this is read.
            If _REST_EUNomen Is Nothing Then _REST_EUNomen = New clsREST_EUNomen(_App)
            Return _REST_EUNomen
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so an application that is already set stays in place.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the node and always returns True; the grid is not reloaded until RefreshData is
    ''' called.
    ''' </summary>
    Public Function SetNewArtNode(ByVal NewArtNode As clsArtNodeData) As Boolean
        _ArtNode = NewArtNode

        Return True
    End Function

#End Region

#Region "Private sub-Routinen"
    ''' <summary>
    ''' Copies the user's display options and system colours onto the grid; RefreshArtLogs calls it
    ''' before each binding.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingEx
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .BildlaufWaagerecht = GridEx.eBildlauf.automatisch
            .BildlaufSenkrecht = GridEx.eBildlauf.automatisch
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor
        End With

    End Sub

#End Region

#Region "public, internal Sub/Function"
    ''' <summary>
    ''' The caption is updated first. Then each failed check clears the grid and returns False, so a
    ''' missing editor, a missing node, an ID_Art of 0 or a species the editor cannot select all
    ''' leave an empty grid rather than stale rows.
    ''' </summary>
    Public Function RefreshData() As Boolean

        RefreshButtonsIntern()

        If ReferenzEditor Is Nothing Then
            ClearData()
            Return False
        End If

        If ArtNode Is Nothing Then
            ClearData()
            Return False
        End If

        If ArtNode.ID_Art = 0 Then
            ClearData()
            Return False
        End If

        ' The species must be selected in the editor before its log is loaded; if that fails,
        ' nothing is loaded.
        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then
            ClearData()
            Return False
        End If

        RefreshArtLogs()
        Return True

    End Function

    ''' <summary>
    ''' RefreshData calls this only after it has confirmed the editor and a non-zero ID_Art.
    ''' </summary>
    Public Sub RefreshArtLogs()

        If _ArtNode Is Nothing Then
            Exit Sub
        End If

        If _ArtNode.ID_Art = 0 Then
            Exit Sub
        End If

        ' The previous table is disposed before the new one is fetched, so only one log table is
        ' held at a time.
        If _Logs IsNot Nothing Then
            _Logs?.Dispose()
            _Logs = Nothing
        End If

        ' Requests log rows of tblArten keyed by ID_Art for this species; the remaining numeric
        ' arguments are passed as 0.
        _Logs = ReferenzEditor.Server_GetLogData("tblArten", "ID_Art", 0, 0, _ArtNode.ID_Art, 0)

        SetGridOptions()

        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .FilterBarModus = GridEx.eFilterBarModus.pro_Spalte
            .IsShowFilterBar = True
            .MultiSelect = False
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True

            ' Action is hidden here but still read per row in the formatting handler to choose the
            ' icon.
            .ExcludeColumns.Add("ID_Log")
            .ExcludeColumns.Add("TableName")
            .ExcludeColumns.Add("ID_UF")
            .ExcludeColumns.Add("ID_Biotop")
            .ExcludeColumns.Add("ID_User")
            .ExcludeColumns.Add("Action")
            .ExcludeColumns.Add("ID_Value")
            .ExcludeColumns.Add("ID_Version")

            .ColumnCaptions_Set("ColumnName", "Spalte")
            .ColumnCaptions_Set("OldValue", "Bisheriger Wert")
            .ColumnCaptions_Set("NewValue", "Neuer Wert")
            .ColumnCaptions_Set("Username", "Bearbeiter")

            .FixedColumnWidths_Set("Datum", 150)
            ' Binding sits between BeginUpdate and EndUpdate so that the column settings above
            ' apply together with the new data.
            .BeginUpdate()
            .SetDataSource(_Logs, True, True)    'Table 
            .EndUpdate(True)

            .Refresh()
        End With

        ' Read after binding, when the grid knows its columns; the image list is attached only if
        ' that column actually exists.
        _IconsField = FirstVisibleField

        If GridGroupingEx.Column_Contains(FirstVisibleField) Then
            GridGroupingEx.SpalteBildliste(FirstVisibleField) = Protokollbilder
        End If

    End Sub

    Private Sub RefreshButtonsIntern()

        ' Without an editor the caption keeps its previous text.
        If ReferenzEditor Is Nothing Then Exit Sub

        Root.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.ChangeLog)

    End Sub

    Private Sub ClearData()
        GridGroupingEx.DataSource = Nothing
    End Sub

    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren

        If e.IstZeilenkopf Then Exit Sub

        ' When a different column has become the first, the image list moves to it, so the icons
        ' stay in the first column.
        If FirstVisibleField <> _IconsField Then
            GridGroupingEx.SpalteBildliste(FirstVisibleField) = Protokollbilder
            _IconsField = FirstVisibleField
        End If

        Select Case e.Spaltenname

            Case FirstVisibleField
                ' The hidden Action value is still available from the row; NZ turns a null into an
                ' empty string, which falls to the Else case.
                Dim StrAction As String = CStr(NZ(e.Wert("Action"), ""))
                ' Matching ignores case and surrounding spaces, for example " update " gives
                ' Geaendert (2); any other text sets -1 instead of an image index.
                Select Case StrAction.Trim.ToUpper()
                    Case "COMMENT"
                        e.Bildnummer = eProtokollbild.Bemerkung
                    Case "INSERT"
                        e.Bildnummer = eProtokollbild.Angelegt
                    Case "UPDATE"
                        e.Bildnummer = eProtokollbild.Geaendert
                    Case "DELETE"
                        e.Bildnummer = eProtokollbild.Geloescht
                    Case Else
                        e.Bildnummer = -1
                End Select

        End Select

    End Sub
#End Region

End Class
End Namespace
