' Implements a one-page wizard dialog for deleting a location (clsOrt) that is still referenced in
' the database. The user either picks a replacement location or forces the deletion. Ort must be
' assigned before the form is shown, because the Shown handler reads its usage counts at once. If
' nothing references the location, the dialog closes itself with OK and force delete selected;
' otherwise the grid lists the per-table counts. After an OK result, the caller reads
' IsForceDelete and GUID_Ort_Replace to decide how to proceed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples


Public Class frmAssiDeleteOrt

    ''' <summary>
    ''' Identifies this dialog and is handed to the location picker as its ParentRegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiDeleteOrt"

#Region " Private Variablen "
    ''' <summary>
    ''' The location being deleted; Shown and the force-delete branch of Finish dereference it
    ''' without a null check.
    ''' </summary>
    Private _Ort As clsOrt
    ''' <summary>
    ''' Chosen replacement GUID; set only after a pick passes the geometry check in
    ''' txtReplaceOrt_ButtonClick, and cleared when the location turns out to be unused.
    ''' </summary>
    Private _GUID_Ort_Replace As String = ""
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Cached picker reference, resolved on the first access of SearchOrte and then reused.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing
#End Region

#Region " Private Properties "
    ''' <summary>
    ''' Returns the location picker registered in _App.Objects under eObjects.SearchOrt, creating
    ''' and registering it only if none exists yet. The filters are reset on every access, so
    ''' settings left on the registered instance by earlier use do not carry over.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Not _App.Objects.Exists(eObjects.SearchOrt) Then
                    _frmSearchOrte = New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(eObjects.SearchOrt, _frmSearchOrte)
                End If
                ' Read back from the registry even right after adding, so whichever instance is
                ' registered under eObjects.SearchOrt is the one used.
                _frmSearchOrte = CType(_App.Objects.GetObject(eObjects.SearchOrt), frmSearchOrte)
            End If

            With _frmSearchOrte
                .Include_Gliederung = False
                .Filter_ID_Ortstypen_Set(0)
                .Include_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .Filter_ID_Ortstyp = 0
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
            End With

            Return _frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' True only when a location is set and reports itself deletable; it gates both the Finish
    ''' button and the replacement picker.
    ''' </summary>
    Private ReadOnly Property CanDelete() As Boolean
        Get
            If _Ort Is Nothing Then Return False
            Return _Ort.CanDelete("")
        End Get
    End Property
#End Region

