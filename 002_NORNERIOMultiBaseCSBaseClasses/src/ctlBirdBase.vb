' Edits a set of bird-base settings through a user control, holding one clsBirdBaseSettings object
' built from the application passed in. LoadData copies the stored values into the controls once,
' with the change handlers muted during the copy. Later user edits make the handlers write every
' control value straight back into the same settings object and set the changed flag. Store then
' persists that object, and only when something was actually edited.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Public Class ctlBirdBase
    Public Event ResetMessages()
    ''' <summary>
    ''' Must be set (through the Application property) before ReadSettings runs; while it is
    ''' Nothing, loading is skipped entirely.
    ''' </summary>
    Dim _App As clsApplication = Nothing
    Dim _BirdBase As clsBirdBaseSettings = Nothing
    ''' <summary>
    ''' Set only by user edits; Store uses it to decide whether to persist anything.
    ''' </summary>
    Dim _HasChanged As Boolean = False
    ''' <summary>
    ''' True while ReadSettings fills the controls, so the change handlers ignore those programmatic
    ''' updates instead of marking the settings dirty.
    ''' </summary>
    Dim _NoToDo As Boolean = False
    ''' <summary>
    ''' Becomes True after the first complete read, which turns later LoadData calls into no-ops for
    ''' this instance.
    ''' </summary>
    Dim _ReadSettings As Boolean = False


    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' On the first assignment the settings object is created for the application; later
            ' assignments only rebind the existing object, so values already edited are kept.
            If _BirdBase Is Nothing Then
                _BirdBase = New clsBirdBaseSettings(_App)
            Else
                _BirdBase.Application = _App
            End If
        End Set
    End Property


    Public Sub New(Application As clsApplication)

        ' This call is required by the designer.
        InitializeComponent()
        ' Assigned through the property rather than the field so that _BirdBase exists before any
        ' load or store call.
        Me.Application = Application
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub LoadData()
        ReadSettings()
    End Sub

    Public Sub Store()
        ' Without any user edit since loading, nothing is written back.
        If _HasChanged Then
            _BirdBase.Store()
        End If
    End Sub

    Private Sub ReadSettings()
        Dim HasChanged As Boolean = False
        Dim GUIDBeob As String

        Dim Spalten As New List(Of String)

        '' Avoid multiple read-Events ??
        If _ReadSettings Then
            Exit Sub
        End If
        '' No user options?
        If _App Is Nothing Then
            Exit Sub
        End If

        _NoToDo = True

        ' Snapshots the flag so the value restored at the end is unaffected by anything the
        ' filling below triggers.
        HasChanged = _HasChanged

        GUIDBeob = _BirdBase.GUID_Beobachter
        ' A blank observer id is replaced by a Guid string formatted by FormatGUID_Std before it
        ' is given to the combo.
        If GUIDBeob.Trim = "" Then
            Dim g As New Guid
            GUIDBeob = clsGlobalFunctions.FormatGUID_Std(g.ToString)
        End If


        '' Beobachterilisten laden ggf.
        If cboBeobachter.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer) Then
            '' ## BEGINN FilterTextbox - clsComboBoxDatasets
            Spalten.Clear()
            ' The display member is the only column passed to the filter textbox.
            Spalten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer))
            With cboBeobachter
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer),
                              Spalten)
                .IsShowAllIfOnlyOneLeft = True
            End With
            '' ## ENDE FilterTextbox - clsComboBoxDatasets
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(cboBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)
        End If
        ' Refresh is only called when the combo reports that it needs it.
        If cboBeobachter.MustRefresh Then
            cboBeobachter.Refresh()
        End If

        ' Assigned only after the combo's data table has been loaded or cleared above.
        cboBeobachter.Value = GUIDBeob
        txtPraefixBeringungHome.Value = _BirdBase.PraefixBeringungHome
        txtPraefixBeringungNotHome.Value = _BirdBase.PraefixBeringungNotHome
        txtPraefixWiederfundHome.Value = _BirdBase.PraefixWiederfundHome
        txtPraefixWiederfundNotHome.Value = _BirdBase.PraefixWiederfundNotHome

        txtPfadBriefe.Value = _BirdBase.BasisFolder_Briefe
        txtPfadImporte.Value = _BirdBase.BasisFolder_Importe
        txtPfadEditor.Value = _BirdBase.PathTextEditor

        chkUseKAForNotHomeZentralen.Checked = _BirdBase.IsUseKARingserieForNotHomeZentralen
        chkUpdateKorrekturData.Checked = _BirdBase.IsUpdateKorrekturdataOnLoad
        chkShowKreisOnReferenzort.Checked = _BirdBase.IsShowKreisOnReferenzort
        chkShowVectorAsMeter.Checked = _BirdBase.IsShowVectorAsMeter
        chkShowVectorAsGrad.Checked = _BirdBase.IsShowVectorAsGrad

        chkUseAbgeschriebenBeobachter.Checked = _BirdBase.IsInsertAbgeschriebenOnBeobachter
        chkUseAbgeschriebenRingserie.Checked = _BirdBase.IsInsertAbgeschriebenOnRingserie

        chkUseBirdBaseMode_Beobachter.Checked = _BirdBase.IsUseBirdBaseMode_Beobachter
        chkUseBirdBaseMode_BStatus_2.Checked = _BirdBase.IsUseBirdBaseMode_BStatus_2

        ' Restores the snapshot, so filling the controls never leaves the control marked as
        ' changed.
        _HasChanged = HasChanged
        _NoToDo = False
        ' Set last, so an early exit before this point lets a later LoadData try again.
        _ReadSettings = True
    End Sub

    ''' <summary>
    ''' Whichever control fired, all eight text and combo values are copied back together, keeping
    ''' the settings object an exact mirror of the controls.
    ''' </summary>
    Private Sub ValueChanged() Handles cboBeobachter.ValueChanged, txtPraefixBeringungHome.ValueChanged, txtPraefixBeringungNotHome.ValueChanged, txtPraefixWiederfundHome.ValueChanged, txtPraefixWiederfundNotHome.ValueChanged, txtPfadBriefe.ValueChanged, txtPfadImporte.ValueChanged, txtPfadEditor.ValueChanged
        If Not _NoToDo Then
            _HasChanged = True
            _BirdBase.GUID_Beobachter = cboBeobachter.Value

            _BirdBase.PraefixBeringungHome = txtPraefixBeringungHome.Value
            _BirdBase.PraefixBeringungNotHome = txtPraefixBeringungNotHome.Value

            _BirdBase.PraefixWiederfundHome = txtPraefixWiederfundHome.Value
            _BirdBase.PraefixWiederfundNotHome = txtPraefixWiederfundNotHome.Value

            _BirdBase.BasisFolder_Briefe = txtPfadBriefe.Value
            _BirdBase.BasisFolder_Importe = txtPfadImporte.Value

            _BirdBase.PathTextEditor = txtPfadEditor.Value
        End If
    End Sub


    Private Sub txtPfadBriefe_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadBriefe.FileDialog
        ' The ByRef arguments configure the dialog the Eingabe control opens; the current path is
        ' preset as the starting selection.
        Cancel = False
        sFileName = txtPfadBriefe.Value
        DialogType = Eingabe.eDialogType.FolderBrowserDialog
        Title = "Verzeichnis wählen..."
    End Sub

    Private Sub txtPfadImporte_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadImporte.FileDialog
        Cancel = False
        sFileName = txtPfadImporte.Value
        DialogType = Eingabe.eDialogType.FolderBrowserDialog
        Title = "Verzeichnis wählen..."
    End Sub

    ''' <summary>
    ''' Like ValueChanged, any checkbox change rewrites all nine boolean settings from the current
    ''' check states.
    ''' </summary>
    Private Sub chkUseKAForNotHomeZentralen_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseKAForNotHomeZentralen.CheckedChanged, chkUpdateKorrekturData.CheckedChanged, chkShowKreisOnReferenzort.CheckedChanged, chkShowVectorAsMeter.CheckedChanged, chkShowVectorAsGrad.CheckedChanged, chkUseBirdBaseMode_Beobachter.CheckedChanged, chkUseBirdBaseMode_BStatus_2.CheckedChanged, chkUseAbgeschriebenBeobachter.CheckedChanged, chkUseAbgeschriebenRingserie.CheckedChanged
        If Not _NoToDo Then
            _HasChanged = True
            _BirdBase.IsUseKARingserieForNotHomeZentralen = chkUseKAForNotHomeZentralen.Checked
            _BirdBase.IsUpdateKorrekturdataOnLoad = chkUpdateKorrekturData.Checked
            _BirdBase.IsShowKreisOnReferenzort = chkShowKreisOnReferenzort.Checked
            _BirdBase.IsShowVectorAsMeter = chkShowVectorAsMeter.Checked
            _BirdBase.IsShowVectorAsGrad = chkShowVectorAsGrad.Checked

            _BirdBase.IsUseBirdBaseMode_Beobachter = chkUseBirdBaseMode_Beobachter.Checked
            _BirdBase.IsUseBirdBaseMode_BStatus_2 = chkUseBirdBaseMode_BStatus_2.Checked

            _BirdBase.IsInsertAbgeschriebenOnBeobachter = chkUseAbgeschriebenBeobachter.Checked
            _BirdBase.IsInsertAbgeschriebenOnRingserie = chkUseAbgeschriebenRingserie.Checked
        End If
    End Sub

    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        ' The AutoScrollPosition getter returns negated offsets while the setter expects positive
        ' ones, hence the sign flips below.
        Dim p As Point = GroupPanel.AutoScrollPosition

        p.X = -p.X
        ' One wheel notch moves 50 pixels regardless of Delta's size. Example: at offset 200 the
        ' getter gives Y = -200; Delta = +120 yields 200 - 50 = 150 (scroll up), and Delta = -120
        ' yields 250.
        p.Y = -p.Y - Math.Sign(e.Delta) * 50

        GroupPanel.AutoScrollPosition = p

    End Sub

    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged, GroupPanel.MouseClick
        If Me.Visible Then
            ' Selecting the panel gives it focus, which is what lets it receive the MouseWheel
            ' events handled above.
            GroupPanel.Select()
        End If
    End Sub

    Private Sub txtPfadEditor_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadEditor.FileDialog
        Cancel = False
        sFileName = txtPfadEditor.Value
        ' Unlike the two folder pickers, this one selects an executable file.
        DialogType = Eingabe.eDialogType.OpenFileDialog
        FileFilter = "Ausführbare Dateien / Programme (*.exe)|*.exe"
        FilterIndex = 1
        Title = "Text-Editor wählen..."
    End Sub
End Class
