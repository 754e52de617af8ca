' A user control that holds a set of child editor controls for one Art node (ArtNode) and shows
' the one that matches the current edit mode. Assigning Application passes the shared application
' object to every child and restores the saved Bundesland from the registry. Assigning
' ReferenzEditor passes the editor to every child. Changing the node (SetNewArtNode) or the mode
' (SetNewEditMode) first calls Store, which saves the general child and the child for the current
' mode. RefreshData then sets visibility and gives node, Bundesland, image type and detail group
' only to the children of the effective mode, reloading them when a value differs. Child events
' are passed upward: a stored child also stores the general child, and ShowLogs, DataChanged and
' RefreshButtons are raised again to the host.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

Public Class ctlReferenzEditArt

    ''' <summary>
    ''' Key under which the Bundesland choice is saved and read in the per-form registry settings,
    ''' together with the application title and the value name "Bundesland".
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArt"

    ''' <summary>
    ''' Assigned only through the Application property; InitControl and the ID_Bundesland setter
    ''' dereference it, so Application has to be set before the Bundesland is changed.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Handed to every child by the ReferenzEditor setter; Store, ShowArtLogs and AddArtLog call
    ''' into it, so it has to be assigned before those run.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Replaced by SetNewArtNode and created on first read by the ArtNode property; ShowArtLogs,
    ''' AddArtLog and the DataChanged raises read this field directly.
    ''' </summary>
    Private _ArtNode As clsArtNodeData = Nothing

    ''' <summary>
    ''' Detail group passed only to the details child in Bundesland_Details mode; it starts at 1
    ''' and, unlike the Bundesland, is not written to the registry.
    ''' </summary>
    Private _ID_ArtenDetailGruppe As Integer = 1

    ''' <summary>
    ''' Default Bundesland, kept unless InitControl finds a numeric value saved under cRegistryName.
    ''' </summary>
    Private _ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Mecklenburg_Vorpommern
    ''' <summary>
    ''' When True, Store returns True at once and SetNewArtNode skips saving; the setter mirrors the
    ''' value into the four children whose Store this control calls.
    ''' </summary>
    Private _CancelSave As Boolean = False
    ''' <summary>
    ''' The initial value equals the mode InitControl requests, so the first SetNewEditMode(Data)
    ''' returns True without storing or raising EditModeChanged.
    ''' </summary>
    Private _EditMode As clsEnums.eReferenzArtEditMode = clsEnums.eReferenzArtEditMode.Data
    ''' <summary>
    ''' Table handed to ShowLogs subscribers; each ShowArtLogs call disposes it and fetches a new
    ''' one, so a subscriber cannot rely on it after the next call.
    ''' </summary>
    Private _Logs As DataTable = Nothing

    ''' <summary>
    ''' Raised with the node's SystemCode and ID_Art after RefreshData reloaded a mode child or ran
    ''' with Force, and when the general child reports a change.
    ''' </summary>
    Public Event DataChanged(ByVal SystemCode As String, ID_Art As Integer)
    ''' <summary>
    ''' Raised only by SetNewEditMode after the mode actually changed; not raised for the same mode,
    ''' for None or after a failed save.
    ''' </summary>
    Public Event EditModeChanged()
    ''' <summary>
    ''' Logs is passed ByRef, so a handler may replace the table reference held by the raiser.
    ''' </summary>
    Public Event ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String)
    ''' <summary>
    ''' Raised after a successful Store and whenever one of twelve children raises its own
    ''' RefreshButtons.
    ''' </summary>
    Public Event RefreshButtons()

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property EditMode As clsEnums.eReferenzArtEditMode
        Get
            ' Returns the stored mode even when ID_Art is 0; EditModeInt is the variant that
            ' substitutes Data in that case.
            Return _EditMode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Private ReadOnly Property EditModeInt As clsEnums.eReferenzArtEditMode
        Get
            ' A node with ID_Art 0 is always shown in Data mode, whatever _EditMode holds;
            ' example: mode Synonyme with ID_Art 0 makes RefreshData show only the Data child and
            ' load that one.
            If ArtNode.ID_Art = 0 Then Return clsEnums.eReferenzArtEditMode.Data
            Return _EditMode
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property CancelSave As Boolean
        Get
            Return _CancelSave
        End Get
        Set(value As Boolean)
            _CancelSave = value
            ' Passed on to exactly the four children that Store can save; the other children never
            ' receive this flag.
            CtlReferenzEditArtAllgemein.CancelSave = _CancelSave
            CtlReferenzEditArtData.CancelSave = _CancelSave
            CtlReferenzEditArtDataBeschreibung.CancelSave = _CancelSave
            CtlReferenzEditArtDataBeschreibungPhaenogramm.CancelSave = _CancelSave
        End Set
    End Property

    Private ReadOnly Property ID_ImageType As clsEnums.eReferenzArtImageType
        Get
            ' Maps the public EditMode (not EditModeInt) to the image type given to the pictures
            ' child; example: Bundesland_Verbreitung yields Verbreitung, and modes outside these
            ' four yield None.
            If EditMode = clsEnums.eReferenzArtEditMode.Bundesland_Schutzstrategie Then Return clsEnums.eReferenzArtImageType.Schutzstrategie
            If EditMode = clsEnums.eReferenzArtEditMode.Bundesland_Verbreitung Then Return clsEnums.eReferenzArtImageType.Verbreitung
            If EditMode = clsEnums.eReferenzArtEditMode.Artenbilder Then Return clsEnums.eReferenzArtImageType.Artenbilder
            If EditMode = clsEnums.eReferenzArtEditMode.Phaenogramm Then Return clsEnums.eReferenzArtImageType.Phaenogramm
            Return clsEnums.eReferenzArtImageType.None
        End Get
    End Property

    Public Property ID_Bundesland As Enums.eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            ' Setting the same value again returns early, so neither the registry write nor the
            ' refresh happens.
            If _ID_Bundesland = value Then Exit Property
            _ID_Bundesland = value
            ' Saved as the numeric text of the enum value, which InitControl reads back with
            ' IsNumber and CType.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", CStr(_ID_Bundesland))
            ' The refresh passes the new Bundesland to the visible children that use one and
            ' reloads them when it differs from theirs.
            RefreshData()
        End Set
    End Property

    Public Property ID_ArtenDetailGruppe As Integer
        Get
            Return _ID_ArtenDetailGruppe
        End Get
        Set(value As Integer)
            If _ID_ArtenDetailGruppe = value Then Exit Property
            _ID_ArtenDetailGruppe = value
            ' Only the Bundesland_Details child reads this value, so in other modes the refresh
            ' reloads nothing because of it.
            RefreshData()
        End Set
    End Property

    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            ' Creates an empty node on demand, so readers of this property never get Nothing, even
            ' after SetNewArtNode(Nothing).
            If _ArtNode Is Nothing Then _ArtNode = New clsArtNodeData
            Return _ArtNode
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Runs even when value is Nothing; it switches off a global Syncfusion grouping
            ' warning before any child grid is initialised.
            Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False
            ' A Nothing application is ignored: the previous one stays and InitControl does not
            ' run.
            If value Is Nothing Then Exit Property
            _App = value
            ' Each non-Nothing assignment runs InitControl again, which re-reads the Bundesland
            ' from the registry.
            InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' Stored first, then handed to all fourteen children; unlike Application, this setter
            ' triggers no refresh.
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

    Public Sub ShowArtLogs()
        ' Without a node or with ID_Art 0 there is no Art to query, so no log is fetched and no
        ' event is raised.
        If _ArtNode Is Nothing Then Exit Sub
        If _ArtNode.ID_Art = 0 Then Exit Sub
        ' The previous table is disposed before a new one is requested, so this control holds at
        ' most one log table.
        _Logs?.Dispose()
        _Logs = Nothing
        ' Fetches the change log of the tblArten rows keyed by ID_Art for the current Art.
        _Logs = ReferenzEditor.Server_GetLogData("tblArten", "ID_Art",
            0, 0, _ArtNode.ID_Art, 0)
        ' The heading uses the scientific name with author; the last text is shown by the receiver
        ' when the table has no rows.
        RaiseEvent ShowLogs(_Logs, "Änderungsprotokoll für " & _ArtNode.Art_Wissenschaftlich_Autor, "Für diese Art sind noch keine Änderungen in den allgemeinen Artdaten vorhanden.")
    End Sub

    Private Sub InitControl()

        ' All children fill the same area; the visibility switches in RefreshData decide which one
        ' is seen.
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

        ' Each child receives the same application object.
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

        ' The two map children differ only in the image type fixed here: one gets Landkreise, the
        ' other Naturraeume.
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_ImageType =
            clsEnums.eReferenzArtImageType.Landkreise
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_ImageType =
            clsEnums.eReferenzArtImageType.Naturraeume

        ' RefreshData switches these panels on and off by mode, while the Vorkommen, Schutzstatus
        ' and both map children themselves stay visible.
        panSchutzStatusVorkommen.Dock = DockStyle.Fill
        panVorkommenskarte.Dock = DockStyle.Fill

        ' Reads the saved value with the current default as fallback; only numeric text is
        ' converted, other text leaves the default. Assigning the field directly bypasses the
        ' ID_Bundesland setter, so there is no write-back and no refresh here.
        If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(
                                           _App.Version.AppTitle, cRegistryName, "Bundesland",
                                           CType(Enums.eBundeslaender.Mecklenburg_Vorpommern, String))) Then
            _ID_Bundesland = CType(_App.NetObjects.Registry.Get34uFormSetting(
                    _App.Version.AppTitle, cRegistryName, "Bundesland",
                    CType(Enums.eBundeslaender.Mecklenburg_Vorpommern, String)), Enums.eBundeslaender)
        End If

        ' On the first run _EditMode already is Data, so this returns True at once; on a later run
        ' from another mode it stores the current data before switching.
        SetNewEditMode(clsEnums.eReferenzArtEditMode.Data)

    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to save or every relevant child saved; returns False at
    ''' the first child Store that fails, skipping later saves and RefreshButtons. The general child
    ''' is saved in every mode, then only the child of the current mode, and each only if it holds
    ''' the same ID_Art as this control, so a child still holding another Art is not stored here.
    ''' </summary>
    Public Function Store() As Boolean
        If CancelSave Then Return True
        ' A node with ID_Art 0 is never stored and counts as success.
        If ArtNode.ID_Art = 0 Then Return True

        If CtlReferenzEditArtAllgemein.ArtNode IsNot Nothing Then
            If CtlReferenzEditArtAllgemein.ArtNode.ID_Art = ArtNode.ID_Art Then
                ' Saving the general and Data children requires User_AllowEditArten; the two
                ' Beschreibung saves do not check it.
                If ReferenzEditor.User_AllowEditArten Then
                    If Not CtlReferenzEditArtAllgemein.Store Then Return False
                End If
            End If
        End If

        ' Uses EditMode; since ID_Art 0 already returned above, EditModeInt would give the same
        ' value here. Modes without a case below save only the general child.
        Select Case EditMode

            Case clsEnums.eReferenzArtEditMode.Beschreibung
                If CtlReferenzEditArtDataBeschreibung.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtDataBeschreibung.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If Not CtlReferenzEditArtDataBeschreibung.Store Then Return False
                    End If
                End If

            Case clsEnums.eReferenzArtEditMode.Beschreibung_Phaenologie
                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If Not CtlReferenzEditArtDataBeschreibungPhaenogramm.Store Then Return False
                    End If
                End If

            Case clsEnums.eReferenzArtEditMode.Data
                If CtlReferenzEditArtData.ArtNode IsNot Nothing Then
                    If CtlReferenzEditArtData.ArtNode.ID_Art = ArtNode.ID_Art Then
                        If ReferenzEditor.User_AllowEditArten Then
                            If Not CtlReferenzEditArtData.Store Then Return False
                        End If
                    End If
                End If

        End Select
        ' Reached only when every attempted save succeeded.
        RaiseEvent RefreshButtons()
        Return True
    End Function

    ''' <summary>
    ''' Stores the current Art first unless CancelSave is set; if that fails, the old node stays and
    ''' False is returned. The new node is only assigned here; a RefreshData call is what passes it
    ''' to the children.
    ''' </summary>
    Public Function SetNewArtNode(NewArtNode As clsArtNodeData) As Boolean
        If Not CancelSave Then If Not Store() Then Return False
        _ArtNode = NewArtNode
        Return True
    End Function

    Public Function SetNewEditMode(NewEditMode As clsEnums.eReferenzArtEditMode) As Boolean

        ' None is rejected with False; requesting the current mode returns True without saving.
        If NewEditMode = clsEnums.eReferenzArtEditMode.None Then Return False
        If NewEditMode = _EditMode Then Return True

        ' Only nodes with ID_Art > 0 are saved before the switch; a failed save shows a message
        ' and keeps the old mode.
        If ArtNode.ID_Art > 0 Then
            If Not Store() Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        ' Only the mode is changed here; this method does not call RefreshData, so visibility and
        ' data loading wait for the next refresh.
        _EditMode = NewEditMode

        RaiseEvent EditModeChanged()
        Return True
    End Function

    ''' <summary>
    ''' Force reloads the general child and the current mode's children even when they already hold
    ''' this Art. Mode children are compared by ID_Art, the general child by Path.
    ''' </summary>
    Public Sub RefreshData(Optional Force As Boolean = False)
        Dim Changes As Boolean = False

        If EditMode = clsEnums.eReferenzArtEditMode.None Then Exit Sub
        If ArtNode Is Nothing Then Exit Sub

        ' Each child or panel is visible only when EditModeInt equals its mode; with ID_Art 0 only
        ' the Data child stays visible.
        panSchutzStatusVorkommen.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.SchutzstatusBundeslandvorkommen
        panVorkommenskarte.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Bundesland_Vorkommenskarte
        CtlReferenzEditArtDataSynonyme.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Synonyme
        CtlReferenzEditArtData.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Data
        CtlReferenzEditArtChangeLog.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.ChangeLog
        CtlReferenzEditArtDataBeschreibung.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Beschreibung
        CtlReferenzEditArtDataBeschreibungPhaenogramm.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Beschreibung_Phaenologie
        CtlReferenzEditArtSteckbriefDetails.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Bundesland_Details
        CtlReferenzEditArtSteckbriefPhaenogramm.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.Phaenogramm
        CtlReferenzEditArtDataIDMapping.Visible = EditModeInt = clsEnums.eReferenzArtEditMode.IDMapping

        ' These four are set visible in every mode, unlike the children above.
        CtlReferenzEditArtDataVorkommen.Visible = True
        CtlReferenzEditArtDataSchutzstatus.Visible = True
        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.Visible = True
        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.Visible = True

        ' The pictures child serves three modes; the images it shows depend on the ID_ImageType
        ' given to it further down.
        Select Case EditModeInt
            Case clsEnums.eReferenzArtEditMode.Artenbilder,
                 clsEnums.eReferenzArtEditMode.Bundesland_Verbreitung,
                 clsEnums.eReferenzArtEditMode.Bundesland_Schutzstrategie
                CtlReferenzEditArtDataBilder.Visible = True
            Case Else
                CtlReferenzEditArtDataBilder.Visible = False
        End Select

        ' The general child is reloaded in every mode when it has no node, its node's Path differs
        ' from the current one, or Force is set. That reload alone does not set Changes.
        If CtlReferenzEditArtAllgemein.ArtNode Is Nothing Then
            CtlReferenzEditArtAllgemein.SetNewArtNode(ArtNode)
            CtlReferenzEditArtAllgemein.RefreshData()
        Else
            If CtlReferenzEditArtAllgemein.ArtNode.Path <> ArtNode.Path Or Force Then
                CtlReferenzEditArtAllgemein.SetNewArtNode(ArtNode)
                CtlReferenzEditArtAllgemein.RefreshData()
            End If
        End If

        ' Changes is shared by all children of one mode, so a change in the first child also
        ' reloads the second. Example: in Bundesland_Vorkommenskarte the Kreise map has no node
        ' yet while Naturräume already holds this Art and Bundesland; Changes turns True at
        ' Kreise, so Naturräume is reloaded too.
        If Force Then Changes = True
        Select Case EditModeInt
            Case clsEnums.eReferenzArtEditMode.SchutzstatusBundeslandvorkommen
                ' Each case follows the same rule: assign the node when the child has none, holds
                ' another ID_Art, or Force is set, then reload the child once if anything changed.
                If CtlReferenzEditArtDataVorkommen.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataVorkommen.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtDataVorkommen.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataVorkommen.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtDataVorkommen.RefreshData()
                If CtlReferenzEditArtDataSchutzstatus.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataSchutzstatus.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtDataSchutzstatus.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataSchutzstatus.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtDataSchutzstatus.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Synonyme
                If CtlReferenzEditArtDataSynonyme.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataSynonyme.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtDataSynonyme.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataSynonyme.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtDataSynonyme.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Data
                If CtlReferenzEditArtData.ArtNode Is Nothing Then
                    CtlReferenzEditArtData.SetNewArtNode(ArtNode)
                    Changes = True
                Else
                    If CtlReferenzEditArtData.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtData.SetNewArtNode(ArtNode)
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtData.RefreshData()

            Case clsEnums.eReferenzArtEditMode.ChangeLog
                If CtlReferenzEditArtChangeLog.ArtNode Is Nothing Then
                    CtlReferenzEditArtChangeLog.SetNewArtNode(ArtNode)
                    Changes = True
                Else
                    If CtlReferenzEditArtChangeLog.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtChangeLog.SetNewArtNode(ArtNode)
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtChangeLog.RefreshData()

            Case clsEnums.eReferenzArtEditMode.IDMapping
                If CtlReferenzEditArtDataIDMapping.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataIDMapping.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtDataIDMapping.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataIDMapping.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtDataIDMapping.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Artenbilder,
                 clsEnums.eReferenzArtEditMode.Bundesland_Verbreitung,
                 clsEnums.eReferenzArtEditMode.Bundesland_Schutzstrategie
                If CtlReferenzEditArtDataBilder.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBilder.SetNewArtNode(ArtNode)
                    Changes = True
                Else
                    If CtlReferenzEditArtDataBilder.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataBilder.SetNewArtNode(ArtNode)
                        Changes = True
                    End If
                End If
                ' Bundesland and image type are compared separately; example: switching from
                ' Artenbilder to Bundesland_Verbreitung for the same Art changes ID_ImageType from
                ' Artenbilder to Verbreitung and reloads the pictures child.
                If CtlReferenzEditArtDataBilder.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBilder.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                If CtlReferenzEditArtDataBilder.ID_ImageType <> ID_ImageType Then
                    CtlReferenzEditArtDataBilder.ID_ImageType = ID_ImageType
                    Changes = True
                End If

                If Changes Then CtlReferenzEditArtDataBilder.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Beschreibung
                If CtlReferenzEditArtDataBeschreibung.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBeschreibung.SetNewArtNode(ArtNode)
                    Changes = True
                Else
                    If CtlReferenzEditArtDataBeschreibung.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataBeschreibung.SetNewArtNode(ArtNode)
                        Changes = True
                    End If
                End If
                ' The Bundesland is compared on every refresh, so changing ID_Bundesland reloads
                ' this child without any change of Art.
                If CtlReferenzEditArtDataBeschreibung.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBeschreibung.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                If Changes Then CtlReferenzEditArtDataBeschreibung.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Beschreibung_Phaenologie
                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode Is Nothing Then
                    CtlReferenzEditArtDataBeschreibungPhaenogramm.SetNewArtNode(ArtNode)
                    Changes = True
                Else
                    If CtlReferenzEditArtDataBeschreibungPhaenogramm.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtDataBeschreibungPhaenogramm.SetNewArtNode(ArtNode)
                        Changes = True
                    End If
                End If
                If CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtDataBeschreibungPhaenogramm.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                If Changes Then CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Bundesland_Details
                If CtlReferenzEditArtSteckbriefDetails.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefDetails.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtSteckbriefDetails.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtSteckbriefDetails.ArtNode = ArtNode
                        Changes = True
                    End If
                End If

                If CtlReferenzEditArtSteckbriefDetails.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefDetails.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                ' Only this child receives ID_ArtenDetailGruppe; a changed group reloads it while
                ' the node stays the same.
                If CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe <> ID_ArtenDetailGruppe Then
                    CtlReferenzEditArtSteckbriefDetails.ID_ArtenDetailGruppe = ID_ArtenDetailGruppe
                    Changes = True
                End If
                If Changes Then CtlReferenzEditArtSteckbriefDetails.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Phaenogramm
                If CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtSteckbriefPhaenogramm.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If Changes Then CtlReferenzEditArtSteckbriefPhaenogramm.RefreshData()

            ' Both maps receive the same node and Bundesland, each with its own image type set in
            ' InitControl.
            Case clsEnums.eReferenzArtEditMode.Bundesland_Vorkommenskarte

                If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                If Changes Then CtlReferenzEditArtSteckbriefVorkommenskarteKreise.RefreshData()

                If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode Is Nothing Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode = ArtNode
                    Changes = True
                Else
                    If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode.ID_Art <> ArtNode.ID_Art Or Force Then
                        CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ArtNode = ArtNode
                        Changes = True
                    End If
                End If
                If CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_Bundesland <> ID_Bundesland Then
                    CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ID_Bundesland = ID_Bundesland
                    Changes = True
                End If
                If Changes Then CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.RefreshData()

        End Select

        ' Raised at most once per refresh, when a child of the current mode was given new values
        ' or Force was set; a reload of only the general child does not raise it.
        If Changes Then RaiseEvent DataChanged(_ArtNode.SystemCode, _ArtNode.ID_Art)
    End Sub

    ''' <summary>
    ''' Reloads the current mode's children without comparing nodes. It switches on EditMode, and
    ''' the Bundesland_Details, Phaenogramm, Bundesland_Vorkommenskarte, Bundesland_Verbreitung and
    ''' Bundesland_Schutzstrategie modes have no case here.
    ''' </summary>
    Private Sub CtlReferenzEditArtAllgemein_ReloadData() Handles CtlReferenzEditArtAllgemein.ReloadData

        Select Case EditMode
            Case clsEnums.eReferenzArtEditMode.Synonyme
                CtlReferenzEditArtDataSynonyme.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Data
                CtlReferenzEditArtData.RefreshData()

            Case clsEnums.eReferenzArtEditMode.ChangeLog
                CtlReferenzEditArtChangeLog.RefreshData()

            Case clsEnums.eReferenzArtEditMode.IDMapping
                CtlReferenzEditArtDataIDMapping.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Artenbilder
                CtlReferenzEditArtDataBilder.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Beschreibung
                CtlReferenzEditArtDataBeschreibung.RefreshData()

            Case clsEnums.eReferenzArtEditMode.Beschreibung_Phaenologie
                CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshData()

            Case clsEnums.eReferenzArtEditMode.SchutzstatusBundeslandvorkommen
                CtlReferenzEditArtDataVorkommen.RefreshData()
                CtlReferenzEditArtDataSchutzstatus.RefreshData()

        End Select

    End Sub

    Private Sub CtlReferenzEditArtDataBeschreibung_DataStored() Handles CtlReferenzEditArtDataBeschreibung.DataStored, CtlReferenzEditArtData.DataStored, CtlReferenzEditArtDataVorkommen.DataStored, CtlReferenzEditArtDataSchutzstatus.DataStored, CtlReferenzEditArtDataBeschreibungPhaenogramm.DataStored
        ' After any of these five children has stored, the general child is stored as well; its
        ' result is not checked.
        CtlReferenzEditArtAllgemein.Store()
    End Sub

    Private Sub EventShowLogs(Logs As DataTable, Heading As String, NoDataText As String) Handles CtlReferenzEditArtSteckbriefDetails.ShowLogs, CtlReferenzEditArtSteckbriefPhaenogramm.ShowLogs, CtlReferenzEditArtDataBeschreibung.ShowLogs, CtlReferenzEditArtDataBeschreibungPhaenogramm.ShowLogs, CtlReferenzEditArtSteckbriefVorkommenskarteKreise.ShowLogs, CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.ShowLogs
        ' Log requests from six children are passed to the host unchanged.
        RaiseEvent ShowLogs(Logs, Heading, NoDataText)
    End Sub

    Private Sub CtlReferenzEditArtAllgemein_DataChanged() Handles CtlReferenzEditArtAllgemein.DataChanged
        ' A change reported by the general child is passed on with the current node's SystemCode
        ' and ID_Art.
        RaiseEvent DataChanged(_ArtNode.SystemCode, _ArtNode.ID_Art)
    End Sub

    Public Sub RefreshArtLogs()
        ' Delegates entirely to the change-log child.
        CtlReferenzEditArtChangeLog.RefreshArtLogs()
    End Sub

    ''' <summary>
    ''' Returns False for a missing node, ID_Art 0, a cancelled dialog or a blank comment; otherwise
    ''' returns the result of Server_AddSystemLogArt. The Using block disposes the dialog on every
    ''' return path.
    ''' </summary>
    Public Function AddArtLog() As Boolean
        If _ArtNode Is Nothing Then Return False
        If _ArtNode.ID_Art = 0 Then Return False

        Using Frm As New Standard.Components.Forms.frmInputExt

        With Frm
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
            ' Trim is used only for this check; the text is sent untrimmed.
            If .Value.Trim = "" Then Return False
            Return ReferenzEditor.Server_AddSystemLogArt(_ArtNode.ID_Art, .Value)
        End With
        End Using

    End Function

    Private Sub Controls_RefreshButtons() Handles CtlReferenzEditArtSteckbriefPhaenogramm.RefreshButtons, CtlReferenzEditArtSteckbriefDetails.RefreshButtons, CtlReferenzEditArtDataBeschreibung.RefreshButtons, CtlReferenzEditArtDataSynonyme.RefreshButtons, CtlReferenzEditArtDataSchutzstatus.RefreshButtons, CtlReferenzEditArtDataBilder.RefreshButtons, CtlReferenzEditArtChangeLog.RefreshButtons, CtlReferenzEditArtDataIDMapping.RefreshButtons, CtlReferenzEditArtDataVorkommen.RefreshButtons, CtlReferenzEditArtSteckbriefVorkommenskarteKreise.RefreshButtons, CtlReferenzEditArtSteckbriefVorkommenskarteNaturräume.RefreshButtons, CtlReferenzEditArtDataBeschreibungPhaenogramm.RefreshButtons
        ' Twelve children are forwarded here; the general and Data children are not among them.
        RaiseEvent RefreshButtons()
    End Sub

End Class