#Region " Public Properties "

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
        End Set
    End Property

    Public ReadOnly Property IsForceDelete() As Boolean
        Get
            Return optForceDelete.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns the replacement only while the replace option is checked, so a GUID picked earlier
    ''' is ignored after switching to force delete; otherwise it returns an empty string.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Replace() As String
        Get
            If optReplaceOrt.Checked Then
                Return _GUID_Ort_Replace
            End If
            Return ""
        End Get
    End Property

#End Region

    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()

        _App = Application

        ' The same icon goes into all three image slots, so it also shows while loading and on a
        ' load error.
        PictureBox.ErrorImage = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.garbage_warning, 58, 58)
        PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.garbage_warning, 58, 58)
        PictureBox.InitialImage = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.garbage_warning, 58, 58)

        With Page_Main
            .Description = "Der zu löschende Ort wird in der Datenbank verwendet." & vbNewLine & "Wie möchten Sie vorgehen?"
            .Title = "Ort wird verwendet"
        End With
    End Sub


    ''' <summary>
    ''' Only one page exists, so Next and Back are hidden. When the location cannot be deleted,
    ''' Finish stays disabled and Cancel is the only way out; replacement is the preselected choice.
    ''' </summary>
    Private Sub frmAssiSaveSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Übernehmen"
            .NextButton.Visible = False
            .BackButton.Visible = False
            .FinishButton.Enabled = CanDelete
        End With

        optReplaceOrt.Checked = True

        With PictureBox
            .Visible = True
            .BorderStyle = BorderStyle.None
        End With
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick
        Dim MSG As String = ""
        Dim Title As String = ""
        Dim UseStatus As Standard.BaseClasses.clsDataCounter
        Dim Flag_Snow_Warning As Boolean = False
        Dim ChildCount As Integer = 0

        ' In replace mode, Finish without a picked replacement only warns and keeps the dialog
        ' open.
        If optReplaceOrt.Checked Then
            If GUID_Empty(_GUID_Ort_Replace) Then
                MessageBox.Show("Es wurde kein Ersatzort ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        End If
        
        If optForceDelete.Checked Then
            UseStatus = _Ort.UseStatus

            ' For a group location, the number of child locations decides the confirmation: 0 asks
            ' nothing, 1 uses the singular text, and for example 3 gives "werden auch 3
            ' untergeordnete Orte gelöscht". Any answer other than Yes returns without closing.
            If _Ort.Flag_Group Then
                ChildCount = _App.NetObjects.Functions.GetAllChildOrteList(_Ort.GUID_Ort, _App, True, False).Count
                Select Case ChildCount
                    Case 0
                    Case 1
                        If MessageBox.Show("Durch das Löschen dieses Ortes wird auch 1 untergeordneter Ort gelöscht." & vbNewLine & vbNewLine & "Möchten Sie den Ort wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                            Return
                        End If
                    Case Else
                        If MessageBox.Show("Durch das Löschen dieses Ortes werden auch " & clsGlobalFunctions.FormatTausendertrennzeichen(ChildCount) & " untergeordnete Orte gelöscht." & vbNewLine & vbNewLine & "Möchten Sie den Ort wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                            Return
                        End If
                End Select
            End If

            ' Records in any of these three tables set one shared flag, which produces a single
            ' informational warning that those records keep needing a location; the dialog still
            ' returns OK afterwards.
            If UseStatus.Item_Count("tblAufnahme") > 0 Then
                Flag_Snow_Warning = True
            End If

            If UseStatus.Item_Count("tblFFHBewertung") > 0 Then
                Flag_Snow_Warning = True
            End If

            If UseStatus.Item_Count("tblFFHLRTBewertung") > 0 Then
                Flag_Snow_Warning = True
            End If

            If Flag_Snow_Warning Then
                MSG = "Durch das Löschen dieses Ortes wird die Zuordnung zu diesem Ort für abhängige Daten aufgehoben." & vbNewLine & vbNewLine & "Es sind jedoch Daten vorhanden, die eine Ortszuordnung benötigen (Aufnahmen, FFH-Monitoring). " & _
                      "Daher kann der Ort nicht vollständig gelöscht werden. Für diese Daten muss anschließend zunächst ein Ersatzort definiert werden, um den Ort vollständig zu löschen."
                Title = "Bei Daten die eine Ortszuordnung benötigen kann diese nicht entfernt werden. Daher ist ein Löschen eines solchen Ortes erst nach dem Ersetzen durch einen anderen Ort möglich."
                _App.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Ort löschen", TaskDialogIcon.Warning, MSG, TaskDialogCommonButtons.Ok, Title, 250, "", TaskDialogIcon.Information)
            End If
        End If

        ' Reached in both modes once the checks pass; the caller tells them apart through
        ' IsForceDelete and GUID_Ort_Replace.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAssiDeleteOrt_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Dim UseStatus As Standard.BaseClasses.clsDataCounter

        ' The description label width leaves room for the picture when one is present (97 instead
        ' of 30 logical units), and LogicalToDeviceUnits scales both values for the current DPI.
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If

        UseStatus = _Ort.UseStatus

        ' With no references at all, force delete is selected and the dialog closes with OK, so
        ' the user never sees the choice.
        If UseStatus.Sum = 0 Then
            _GUID_Ort_Replace = ""
            optForceDelete.Checked = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        
        ' Binds the grid to the usage table, which is expected to have Key, Count and Tag columns;
        ' Key is hidden and rows are sorted by Tag.
        With DataGridView
            .DataSource = UseStatus.DataTable
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Columns("Key").Visible = False

            .Columns("Count").HeaderText = "Anzahl"
            .Columns("Count").Width = 50
            .Columns("Count").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomCenter

            .Columns("Tag").HeaderText = "Verwendung des Ortes in der Datenbank"

            .RowHeadersVisible = False
            .ReadOnly = True
            .Sort(DataGridView.Columns("Tag"), System.ComponentModel.ListSortDirection.Ascending)
        End With
    End Sub

    Private Sub txtReplaceOrt_ButtonClick() Handles txtReplaceOrt.ButtonClick
        Dim GUID_Ort As String
        Dim New_Ort As clsOrt
        Dim Flag_OK As Boolean = False

        ' Does nothing when the location cannot be deleted, matching the disabled Finish button.
        If CanDelete = False Then
            Return
        End If

        With SearchOrte
            ' Keeps the location being deleted out of the picker, so it cannot replace itself; a
            ' result that is not a valid GUID is discarded below.
            .Exclude_GUID_Ort = _Ort.GUID_Ort

            GUID_Ort = ""
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If IsGUID(.Selected_GUID_Ort) Then
                    GUID_Ort = .Selected_GUID_Ort
                End If
            End If
        End With

        If GUID_Ort.Trim <> "" Then

            ' When the location has geometry rows, the pick must also pass _Ort.CanBeParent;
            ' otherwise any pick is accepted. A failed check leaves the previous replacement and
            ' its text unchanged.
            If _Ort.UseStatus.Item_Count("tblGeometrie") > 0 Then
                Flag_OK = _Ort.CanBeParent(GUID_Ort)
            Else
                Flag_OK = True
            End If

            If Flag_OK Then
                ' Loaded only to display the chosen location's name in the text box.
                New_Ort = New clsOrt(_Ort.Application, GUID_Ort, False)
                txtReplaceOrt.Value = New_Ort.Ortsbezeichnung
                _GUID_Ort_Replace = GUID_Ort
            End If
        End If
    End Sub


End Class
