' Hosts a general editor for one Art record together with a set of mode-specific child editors. It
' hands the application object and the ReferenzEditor to each child, and it shows the children
' that match the current edit mode. Setting Application runs InitControl, which docks the
' children, restores the saved Bundesland and enters the ArtBeschreibung mode. Callers then pass
' an Art through SetNewArtNode and call RefreshData, which pushes that Art, the Bundesland, the
' image type and the detail group into the children of the effective mode and reloads them. Before
' the Art or the mode changes, Store saves the general editor and the current mode's data editor,
' and a False result blocks the switch. Child events for stored data, logs, buttons and data
' changes are passed on through this control's own events.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class ctlReferenzEditArt
    ''' <summary>
    ''' Registry section name used to save the Bundesland choice in the ID_Bundesland setter and to
    ''' read it back in InitControl.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArt"
    ''' <summary>
    ''' Lower bound for the splitter position above the general editor; ApplyLayoutMetrics raises it
    ''' when the layout asks for more height.
    ''' </summary>
    Private Const cHoeheAllgemein As Integer = 328

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Detail group passed only to the Steckbrief details editor during RefreshData; it starts at 1
    ''' until a caller sets it.
    ''' </summary>
    Private _ID_ArtenDetailGruppe As Integer = 1
    ''' <summary>
    ''' Bundesland passed to the map, description and image editors; InitControl overwrites it from
    ''' the registry when the saved value is numeric.
    ''' </summary>
    Private _ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.BaseDE
    ''' <summary>
    ''' When True, Store returns True without saving anything and SetNewArtNode skips its save; the
    ''' setter mirrors it into four children.
    ''' </summary>
    Private _CancelSave As Boolean = False
    Private _EditMode As eReferenzArtEditMode = eReferenzArtEditMode.ArtBeschreibung
    ''' <summary>
    ''' Last log table fetched by ShowArtLogs, kept so that the next call can dispose it before it
    ''' fetches a new one.
    ''' </summary>
    Private _Logs As DataTable = Nothing

    ''' <summary>
    ''' Raised with the current Art's SystemCode and ID_Art after RefreshData reloaded a child, or
    ''' when the general editor reports a change.
    ''' </summary>
    Public Event DataChanged(ByVal SystemCode As String, ID_Art As Integer)
    Public Event EditModeChanged()

    ''' <summary>
    ''' Raised by ShowArtLogs and passed on from several children; whoever raises it supplies the
    ''' heading and the text shown when the table is empty.
    ''' </summary>
    Public Event ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String)
    Public Event RefreshButtons()

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property EditMode As eReferenzArtEditMode
        Get
            Return _EditMode
        End Get
    End Property

    ''' <summary>
    ''' Effective mode used for visibility and data loading. An Art with ID_Art 0 always gets
    ''' ArtBeschreibung whatever mode was chosen, so only the main data editor is loaded for it.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Private ReadOnly Property EditModeInt As eReferenzArtEditMode
        Get
            If ArtNode.ID_Art = 0 Then Return eReferenzArtEditMode.ArtBeschreibung
            Return _EditMode
        End Get
    End Property


    <ComponentModel.Browsable(False)>
    Public Property CancelSave As Boolean
        Get
            Return _CancelSave
        End Get
        Set(value As Boolean)
            _CancelSave = value
            ' The flag reaches exactly the four children whose Store this control calls; the other
            ' children don't receive it.
            Me.CtlReferenzEditArtAllgemein.CancelSave = _CancelSave
            Me.CtlReferenzEditArtData.CancelSave = _CancelSave
            Me.CtlReferenzEditArtDataBeschreibung.CancelSave = _CancelSave
            Me.CtlReferenzEditArtDataBeschreibungPhaenogramm.CancelSave = _CancelSave
        End Set
    End Property


    ''' <summary>
    ''' Image type for the Bilder editor, derived from the public EditMode. For example,
    ''' DatenWeltkarte gives Weltkarte and DatenBilder gives Steckbrief, and any mode without a
    ''' mapping gives unknown.
    ''' </summary>
    Private ReadOnly Property ID_ImageType As eReferenzArtImageType
        Get
            Select Case EditMode
                Case eReferenzArtEditMode.DatenWeltkarte
                    Return eReferenzArtImageType.Weltkarte
                Case eReferenzArtEditMode.DatenVorkommenPublikationAlleKreise
                    Return eReferenzArtImageType.KreiskarteAlle
                Case eReferenzArtEditMode.DatenBilder
                    Return eReferenzArtImageType.Steckbrief
                Case eReferenzArtEditMode.DatenVorkommenProFOeGK10
                    Return eReferenzArtImageType.FreistellerBundeskarte
                Case Else
                    Return eReferenzArtImageType.unknown
            End Select
        End Get
    End Property

    Public Property ID_Bundesland As Enums.eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set
            ' An equal value returns early, so the registry write and the reload run only on an
            ' actual change.
            If _ID_Bundesland = Value Then Exit Property
            _ID_Bundesland = Value
            ' Saved first so that InitControl restores it next time; RefreshData then notices the
            ' difference in each Bundesland-dependent child of the current mode and reloads it.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", _ID_Bundesland)
            RefreshData()
        End Set
    End Property

    Public Property ID_ArtenDetailGruppe As Integer
        Get
            Return _ID_ArtenDetailGruppe
        End Get
        Set
            ' Same early exit on an unchanged value; the reload hands the new group to the
            ' Steckbrief details editor when that mode is active.
            If _ID_ArtenDetailGruppe = Value Then Exit Property
            _ID_ArtenDetailGruppe = Value
            RefreshData()
        End Set
    End Property

    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            ' Creates an empty node on first access, so this getter never returns Nothing even
            ' after SetNewArtNode(Nothing), and callers can read ID_Art without a null check.
            If _ArtNode Is Nothing Then _ArtNode = New clsArtNodeData
            Return (_ArtNode)
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored; every non-null assignment runs InitControl again, which
            ' re-docks, re-assigns the children and re-reads the registry.
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' Stored without a null check and forwarded to the listed children; Store, ShowArtLogs
            ' and AddArtLog use it for permission checks and server calls.
            _RefEditor = value
            CtlReferenzEditArtAllgemein.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataSchutzstatus.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataSynonyme.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataVorkommen.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataBeschreibung.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataBeschreibungPhaenogramm.ReferenzEditor = _RefEditor
            CtlReferenzEditArtSteckbriefDetails.ReferenzEditor = _RefEditor
            CtlReferenzEditArtSteckbriefPhaenogramm.ReferenzEditor = _RefEditor
            CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ReferenzEditor = _RefEditor
            CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ReferenzEditor = _RefEditor
            CtlReferenzEditArtData.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataBilder.ReferenzEditor = _RefEditor
            CtlReferenzEditArtChangeLog.ReferenzEditor = _RefEditor
            CtlReferenzEditArtDataIDMapping.ReferenzEditor = _RefEditor
        End Set
    End Property

    ''' <summary>
    ''' Sizes the top pane of SplitterMain for the general editor: at least cHoeheAllgemein, or more
    ''' if its layout control prefers more. For example, a preferred height of 410 gives 410, while
    ''' 300 gives 328.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutMetrics()
        MyBase.ApplyLayoutMetrics()

        Dim aktuelleHoeheAllgemein As Integer = cHoeheAllgemein

        Dim an As DevExpress.XtraLayout.LayoutControl = ctlBase.FindLayoutControl(CtlReferenzEditArtAllgemein)
        If Not an Is Nothing Then
            Dim PreferredSize As Size = an.GetPreferredSize(Size.Empty)
            If PreferredSize.Height > aktuelleHoeheAllgemein Then aktuelleHoeheAllgemein = PreferredSize.Height
        End If

        ' Assigned only when the position differs, so repeated layout passes leave an unchanged
        ' splitter alone.
        If SplitterMain.SplitterPosition <> aktuelleHoeheAllgemein Then SplitterMain.SplitterPosition = aktuelleHoeheAllgemein
    End Sub

    ''' <summary>
    ''' Fetches the change log of the tblArten rows for the current Art and hands it to the host
    ''' through ShowLogs. It reads _ArtNode directly, so it does nothing when no node was ever set
    ''' or the Art has ID_Art 0.
    ''' </summary>
    Public Sub ShowArtLogs()
        If _ArtNode Is Nothing Then Exit Sub
        If _ArtNode.ID_Art = 0 Then Exit Sub

        ' The previous table is disposed before it is replaced, so a host that keeps the table it
        ' received earlier holds a disposed object after this call.
        If _Logs IsNot Nothing Then _Logs.Dispose()
        _Logs = Nothing
        _Logs = ReferenzEditor.Server_GetLogData("tblArten", "ID_Art", 0, 0, _ArtNode.ID_Art, 0)
        RaiseEvent ShowLogs(_Logs, _ArtNode.Art_Wissenschaftlich_Autor, "Für diese Art sind noch keine Änderungen in den allgemeinen Artdaten vorhanden.")
    End Sub

    ''' <summary>
    ''' Runs on every assignment of Application; it prepares the children but loads no Art data
    ''' itself.
    ''' </summary>
    Private Sub InitControl()
        CtlReferenzEditArtAllgemein.Dock = DockStyle.Fill
        CtlReferenzEditArtDataSchutzstatus.Dock = DockStyle.Fill
        CtlReferenzEditArtDataSynonyme.Dock = DockStyle.Fill
        CtlReferenzEditArtDataVorkommen.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBeschreibung.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefDetails.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefPhaenogramm.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Dock = DockStyle.Fill
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Dock = DockStyle.Fill
        CtlReferenzEditArtData.Dock = DockStyle.Fill
        CtlReferenzEditArtDataBilder.Dock = DockStyle.Fill
        CtlReferenzEditArtChangeLog.Dock = DockStyle.Fill
        CtlReferenzEditArtDataIDMapping.Dock = DockStyle.Fill

        CtlReferenzEditArtAllgemein.Application = _App
        CtlReferenzEditArtDataSchutzstatus.Application = _App
        CtlReferenzEditArtDataSynonyme.Application = _App
        CtlReferenzEditArtDataVorkommen.Application = _App
        CtlReferenzEditArtDataBeschreibung.Application = _App
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Application = _App
        CtlReferenzEditArtSteckbriefDetails.Application = _App
        CtlReferenzEditArtSteckbriefPhaenogramm.Application = _App
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Application = _App
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Application = _App
        CtlReferenzEditArtData.Application = _App
        CtlReferenzEditArtDataBilder.Application = _App
        CtlReferenzEditArtChangeLog.Application = _App
        CtlReferenzEditArtDataIDMapping.Application = _App

        ' The two map editors get fixed image types here once, whereas the Bilder editor's type
        ' follows the mode on each RefreshData.
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_ImageType = eReferenzArtImageType.KrVPub
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_ImageType = eReferenzArtImageType.NrVPub

        panSchutzStatusVorkommen.Dock = DockStyle.Fill
        panVorkommenskarte.Dock = DockStyle.Fill

        ' Reads the saved setting twice, once to check that it is numeric and once to convert it;
        ' a non-numeric value leaves _ID_Bundesland unchanged. The field is written directly, so
        ' the setter's save and refresh don't run.
        If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", Enums.eBundeslaender.BaseDE)) Then _ID_Bundesland = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", Enums.eBundeslaender.BaseDE), Enums.eBundeslaender)

        ' Because _EditMode starts as ArtBeschreibung, on the first initialisation this call
        ' returns True at once, without saving and without raising EditModeChanged.
        SetNewEditMode(eReferenzArtEditMode.ArtBeschreibung)
    End Sub

    ''' <summary>
    ''' Saves pending edits, first in the general editor and then in the data editor of the current
    ''' mode. It returns True without saving when CancelSave is set or ID_Art is 0, and False as
    ''' soon as a child's Store fails, skipping RefreshButtons. Modes not named in the Select save
    ''' only the general editor.
    ''' </summary>
    Public Function Store() As Boolean
        If CancelSave Then Return True
        If ArtNode.ID_Art = 0 Then Return True

        If CtlReferenzEditArtAllgemein.ArtNode IsNot Nothing Then
            ' A child is saved only when it holds the same Art as this control; a child still
            ' showing an earlier Art is skipped and counts as success.
            If CtlReferenzEditArtAllgemein.ArtNode.ID_Art = ArtNode.ID_Art Then
                ' Without the Arten edit right, the general and ArtBeschreibung editors are
                ' skipped and the step counts as success; the description and Phaenogramm editors
                ' below are saved without this check.
                If ReferenzEditor.User_AllowEditArten Then
                    If Not (CtlReferenzEditArtAllgemein.Store) Then Return False
                End If
            End If
        End If

        Select Case EditMode
            Case eReferenzArtEditMode.DatenBeschreibung
                If CtlReferenzEditArtDataBeschreibung.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtDataBeschreibung.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If Not (CtlReferenzEditArtDataBeschreibung.Store) Then Return False
                    End If
                End If
            Case eReferenzArtEditMode.DatenPhaenogramm
                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If Not (CtlReferenzEditArtDataBeschreibungPhaenogramm.Store) Then Return False
                    End If
                End If
            Case eReferenzArtEditMode.ArtBeschreibung
                If CtlReferenzEditArtData.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtData.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If ReferenzEditor.User_AllowEditArten Then
                            If Not (CtlReferenzEditArtData.Store) Then Return False
                        End If
                    End If
                End If
        End Select

        RaiseEvent RefreshButtons()
        Return True
    End Function

    ''' <summary>
    ''' Saves the current Art unless CancelSave is set, then swaps in the new node. After a failed
    ''' save the old node stays and False is returned. Children are not updated here; RefreshData
    ''' has to run afterwards.
    ''' </summary>
    Public Function SetNewArtNode(NewArtNode As clsArtNodeData) As Boolean
        If CancelSave = False Then
            If Store() = False Then Return False
        End If

        _ArtNode = NewArtNode
        Return True
    End Function


    ''' <summary>
    ''' The value unknown is rejected, and the current mode is accepted without saving. With a
    ''' loaded Art (ID_Art &gt; 0) the current mode is saved first; on failure a warning dialog
    ''' appears and the mode stays as it was. No child is reloaded here, so RefreshData must follow
    ''' to show the new mode.
    ''' </summary>
    Public Function SetNewEditMode(NewEditMode As eReferenzArtEditMode) As Boolean
        If NewEditMode = eReferenzArtEditMode.unknown Then Return False
        If NewEditMode = _EditMode Then Return True

        If ArtNode.ID_Art > 0 Then
            If Not Store() Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        _EditMode = NewEditMode
        RaiseEvent EditModeChanged()

        Return True
    End Function

    ''' <summary>
    ''' Toggles the children for the effective mode and keeps the general editor on the current Art.
    ''' It then pushes Art, Bundesland, image type and detail group into the active mode's children
    ''' and reloads a child only when something it holds differs or Force is True. DataChanged fires
    ''' once at the end if any reload happened.
    ''' </summary>
    Public Sub RefreshData(Optional Force As Boolean = False)
        Dim changed As Boolean = False

        If EditMode = eReferenzArtEditMode.unknown Then Exit Sub
        ' The ArtNode getter never returns Nothing, so in practice only the unknown mode ends the
        ' call here.
        If ArtNode Is Nothing Then Exit Sub

        panSchutzStatusVorkommen.Visible = (EditModeInt = eReferenzArtEditMode.DatenSchutzstatus)
        panVorkommenskarte.Visible = (EditModeInt = eReferenzArtEditMode.DatenVorkommensKarteENVKreise)
        CtlReferenzEditArtDataSynonyme.Visible = (EditModeInt = eReferenzArtEditMode.ArtSynonyme)
        CtlReferenzEditArtData.Visible = (EditModeInt = eReferenzArtEditMode.ArtBeschreibung)
        CtlReferenzEditArtChangeLog.Visible = (EditModeInt = eReferenzArtEditMode.ArtLog)
        CtlReferenzEditArtDataBeschreibung.Visible = (EditModeInt = eReferenzArtEditMode.DatenBeschreibung)
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Visible = (EditModeInt = eReferenzArtEditMode.DatenPhaenogramm)
        CtlReferenzEditArtSteckbriefDetails.Visible = (EditModeInt = eReferenzArtEditMode.SteckbriefDetailsNew)
        ' The Steckbrief Phaenogramm editor is tied to the DatenVorkommenProFOeGK10 mode, matching
        ' its case in the Select below.
        CtlReferenzEditArtSteckbriefPhaenogramm.Visible = (EditModeInt = eReferenzArtEditMode.DatenVorkommenProFOeGK10)
        CtlReferenzEditArtDataIDMapping.Visible = (EditModeInt = eReferenzArtEditMode.DatenIDExchange)
        ' These four children are set visible in every mode; only the two panels and the other
        ' children are toggled by mode.
        CtlReferenzEditArtDataVorkommen.Visible = True
        CtlReferenzEditArtDataSchutzstatus.Visible = True
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Visible = True
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Visible = True

        Select Case EditModeInt
            ' The Bilder editor serves three modes, which differ only in the image type it
            ' receives below.
            Case eReferenzArtEditMode.DatenWeltkarte, eReferenzArtEditMode.DatenVorkommenPublikationAlleKreise, eReferenzArtEditMode.DatenBilder
                CtlReferenzEditArtDataBilder.Visible = True
            Case Else
                CtlReferenzEditArtDataBilder.Visible = False
        End Select

        ' The general editor follows ArtNode by Path rather than by ID_Art. It is reloaded when it
        ' has no node, when the paths differ, or on Force, and its reload does not set changed.
        If CtlReferenzEditArtAllgemein.ArtNode Is Nothing Then
            CtlReferenzEditArtAllgemein.SetNewArtNode(ArtNode)
            CtlReferenzEditArtAllgemein.RefreshData()
        Else
            If CtlReferenzEditArtAllgemein.ArtNode.Path <> ArtNode.Path Or Force = True Then
                CtlReferenzEditArtAllgemein.SetNewArtNode(ArtNode)
                CtlReferenzEditArtAllgemein.RefreshData()
            End If
        End If

        ' Force marks the mode's children as changed, so they reload even when nothing they hold
        ' differs.
        If Force = True Then changed = True

        ' Each branch works the same way: it assigns the node when the child has none, holds a
        ' different ID_Art, or Force is set, then compares the extra settings. For example, moving
        ' from Art 5 to Art 7 in DatenBeschreibung sets the node, reloads the editor and raises
        ' DataChanged with ID 7.
        Select Case EditModeInt
            Case eReferenzArtEditMode.DatenSchutzstatus
                If CtlReferenzEditArtDataVorkommen.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataVorkommen.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtDataVorkommen.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataVorkommen.ArtNode = ArtNode
                        changed = True
                    End If
                End If
                ' changed is shared by both children of this branch, so once the Vorkommen editor
                ' needed a reload, the Schutzstatus editor below reloads too, even if it already
                ' held the Art.
                If changed = True Then CtlReferenzEditArtDataVorkommen.RefreshData()

                If CtlReferenzEditArtDataSchutzstatus.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataSchutzstatus.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtDataSchutzstatus.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataSchutzstatus.ArtNode = ArtNode
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtDataSchutzstatus.RefreshData()

            Case eReferenzArtEditMode.ArtSynonyme
                If CtlReferenzEditArtDataSynonyme.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataSynonyme.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtDataSynonyme.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataSynonyme.ArtNode = ArtNode
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtDataSynonyme.RefreshData()

            ' This editor receives the node through SetNewArtNode, whereas several others here get
            ' it by assigning their ArtNode property.
            Case eReferenzArtEditMode.ArtBeschreibung
                If CtlReferenzEditArtData.ArtNode Is Nothing Then
                    CtlReferenzEditArtData.SetNewArtNode(ArtNode)
                    changed = True
                Else
                    If CtlReferenzEditArtData.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtData.SetNewArtNode(ArtNode)
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtData.RefreshData()

            Case eReferenzArtEditMode.ArtLog
                If CtlReferenzEditArtChangeLog.ArtNode Is Nothing Then
                    CtlReferenzEditArtChangeLog.SetNewArtNode(ArtNode)
                    changed = True
                Else
                    If CtlReferenzEditArtChangeLog.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtChangeLog.SetNewArtNode(ArtNode)
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtChangeLog.RefreshData()

            Case eReferenzArtEditMode.DatenIDExchange
                If CtlReferenzEditArtDataIDMapping.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataIDMapping.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtDataIDMapping.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataIDMapping.ArtNode = ArtNode
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtDataIDMapping.RefreshData()

            Case eReferenzArtEditMode.DatenBilder, eReferenzArtEditMode.DatenWeltkarte, eReferenzArtEditMode.DatenVorkommenPublikationAlleKreise
                If CtlReferenzEditArtDataBilder.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBilder.SetNewArtNode(ArtNode)
                    changed = True
                Else
                    If CtlReferenzEditArtDataBilder.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataBilder.SetNewArtNode(ArtNode)
                        changed = True
                    End If
                End If

                ' Bundesland and image type are compared after the node, and each of them alone
                ' triggers a reload. For example, switching from DatenWeltkarte to DatenBilder on
                ' the same Art changes the type from Weltkarte to Steckbrief and reloads the
                ' editor.
                If CtlReferenzEditArtDataBilder.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBilder.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                If CtlReferenzEditArtDataBilder.ID_ImageType <> ID_ImageType Then
                    CtlReferenzEditArtDataBilder.ID_ImageType = ID_ImageType
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtDataBilder.RefreshData()

            Case eReferenzArtEditMode.DatenBeschreibung
                If CtlReferenzEditArtDataBeschreibung.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBeschreibung.SetNewArtNode(ArtNode)
                    changed = True
                Else
                    If CtlReferenzEditArtDataBeschreibung.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataBeschreibung.SetNewArtNode(ArtNode)
                        changed = True
                    End If
                End If

                If CtlReferenzEditArtDataBeschreibung.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBeschreibung.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtDataBeschreibung.RefreshData()

            Case eReferenzArtEditMode.DatenPhaenogramm
                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBeschreibungPhaenogramm.SetNewArtNode(ArtNode)
                    changed = True
                Else
                    If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtDataBeschreibungPhaenogramm.SetNewArtNode(ArtNode)
                        changed = True
                    End If
                End If

                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshData()
            Case eReferenzArtEditMode.SteckbriefDetailsNew
                If CtlReferenzEditArtSteckbriefDetails.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefDetails.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtSteckbriefDetails.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtSteckbriefDetails.ArtNode = ArtNode
                        changed = True
                    End If
                End If

                If CtlReferenzEditArtSteckbriefDetails.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefDetails.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                ' The detail group reaches only this editor; a group change in other modes is kept
                ' in the field but not passed on.
                If CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe <> ID_ArtenDetailGruppe Then
                    CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe = ID_ArtenDetailGruppe
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtSteckbriefDetails.RefreshData()
            Case eReferenzArtEditMode.DatenVorkommenProFOeGK10
                If CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode = ArtNode
                        changed = True
                    End If
                End If
                If changed = True Then CtlReferenzEditArtSteckbriefPhaenogramm.RefreshData()

            Case eReferenzArtEditMode.DatenVorkommensKarteENVKreise
                If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode = ArtNode
                        changed = True
                    End If
                End If

                If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtSteckbriefVorkommenskarteKreise.RefreshData()

                ' changed carries over from the Kreise map, so a reload there also reloads the
                ' Naturräume map.
                If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode = ArtNode
                    changed = True
                Else
                    If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode.ID_Art <> ArtNode.ID_Art Or Force = True Then
                        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode = ArtNode
                        changed = True
                    End If
                End If

                If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_Bundesland = ID_Bundesland
                    changed = True
                End If

                If changed = True Then CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.RefreshData()

        End Select

        ' Reads _ArtNode directly and fires at most once per call, however many children were
        ' reloaded.
        If changed = True Then
            RaiseEvent DataChanged(_ArtNode.SystemCode, _ArtNode.ID_Art)
        End If
    End Sub

    ''' <summary>
    ''' When the general editor asks for a reload, only the child of the public EditMode is
    ''' reloaded, without resending the Art. Modes with no case here, such as DatenWeltkarte, the
    ''' Steckbrief modes and the map modes, reload nothing.
    ''' </summary>
    Private Sub CtlReferenzEditArtAllgemein_ReloadData() Handles CtlReferenzEditArtAllgemein.ReloadData
        Select Case EditMode
            Case eReferenzArtEditMode.ArtSynonyme
                CtlReferenzEditArtDataSynonyme.RefreshData()
            Case eReferenzArtEditMode.ArtBeschreibung
                CtlReferenzEditArtData.RefreshData()
            Case eReferenzArtEditMode.ArtLog
                CtlReferenzEditArtChangeLog.RefreshData()
            Case eReferenzArtEditMode.DatenIDExchange
                CtlReferenzEditArtDataIDMapping.RefreshData()
            Case eReferenzArtEditMode.DatenBilder
                CtlReferenzEditArtDataBilder.RefreshData()
            Case eReferenzArtEditMode.DatenBeschreibung
                CtlReferenzEditArtDataBeschreibung.RefreshData()
            Case eReferenzArtEditMode.DatenPhaenogramm
                CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshData()
            Case eReferenzArtEditMode.DatenSchutzstatus
                CtlReferenzEditArtDataVorkommen.RefreshData()
                CtlReferenzEditArtDataSchutzstatus.RefreshData()
        End Select
    End Sub

    ''' <summary>
    ''' After any of these five data editors stores, the general editor is stored as well; its
    ''' result is ignored.
    ''' </summary>
    Private Sub CtlReferenzEditArtDataBeschreibung_DataStored() Handles CtlReferenzEditArtData.DataStored, CtlReferenzEditArtDataSchutzstatus.DataStored, CtlReferenzEditArtDataVorkommen.DataStored, CtlReferenzEditArtDataBeschreibung.DataStored, CtlReferenzEditArtDataBeschreibungPhaenogramm.DataStored
        CtlReferenzEditArtAllgemein.Store()
    End Sub

    ''' <summary>
    ''' Passes child log requests on unchanged, so the host shows all logs through one event.
    ''' </summary>
    Private Sub EventShowLogs(Logs As DataTable, Heading As String, NoDataText As String) Handles CtlReferenzEditArtDataBeschreibung.ShowLogs, CtlReferenzEditArtDataBeschreibungPhaenogramm.ShowLogs, CtlReferenzEditArtSteckbriefDetails.ShowLogs, CtlReferenzEditArtSteckbriefPhaenogramm.ShowLogs, CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ShowLogs, CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ShowLogs
        RaiseEvent ShowLogs(Logs, Heading, NoDataText)
    End Sub

    ''' <summary>
    ''' Passes on the general editor's change with the current Art's identifiers, read from
    ''' _ArtNode.
    ''' </summary>
    Private Sub CtlReferenzEditArtAllgemein_DataChanged() Handles CtlReferenzEditArtAllgemein.DataChanged
        RaiseEvent DataChanged(_ArtNode.SystemCode, _ArtNode.ID_Art)
    End Sub


    ''' <summary>
    ''' Delegates to the change log editor, which loads the log itself.
    ''' </summary>
    Public Sub RefreshArtLogs()
        CtlReferenzEditArtChangeLog.RefreshArtLogs()
    End Sub

    ''' <summary>
    ''' Asks the user for a comment in a multi-line input dialog and adds it as a log entry for the
    ''' current Art through the server. It returns False when there is no Art, ID_Art is 0, the
    ''' dialog is cancelled or the text is blank; otherwise it returns the server's result. The
    ''' Using block disposes the dialog on every return path.
    ''' </summary>
    Public Function AddArtLog() As Boolean
        If _ArtNode Is Nothing Then Return False
        If _ArtNode.ID_Art = 0 Then Return False

        Using Input As New Standard.Components.Forms.DevEx.frmInputExt
            With Input
                .Text = _App.Version.AppTitle
                .HeaderText = "Kommentar erfassen"
                .Caption = "Hier können Sie einen Kommentar zur Änderungsliste für diese Art hinzufügen."
                .IsShowCaption = True
                .IsShowHeader = True
                .IsMultiLine = True
                .Height = 250
                .Width = 400
                .Value = ""

                If .ShowDialog(Me) <> DialogResult.OK Then Return False
                ' Blank or whitespace-only input is rejected, but the untrimmed value is what gets
                ' sent.
                If .Value.Trim = "" Then Return False

                Return ReferenzEditor.Server_AddSystemLogArt(_ArtNode.ID_Art, .Value)
            End With
        End Using
    End Function

    ''' <summary>
    ''' Passes on RefreshButtons from every child except the general editor and
    ''' CtlReferenzEditArtData; Store raises the same event itself after a successful save.
    ''' </summary>
    Private Sub Controls_RefreshButtons() Handles CtlReferenzEditArtSteckbriefVorkommenskarteKreise.RefreshButtons, CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.RefreshButtons, CtlReferenzEditArtDataSynonyme.RefreshButtons, CtlReferenzEditArtDataVorkommen.RefreshButtons, CtlReferenzEditArtDataSchutzstatus.RefreshButtons, CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshButtons, CtlReferenzEditArtDataBeschreibung.RefreshButtons, CtlReferenzEditArtSteckbriefDetails.RefreshButtons, CtlReferenzEditArtSteckbriefPhaenogramm.RefreshButtons, CtlReferenzEditArtDataBilder.RefreshButtons, CtlReferenzEditArtChangeLog.RefreshButtons, CtlReferenzEditArtDataIDMapping.RefreshButtons
        RaiseEvent RefreshButtons()
    End Sub


End Class
End Namespace
