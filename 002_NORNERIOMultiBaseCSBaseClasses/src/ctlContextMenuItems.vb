' A WinForms user control that shows context-menu options as checkboxes in three groups (tree,
' place list, list) and keeps them in step with a clsContextMenuItems options object. Setting
' Application creates or rebinds that options object. LoadData copies the options into the
' checkboxes once, and while it does so, change handling is switched off. After that, any checkbox
' change writes every checkbox back to the options and marks the control dirty. Store persists the
' options only when they are dirty, so the expected order is construct, LoadData, user edits, then
' Store.
Option Explicit On
Option Strict On

Imports System.Windows.Forms


Public Class ctlContextMenuItems

#Region " - Class - internal variables -"
    ''' <summary>
    ''' Created on the first assignment of Application and reused afterwards; LoadData, Store and
    ''' ControlChanged all dereference it without a null check.
    ''' </summary>
    Private _Options As clsContextMenuItems = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only by ControlChanged and never cleared here, so once any edit happens, every later
    ''' Store call persists again.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while LoadData assigns checkbox states, so the CheckedChanged events that those
    ''' assignments raise do not count as user edits.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Makes LoadData one-shot: after the first load, later calls return at once and cannot
    ''' overwrite edits that are still pending.
    ''' </summary>
    Private _ReadSettings As Boolean = False
#End Region

#Region " - Public Properties -"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The first assignment builds the options for this application. Later assignments keep
            ' the same object, including values already copied from the checkboxes, and only
            ' rebind it.
            If _Options Is Nothing Then
                _Options = New clsContextMenuItems(_App)
            Else
                _Options.Application = _App
            End If

        End Set
    End Property

    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property
#End Region

