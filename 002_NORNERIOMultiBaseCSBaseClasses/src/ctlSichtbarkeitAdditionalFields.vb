''' <summary>
''' Shows eight check boxes that mirror the Boolean flags of a
''' clsViewControlSettingsAdditionalFields object and writes the user's edits back to it. Setting
''' Application creates that settings object the first time and later only passes the new
''' application to it. LoadData fills the boxes from the flags once. ControlChanged copies user
''' edits back and sets HasChanged, and Store persists the settings only after such an edit. The
''' panel takes focus when the control becomes visible so that it can scroll with the mouse wheel.
''' </summary>
Public Class ctlSichtbarkeitAdditionalFields
    Private _Options As clsViewControlSettingsAdditionalFields = Nothing
    Private _App As clsApplication = Nothing
    Private _HasChanged As Boolean = False
    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property
 
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Once True, later LoadData calls return at once, so reloading never overwrites boxes the user
    ''' has already changed.
    ''' </summary>
    Private _ReadSettings As Boolean = False

#Region " Properties "

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal pApp As clsApplication)
            _App = pApp
            If IsNothing(_Options) Then
                _Options = New clsViewControlSettingsAdditionalFields(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

#End Region

#Region " constructor "
    Public Sub New(Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub
#End Region

    Public Sub LoadData()
        If _ReadSettings Then
            Exit Sub
        End If

        ' Setting Checked raises CheckedChanged, so this flag stops ControlChanged from treating
        ' the load as a user edit.
        _NoToDo = True
        chkGeprueftAm.Checked = _Options.IsGeprueftAm
        chkGeprueftVon.Checked = _Options.IsGeprueftVon
        chkGeprueftInfo.Checked = _Options.IsGeprueftInfo
        chkMasse.Checked = _Options.IsMasse
        chkLen5Finger.Checked = _Options.IsLen5Finger
        chkLenDaumen.Checked = _Options.IsLenDaumen
        chkLenUnterarm.Checked = _Options.IsLenUnterarm
        chkMerkmal.Checked = _Options.IsMerkmal
        _NoToDo = False
        _ReadSettings = True
    End Sub
      
    Public Sub Store()
        If Not _HasChanged Then
            Exit Sub
        End If
        _Options.Store()
    End Sub

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkLen5Finger.CheckedChanged, chkLenDaumen.CheckedChanged, chkLenUnterarm.CheckedChanged, chkMasse.CheckedChanged, chkGeprueftInfo.CheckedChanged, chkMerkmal.CheckedChanged, chkGeprueftVon.CheckedChanged, chkGeprueftAm.CheckedChanged
        If Not _NoToDo Then
            _HasChanged = True
            ' All eight flags are copied on every change, not only the one belonging to the
            ' sender.
            _Options.IsGeprueftVon = chkGeprueftVon.Checked
            _Options.IsGeprueftAm = chkGeprueftAm.Checked
            _Options.IsGeprueftInfo = chkGeprueftInfo.Checked
            _Options.IsMasse = chkMasse.Checked
            _Options.IsLenUnterarm = chkLenUnterarm.Checked
            _Options.IsLenDaumen = chkLenDaumen.Checked
            _Options.IsLen5Finger = chkLen5Finger.Checked
            _Options.IsMerkmal = chkMerkmal.Checked
        End If
    End Sub

    Private Sub GroupPanel_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        Dim aP As Point = GroupPanel.AutoScrollPosition
        ' AutoScrollPosition reads back negative offsets but must be set with positive ones. For
        ' example, a read of (0,-200) with a wheel-up Delta of 120 gives (0,150), scrolling up 50
        ' pixels.
        aP.X = -aP.X
        aP.Y = -aP.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = aP
    End Sub

    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Wheel events go to the focused control, so the panel needs focus for
            ' GroupPanel_MouseWheel to fire.
            GroupPanel.Select()
        End If
    End Sub

End Class
