' Dialog that adds a numbered range of rings to one ring series. When shown, it loads the series
' named by GUID_Ringserie, fills the first and last number from the Init properties and prepares
' the ring material and ringer drop-downs through CheckCombo. The OK handler checks the inputs,
' hides the dialog, passes the range to the series' ring collection and then reports how many
' rings were created. Callers must set Application and GUID_Ringserie before showing the form,
' because the Shown handler reads both. _IsBusy makes both footer buttons do nothing while the
' rings are being created.
Imports System
Imports System.Data
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Namespace BirdBase
Public Class frmCreateRinge
    ''' <summary>
    ''' Raw series key as set by the caller. The Shown handler loads a series only when this is not
    ''' blank after trimming.
    ''' </summary>
    Private _GUID_Ringserie As String = ""
    ''' <summary>
    ''' Loaded in the Shown handler. The OK handler calls CreateRinge on its Ringe collection.
    ''' </summary>
    Private _Ringserie As clsRingserie
    ''' <summary>
    ''' Reset to Cancel on every Shown and handed to DialogResult by the Cancel button.
    ''' </summary>
    Private _Result As DialogResult = DialogResult.Cancel
    ''' <summary>
    ''' Set while rings are being created, so that clicks on either footer button are ignored until
    ''' the run finishes.
    ''' </summary>
    Private _IsBusy As Boolean = False
    Private _Init_RingnummerStart As String = ""
    Private _Init_RingnummerEnde As String = ""
    Private _Application As clsApplication

    Public Property Init_RingnummerEnde() As String
        Get
            Return _Init_RingnummerEnde
        End Get
        Set(ByVal Value As String)
            ' Trimmed on assignment so the text copied into the end box in Shown carries no
            ' surrounding blanks.
            _Init_RingnummerEnde = Value.Trim
        End Set
    End Property
    Public Property Init_RingnummerStart() As String
        Get
            Return _Init_RingnummerStart
        End Get
        Set(ByVal Value As String)
            _Init_RingnummerStart = Value.Trim
        End Set
    End Property
    Public Property Application() As clsApplication
        Get
            Return _Application
        End Get
        Set(ByVal Value As clsApplication)
            _Application = Value
        End Set
    End Property
    Public Property GUID_Ringserie() As String
        Get
            ' The getter returns the key in standard GUID format through FormatGUID_Std, while the
            ' setter stores it unchanged, so a read can differ from what was written.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(ByVal Value As String)
            _GUID_Ringserie = Value
        End Set
    End Property

    ''' <summary>
    ''' Prepares one of the two drop-downs and preselects a value. If the control has no data table
    ''' yet or the dataset is not cached, a fresh standard table is bound; otherwise the existing
    ''' table's values are cleared. The chosen value is then added if the table lacks it, so the
    ''' value assigned at the end always has a matching entry.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal SelectedValue As String)
        Dim DisplayMembers As New List(Of String)
        Dim tmp As String = ""
        Dim SelectedRow As DataRow
        Dim SBfilter As System.Text.StringBuilder = Nothing

        If Control Is txtRingmaterial Then
            ' Non-numeric input falls back to "0"; for example "7" stays "7", while "abc" becomes
            ' "0".
            tmp = "0"

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SelectedValue) Then
                tmp = SelectedValue
            End If

            If txtRingmaterial.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial) Then
                DisplayMembers.Clear()
                DisplayMembers.Add(CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial)))
                With txtRingmaterial
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial, True, 0, clsEnums.eAddInType.Unbekannt), CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial)), CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial)), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial)
            End If
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial, tmp) Then
                Application.NetObjects.ComboBoxDatasets.AddValue(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringmaterial, tmp)
            End If
            If txtRingmaterial.MustRefresh Then
                txtRingmaterial.Refresh()
            End If
            txtRingmaterial.Value = tmp
        End If

        ' Control is txtBeringer here, so the material branch did not run and tmp is still blank.
        ' SelectedValue is not read in this branch, so the ringer preset is always the formatted
        ' empty GUID.
        If Control Is txtBeringer Then
            If tmp.Trim = "" Then
                Dim EmptyGuid As Guid = Guid.Empty
                tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(EmptyGuid.ToString)
            End If
            If txtBeringer.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer) Then
                DisplayMembers.Clear()
                DisplayMembers.Add(CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)))
                With txtBeringer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Unlike the material table, the ringer table is built with
                    ' BirdBaseZentralen.HomeZentraleOrSQL and an empty string as extra arguments.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer, True, 0, clsEnums.eAddInType.Unbekannt, Application.NetObjects.BirdBaseZentralen.HomeZentraleOrSQL, ""), CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)), CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)
            End If
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer, tmp) Then
                Application.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer, tmp)
            End If
            If txtBeringer.MustRefresh Then
                txtBeringer.Refresh()
            End If
            txtBeringer.Value = tmp
        End If
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        If _IsBusy Then
            Exit Sub
        End If

        ' _Result is set to Cancel in Shown and nothing else in the form changes it, so this
        ' closes the dialog with Cancel.
        Me.DialogResult = _Result
        Me.Close()
    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim Result As Integer

        If _IsBusy Then
            Exit Sub
        End If

        ' The start number is required and must not be negative; each failed check shows a warning
        ' and leaves the dialog open.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerStart.Value) Then
            MessageBox.Show("Bitte geben Sie die Nummer des ersten Ringes an.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If CType(txtRingnummerStart.Value, Integer) < 0 Then
            MessageBox.Show("Bitte geben Sie eine gültige Nummer für den ersten Ring an.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The last number is optional. When it is not numeric, its checks are skipped and only the
        ' start number is used below.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerLast.Value) Then
            If CType(txtRingnummerLast.Value, Integer) < 0 Then
                MessageBox.Show("Bitte geben Sie eine gültige Nummer für den letzten Ring an.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Start 100 with last 99 is rejected. Equal numbers are allowed and describe a single
            ' ring.
            If CType(txtRingnummerStart.Value, Integer) > CType(txtRingnummerLast.Value, Integer) Then
                MessageBox.Show("Die letzte Ringnummer muss größer oder gleich der ersten Ringnummer sein.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' Shown presets this box to "0", so this check forces the user to pick a material whose
        ' value is at least 1.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingmaterial.Value) OrElse CType(txtRingmaterial.Value, Integer) < 1 Then
            MessageBox.Show("Bitte wählen Sie ein Ringmaterial aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The form is marked busy and hidden before the creation runs, and it is passed to
        ' CreateRinge as the last argument.
        _IsBusy = True
        Me.Hide()
        ' Start 100 and last 104 pass the range 100 to 104. Without a numeric last number the
        ' range is 100 to 100, which is a single ring.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerLast.Value) Then
            Result = _Ringserie.Ringe.CreateRinge(CType(txtRingnummerStart.Value, Integer), CType(txtRingnummerLast.Value, Integer), CType(txtRingmaterial.Value, Integer), txtBeringer.Value, Me)
        Else
            Result = _Ringserie.Ringe.CreateRinge(CType(txtRingnummerStart.Value, Integer), CType(txtRingnummerStart.Value, Integer), CType(txtRingmaterial.Value, Integer), txtBeringer.Value, Me)
        End If
        ' Result is read as the number of rings created and only changes the wording of the
        ' message. In every case the dialog closes with OK before the message appears.
        Select Case Result
            Case 0
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                MessageBox.Show("Es wurden keine neuen Ringe angelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 1
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                MessageBox.Show("Es wurde 1 neuer Ring angelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                MessageBox.Show("Es wurden " & CStr(Result) & " neue Ringe angelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        ' Runs after every case, so the form is closed and marked OK again whatever the count, and
        ' the busy flag is cleared last.
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.OK

        _IsBusy = False
    End Sub

    Private Sub frmEditCreateRinge_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Reset on every showing so that a reused form instance starts from Cancel.
        _Result = DialogResult.Cancel

        ' Without a series key nothing is loaded: the number boxes, the heading and the drop-downs
        ' stay as they are.
        If _GUID_Ringserie.Trim = "" Then Exit Sub

        _Ringserie = New clsRingserie(Application, _GUID_Ringserie)

        txtRingnummerStart.Value = Init_RingnummerStart
        txtRingnummerLast.Value = Init_RingnummerEnde

        ' The heading combines the series' Zentrale and Ringserie values with a space between
        ' them.
        Header.Values.Heading = "Ringe hinzufügen: " & _Ringserie.Zentrale & " " & _Ringserie.Ringserie

        ' The material box is preset to "0", which the OK check rejects, and the ringer box to the
        ' empty GUID, so the user must choose a material before saving.
        CheckCombo(txtRingmaterial, "0")
        CheckCombo(txtBeringer, "")
        txtRingnummerStart.Focus()
    End Sub
End Class
End Namespace
