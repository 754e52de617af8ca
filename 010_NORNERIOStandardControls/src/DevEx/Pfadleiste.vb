Imports DevExpress.XtraEditors

Namespace DevEx
    ''' <summary>Zeigt einen Pfad aus Eintraegen an und meldet den Schluessel eines angeklickten Eintrags.</summary>
    Public Class Pfadleiste
        Inherits DevExpress.XtraEditors.PanelControl

        ''' <summary>Unsichtbares Zeichen, mit dem der Pfad seine Eintraege trennt.</summary>
        Private Const cTrennzeichen As Char = ChrW(&HE000)

#Region "Komponenten"

        Private _Pfad As DevExpress.XtraEditors.BreadCrumbEdit

#End Region

#Region "Interner Status"

        ''' <summary>
        ''' Starts True so that OnResize and RefreshDesign do nothing until InitializeComponents has
        ''' created the breadcrumb editor. It is set to False at the end of that method.
        ''' </summary>
        Private _IsLoading As Boolean = True
        ''' <summary>
        ''' Prevents re-entry, because setting Height in RefreshDesign raises OnResize, which would
        ''' call RefreshDesign again.
        ''' </summary>
        Private _IsRefreshDesign As Boolean = False
        ''' <summary>Zeigt an, dass der Pfad gerade gefuellt oder geleert wird, damit dabei kein Ereignis ausgeloest wird.</summary>
        Private _IsFuellen As Boolean = False
        ''' <summary>
        ''' Holds the most recently added node. The next Hinzufuegen attaches to it, so the path is
        ''' always a single chain. Nothing means the next entry becomes a root node.
        ''' </summary>
        Private _Letzter As DevExpress.XtraEditors.BreadCrumbNode = Nothing

#End Region

#Region "Ereignisse"

        ''' <summary>
        ''' Raised only for clicks made outside Leeren and Hinzufuegen. The key is "" for an entry
        ''' added with a key of Nothing.
        ''' </summary>
        Public Event EintragGewaehlt(ByVal Schluessel As String)

#End Region

#Region "Konstruktor"

        Sub New()
            InitializeComponents()
            ' Runs only after InitializeComponents, because RefreshDesign returns while _IsLoading
            ' is still True.
            RefreshDesign()
        End Sub

        Private Sub InitializeComponents()

            MyBase.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.LookAndFeel.UseDefaultLookAndFeel = True

            _Pfad = New DevExpress.XtraEditors.BreadCrumbEdit
            _Pfad.Properties.ReadOnly = True
            _Pfad.Properties.AllowNodeDropDown = False
            _Pfad.Properties.PathSeparator = cTrennzeichen
            _Pfad.TabStop = False
            _Pfad.AccessibleRole = Windows.Forms.AccessibleRole.List
            AddHandler _Pfad.Properties.NodeClick, AddressOf Pfad_NodeClick
            MyBase.Controls.Add(_Pfad)

            _IsLoading = False

        End Sub

#End Region

#Region "Properties"

        ''' <summary>Gibt die Schrift wieder, mit der der Pfad angezeigt wird, und passt die Hoehe daran an.</summary>
        Public Property Schrift As System.Drawing.Font
            Get
                If _Pfad Is Nothing Then Return Nothing
                Return _Pfad.Properties.Appearance.Font
            End Get
            Set(ByVal value As System.Drawing.Font)
                If _Pfad Is Nothing Then Return
                If value Is Nothing Then Return
                _Pfad.Properties.Appearance.Font = value
                _Pfad.Properties.Appearance.Options.UseFont = True
                RefreshDesign()
            End Set
        End Property

#End Region

#Region "Fachlich"

        ''' <summary>Gibt darueber Auskunft, ob der Pfad leer ist.</summary>
        Public ReadOnly Property IstLeer As Boolean
            Get
                If _Pfad Is Nothing Then Return True
                Return _Pfad.Properties.Nodes.Count = 0
            End Get
        End Property

        ''' <summary>Leert den Pfad, ohne ein Ereignis auszuloesen.</summary>
        Public Sub Leeren()
            If _Pfad Is Nothing Then Return
            _IsFuellen = True
            _Pfad.Properties.Nodes.Clear()
            ' Reset so the next entry starts a new root instead of attaching to a node that was
            ' just removed.
            _Letzter = Nothing
            _IsFuellen = False
        End Sub

        ''' <summary>Haengt einen Eintrag an das Ende des Pfads. Der Eintrag zeigt die Bezeichnung und traegt den Schluessel. Jeder weitere Eintrag wird als Kind des zuvor hinzugefuegten Eintrags angelegt.</summary>
        Public Sub Hinzufuegen(ByVal Bezeichnung As String, ByVal Schluessel As String)
            If _Pfad Is Nothing Then Return
            Dim oNeu = New DevExpress.XtraEditors.BreadCrumbNode(If(Bezeichnung, ""))
            ' A stored Tag is never Nothing, so clicks on entries added here always pass the Tag
            ' check in Pfad_NodeClick.
            oNeu.Tag = If(Schluessel, "")
            _IsFuellen = True
            If _Letzter Is Nothing Then
                _Pfad.Properties.Nodes.Add(oNeu)
            Else
                _Letzter.ChildNodes.Add(oNeu)
            End If
            _Letzter = oNeu
            ' Selecting the newest node shows the whole chain up to it. Any NodeClick raised while
            ' _IsFuellen is set is dropped.
            _Pfad.SelectedNode = oNeu
            _IsFuellen = False
        End Sub

#End Region

#Region "GUI"

        ''' <summary>Meldet den Schluessel eines angeklickten Eintrags ueber das Ereignis weiter.</summary>
        Private Sub Pfad_NodeClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.BreadCrumbNodeClickEventArgs)
            If _IsFuellen Then Return
            If e.Node Is Nothing Then Return
            If e.Node.Tag Is Nothing Then Return
            RaiseEvent EintragGewaehlt(CStr(e.Node.Tag))
        End Sub

        Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
            MyBase.OnResize(e)
            If _IsLoading Then Return
            If _IsRefreshDesign Then Return
            RefreshDesign()
        End Sub

        Private Sub RefreshDesign()
            If _IsLoading Then Return
            If _Pfad Is Nothing Then Return
            _IsRefreshDesign = True
            ' The panel takes the editor's height, which follows its font, while the editor is
            ' stretched to the panel's width.
            MyBase.Height = _Pfad.Height
            _Pfad.Location = New System.Drawing.Point(0, 0)
            _Pfad.Width = MyBase.Width
            _IsRefreshDesign = False
        End Sub

#End Region

    End Class
End Namespace