#Region " - Public Methods -"

    ''' <summary>
    ''' InitializeComponent must run first so the checkboxes exist. Assigning through the property
    ''' rather than the field is what creates _Options.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()
        Me.Application = Application
    End Sub

    Public Sub LoadData()
        ' A repeated call, for example each time the page is shown again, is ignored here.
        If _ReadSettings Then Exit Sub
        ' Each checkbox assignment below raises CheckedChanged; with this flag set, ControlChanged
        ' skips its copy-back and leaves _HasChanged False.
        _NoToDo = True

        chkOrteTreeArchivieren.Checked = _Options.OrteTree_IsArchivieren
        chkOrteTreeAenderungsschutz.Checked = _Options.OrteTree_IsAenderungsschutz
        chkOrteTreeCloud.Checked = _Options.OrteTree_IsCloud
        chkOrteTreeOffizelleElemente.Checked = _Options.OrteTree_IsOffizellesElement
        chkOrteTreeCheckValidRegions.Checked = _Options.OrteTree_IsCheckValidRegions
        chkOrteTreeGeometrieCopyWKT.Checked = _Options.OrteTree_IsCopyWKT
        chkOrteTreeGeometriePasteWKT.Checked = _Options.OrteTree_IsPasteWKT
        chkOrteTreeCopyKeyValues.Checked = _Options.OrteTree_IsCopyKeys

        chkOrteListAenderungsschutz.Checked = _Options.OrteList_IsAenderungsschutz
        chkOrteListCloud.Checked = _Options.OrteList_IsCloud
        chkOrteListGeometrieCopyWKT.Checked = _Options.OrteList_IsCopyWKT
        chkOrteListGeometriePasteWKT.Checked = _Options.OrteList_IsPasteWKT
        chkOrteListOffizelleElemente.Checked = _Options.OrteList_IsOffizellesElement
        chkOrteListUmkreissuche.Checked = _Options.OrteList_IsUmkreissuche
        chkOrteListBilderDokumente.Checked = _Options.OrteList_IsBilderDokumente
        chkOrteListCopyKeyValues.Checked = _Options.OrteList_IsCopyKeys

        chkListeAddKorrektur.Checked = _Options.List_IsKorrektureintrag
        chkListeAenderungsschutz.Checked = _Options.List_IsAenderungsschutz
        chkListeBerechnungsstatus.Checked = _Options.List_IsBerechnungsstatus
        chkListeCloud.Checked = _Options.List_IsCloud
        chkListeEtikettendruck.Checked = _Options.List_IsEtikettendruck
        chkListeLesezeichen.Checked = _Options.List_IsLesezeichen
        chkListeLiteratur.Checked = _Options.List_IsLiteratur
        chkListeUmkreissuche.Checked = _Options.List_IsUmkreissuche
        chkListeWeitereAnzahlfelder.Checked = _Options.List_IsWeitereAnzahlfelder
        chkListeZusatzfelder.Checked = _Options.List_IsZusatzfelder
        chkListeBilderDokumente.Checked = _Options.List_IsBilderDokumente
        chkListeCopyKeyValues.Checked = _Options.List_IsCopyKeys

        _NoToDo = False

        ' Marked as read only after all checkboxes are filled.
        _ReadSettings = True


    End Sub

    Public Sub Store()
        ' If nothing was edited, no write happens, so just opening the page has no persistent
        ' effect.
        If _HasChanged Then _Options.Store()
    End Sub

#End Region

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkListeAddKorrektur.CheckedChanged, chkListeAenderungsschutz.CheckedChanged _
                                                                       , chkOrteTreeAenderungsschutz.CheckedChanged, chkListeBerechnungsstatus.CheckedChanged, chkListeCloud.CheckedChanged _
                                                                       , chkListeEtikettendruck.CheckedChanged, chkListeLesezeichen.CheckedChanged, chkListeLiteratur.CheckedChanged _
                                                                       , chkListeUmkreissuche.CheckedChanged, chkListeWeitereAnzahlfelder.CheckedChanged, chkListeZusatzfelder.CheckedChanged _
                                                                       , chkOrteListAenderungsschutz.CheckedChanged, chkOrteListCloud.CheckedChanged, chkOrteListGeometrieCopyWKT.CheckedChanged _
                                                                       , chkOrteListGeometriePasteWKT.CheckedChanged, chkOrteListOffizelleElemente.CheckedChanged _
                                                                       , chkOrteListUmkreissuche.CheckedChanged, chkOrteTreeArchivieren.CheckedChanged _
                                                                       , chkOrteTreeCheckValidRegions.CheckedChanged, chkOrteTreeCloud.CheckedChanged, chkOrteTreeGeometriePasteWKT.CheckedChanged _
                                                                       , chkOrteTreeGeometrieCopyWKT.CheckedChanged, chkOrteTreeOffizelleElemente.CheckedChanged, chkOrteListBilderDokumente.CheckedChanged _
                                                                       , chkOrteTreeCopyKeyValues.CheckedChanged, chkOrteListCopyKeyValues.CheckedChanged, chkListeCopyKeyValues.CheckedChanged, chkListeBilderDokumente.CheckedChanged
        ' Whichever checkbox fired, the whole set is copied back rather than only the sender. This
        ' keeps every option equal to its checkbox, but a newly added checkbox also needs a line
        ' here, a line in LoadData and an entry in the Handles list.
        If _NoToDo = False Then
            _HasChanged = True

            _Options.OrteTree_IsArchivieren = chkOrteTreeArchivieren.Checked
            _Options.OrteTree_IsAenderungsschutz = chkOrteTreeAenderungsschutz.Checked
            _Options.OrteTree_IsCloud = chkOrteTreeCloud.Checked
            _Options.OrteTree_IsOffizellesElement = chkOrteTreeOffizelleElemente.Checked
            _Options.OrteTree_IsCheckValidRegions = chkOrteTreeCheckValidRegions.Checked
            _Options.OrteTree_IsCopyWKT = chkOrteTreeGeometrieCopyWKT.Checked
            _Options.OrteTree_IsPasteWKT = chkOrteTreeGeometriePasteWKT.Checked
            _Options.OrteTree_IsCopyKeys = chkOrteTreeCopyKeyValues.Checked

            _Options.OrteList_IsAenderungsschutz = chkOrteListAenderungsschutz.Checked
            _Options.OrteList_IsCloud = chkOrteListCloud.Checked
            _Options.OrteList_IsCopyWKT = chkOrteListGeometrieCopyWKT.Checked
            _Options.OrteList_IsPasteWKT = chkOrteListGeometriePasteWKT.Checked
            _Options.OrteList_IsOffizellesElement = chkOrteListOffizelleElemente.Checked
            _Options.OrteList_IsUmkreissuche = chkOrteListUmkreissuche.Checked
            _Options.OrteList_IsBilderDokumente = chkOrteListBilderDokumente.Checked
            _Options.OrteList_IsCopyKeys = chkOrteListCopyKeyValues.Checked

            _Options.List_IsKorrektureintrag = chkListeAddKorrektur.Checked
            _Options.List_IsAenderungsschutz = chkListeAenderungsschutz.Checked
            _Options.List_IsBerechnungsstatus = chkListeBerechnungsstatus.Checked
            _Options.List_IsCloud = chkListeCloud.Checked
            _Options.List_IsEtikettendruck = chkListeEtikettendruck.Checked
            _Options.List_IsLesezeichen = chkListeLesezeichen.Checked
            _Options.List_IsLiteratur = chkListeLiteratur.Checked
            _Options.List_IsUmkreissuche = chkListeUmkreissuche.Checked
            _Options.List_IsWeitereAnzahlfelder = chkListeWeitereAnzahlfelder.Checked
            _Options.List_IsZusatzfelder = chkListeZusatzfelder.Checked
            _Options.List_IsCopyKeys = chkListeCopyKeyValues.Checked
            _Options.List_IsBilderDokumente = chkListeBilderDokumente.Checked
        End If
    End Sub

    ''' <summary>
    ''' Scrolls the panel by a fixed 50 pixels per wheel event in the direction of the wheel,
    ''' whatever the size of the delta.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(sender As Object, e As Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        ' The getter returns the scroll offset as negative coordinates, while the setter expects
        ' positive ones, hence the sign flips below.
        Dim p As Point = Me.GroupPanel.AutoScrollPosition
        p.X = -p.X
        ' Example: scrolled 120 pixels down, the getter gives Y = -120. A wheel-up delta of +120
        ' has sign 1, so Y becomes 120 - 50 = 70, which moves the view up by 50. A wheel-down
        ' delta of -120 gives 170 instead.
        p.Y = -p.Y - Math.Sign(e.Delta) * 50
        Me.GroupPanel.AutoScrollPosition = p
    End Sub

    ''' <summary>
    ''' Wheel events go to the focused control, so the panel is selected whenever the control
    ''' becomes visible; this lets the wheel handler above work without a click into the panel
    ''' first.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.GroupPanel.Select()
        End If
    End Sub

End Class
