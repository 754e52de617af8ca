' Dialog that adds a run of rings to one ring series, chosen by its GUID. The caller must set
' Application and GUID_Ringserie, and may set the initial start and end numbers, before showing
' the form. On Shown the form loads the series, prefills the number fields and fills the material
' and Beringer value lists through CheckCombo. On OK the inputs are checked, the form is hidden
' and the series' ring collection creates the rings. The form then closes and the number created
' is reported. _IsBusy blocks a second OK or Cancel while one is still running.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
''' <summary>
''' Formular zum Erstellen einer neuen Reihe von Ringen
''' </summary>
Public Class frmCreateRinge

#Region " Eigenschaften "

    ''' <summary>
    ''' Die GUID der Ringserie
    ''' </summary>
    Private _GUID_Ringserie As String = ""

    ''' <summary>
    ''' Die Ringserie
    ''' </summary>
    Private _Ringserie As BaseClasses.clsRingserie

    ''' <summary>
    ''' Ergebnis des Dialogs
    ''' </summary>
    Private _Result As DialogResult = Windows.Forms.DialogResult.Cancel

    ''' <summary>
    ''' Merker, ob das Formular gerade aktualisiert wird
    ''' </summary>
    Private _IsBusy As Boolean = False

    ''' <summary>
    ''' Das initiale Start-Ringnummer
    ''' </summary>
    Private _Init_RingnummerStart As String = ""
    ''' <summary>
    ''' Das initiale Ende-Ringnummer
    ''' </summary>
    Private _Init_RingnummerEnde As String = ""


#End Region

#Region " Properties "

    ''' <summary>
    ''' The setter stores the value trimmed; Shown copies it into txtRingnummerLast.
    ''' </summary>
    Public Property Init_RingnummerEnde As String
        Get
            Return _Init_RingnummerEnde
        End Get
        Set(value As String)
            _Init_RingnummerEnde = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the value trimmed; Shown copies it into txtRingnummerStart.
    ''' </summary>
    Public Property Init_RingnummerStart As String
        Get
            Return _Init_RingnummerStart
        End Get
        Set(value As String)
            _Init_RingnummerStart = value.Trim
        End Set
    End Property
    Public Property Application As BaseClasses.clsApplication

    ''' <summary>
    ''' The raw value is stored, and Shown tests and uses that raw field. Reading the property
    ''' returns it passed through FormatGUID_Std.
    ''' </summary>
    Public Property GUID_Ringserie As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(value As String)
            _GUID_Ringserie = value
        End Set
    End Property

    ''' <summary>
    ''' Die GUID des gewählten Beringers
    ''' </summary>
    Private ReadOnly Property GUID_Beringer As String
        Get
            ' If nothing is selected in txtBeringer, an empty string is returned instead of
            ' Nothing.
            Return If(txtBeringer.Value?.ToString(), "")
        End Get
    End Property

#End Region

#Region " Ereignishandler "

    ''' <summary>
    ''' Ereignishandler für den "Abbrechen"-Button
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        'Initialisieren:
        If _IsBusy Then Exit Sub

        ' _Result is only ever set to Cancel in this class, so Cancel always closes the dialog
        ' with DialogResult.Cancel.
        Me.DialogResult = _Result
        Me.Close()

    End Sub

    ''' <summary>
    ''' Ereignishandler für den "OK"-Button
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        'Initialisieren:
        If _IsBusy Then Exit Sub
        ' The flag is set before the checks, and the Finally block clears it again. Every early
        ' Exit Sub inside the Try still resets it.
        _IsBusy = True
        Try


            ' The first ring number is required and must be numeric. The last ring number is
            ' optional.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerStart.Value) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine erste Ringnummer angegeben", "Bitte geben Sie die Nummer des ersten Ringes an.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If CInt(txtRingnummerStart.Value) < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige erste Ringnummer", "Bitte geben Sie eine gültige Nummer für den ersten Ring an.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' The last number is only checked when it is numeric. For example, start 100 and last
            ' 99 is rejected, while start 100 and last 100 is allowed.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerLast.Value) Then
                If CInt(txtRingnummerLast.Value) < 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige letzte Ringnummer", "Bitte geben Sie eine gültige Nummer für den letzten Ring an.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If CInt(txtRingnummerStart.Value) > CInt(txtRingnummerLast.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Ringnummernbereich", "Die letzte Ringnummer muss größer oder gleich der ersten Ringnummer sein.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
            ' Material must be numeric and at least 1. The "0" that CheckCombo preselects fails
            ' this check, so the user has to pick a real material.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingmaterial.Value) OrElse CInt(txtRingmaterial.Value) < 1 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ringmaterial ausgewählt", "Bitte wählen Sie ein Ringmaterial aus.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The form is hidden, not closed, while the rings are created. It is still passed as
            ' the last argument to CreateRinge.
            Me.Hide()

            Dim lngRes As Integer

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingnummerLast.Value) Then
                lngRes = _Ringserie.Ringe.CreateRinge(CInt(txtRingnummerStart.Value), CInt(txtRingnummerLast.Value), CInt(txtRingmaterial.Value), GUID_Beringer, Me)
            Else
                ' With no numeric last number, the start number is passed as both bounds. This
                ' requests a range of exactly one ring.
                lngRes = _Ringserie.Ringe.CreateRinge(CInt(txtRingnummerStart.Value), CInt(txtRingnummerStart.Value), CInt(txtRingmaterial.Value), GUID_Beringer, Me)
            End If

            ' The count returned by CreateRinge only chooses the wording of the message. Every
            ' case sets the result to OK and closes the form first, so the message box appears
            ' after the dialog is gone.
            Select Case lngRes
                Case 0
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ringe angelegt", "Es wurden keine neuen Ringe angelegt.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case 1
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ring angelegt", "Es wurde 1 neuer Ring angelegt.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ringe angelegt", "Es wurden " & lngRes & " neue Ringe angelegt.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End Select
        Finally
            _IsBusy = False
        End Try
    End Sub

#End Region

#Region " Ereignishandler des Fensters "

    ''' <summary>
    ''' Ereignishandler für das "Shown"-Ereignis des Fensters
    ''' </summary>
    ''' <param name="sender">Der Auslöser des Ereignisses</param>
    ''' <param name="e">Die Argumente des Ereignisses</param>
    Private Sub frmCreateRinge_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        'Initialisieren:
        _Result = DialogResult.Cancel
        ' A blank series GUID ends setup here. _Ringserie stays unset and the fields and value
        ' lists are left unfilled.
        If _GUID_Ringserie.Trim = "" Then Exit Sub
        _Ringserie = New BaseClasses.clsRingserie(Me.Application, _GUID_Ringserie)

        'Init:
        txtRingnummerStart.Value = Init_RingnummerStart
        ' The end number may be empty. OK then treats the request as a single ring.
        txtRingnummerLast.Value = Init_RingnummerEnde

        'Aktualisieren:
        Root.Text = "Ringserie: " & Beschriftung.Wortgetreu(_Ringserie.Zentrale & " " & _Ringserie.Ringserie)

        ' Material starts at "0" and the Beringer field at empty, so neither has a real selection
        ' at first.
        CheckCombo(Me.txtRingmaterial, "0")
        CheckCombo(Me.txtBeringer, "")
        txtRingnummerStart.FocusEditor()

    End Sub

#End Region

#Region " Methoden "

    ''' <summary>
    ''' Initialisiert die Combobox von Beringer oder Ringmaterial
    ''' </summary>
    ''' <param name="Control">datenbindendes Steuerelement</param>
    ''' <param name="SelectedValue">initial ausgewählter Wert</param>
    Private Sub CheckCombo(ByVal Control As Object, ByVal SelectedValue As String)

        ' FieldNames holds the single display column that is passed to AddDataTable for the
        ' control being filled.
        Dim FieldNames As New List(Of String)
        ' The name says number, but this holds the value to select as a string. It starts empty
        ' for each call.
        Dim lngRes As String = ""

        ' Each branch compares Control by reference, so only the two combo controls of this form
        ' take any effect.
        If Control Is Me.txtRingmaterial Then
            'das Datenfeld setzen
            lngRes = "0"

            ' Only a numeric SelectedValue replaces the "0" default.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(SelectedValue) Then
                lngRes = SelectedValue
            End If

            ' The list is rebuilt from the shared combo datasets when the control has no table
            ' yet, or when the dataset is not in the cache. Otherwise the existing table is only
            ' cleared of added values.
            If txtRingmaterial.DataTable Is Nothing Or Not Me.Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial) Then
                FieldNames.Clear()
                FieldNames.Add(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial))

                With txtRingmaterial
                    .Type = FilterTextBox.eType.ValueList
                    .OwnerForm = Me.ParentForm

                    ' The table is requested with a True flag, and the display and value members
                    ' come from the same dataset type.
                    .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial, True, , ) _
                                , Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial) _
                                , Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial) _
                                , FieldNames
                                )
                End With
            Else
                Me.Application.NetObjects.ComboBoxDatasets.ClearValues(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial)
            End If

            ' The value to select is added to the table if it is missing. This lets the control
            ' show it even when it is not a real material, such as "0".
            If Not Me.Application.NetObjects.ComboBoxDatasets.ContainsValue(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial, lngRes) Then
                Me.Application.NetObjects.ComboBoxDatasets.AddValue(txtRingmaterial.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringmaterial, lngRes)
            End If

            ' Refresh only runs when the control reports that it needs one, after rebuilding or
            ' adding a value.
            If Me.txtRingmaterial.MustRefresh Then Me.txtRingmaterial.Refresh()

            ' The value is set last, after the table is sure to contain it.
            txtRingmaterial.Value = lngRes

        End If

        ' SelectedValue is not read in this branch. lngRes arrives empty here, because the
        ' material branch only runs for txtRingmaterial.
        If Control Is Me.txtBeringer Then
            'das Datenfeld setzen
            If lngRes.Trim = "" Then
                ' The empty value is replaced by Guid.Empty, formatted the same way as other
                ' GUIDs, to serve as the initial Beringer selection.
                lngRes = System.Guid.Empty.ToString
                lngRes = Standard.Components.clsGlobalFunctions.FormatGUID_Std(lngRes)
            End If

            ' This uses the same cache-or-rebuild rule as the material list, applied to the
            ' Beringer dataset.
            If txtBeringer.DataTable Is Nothing Or Not Me.Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beringer) Then

                FieldNames.Clear()
                FieldNames.Add(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beringer))
                With txtBeringer
                    .Type = FilterTextBox.eType.ValueList
                    .OwnerForm = Me.ParentForm

                    ' Unlike the material table, the Beringer table also receives the
                    ' HomeZentraleOrSQL value of the application's BirdBase Zentralen.
                    .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beringer, True, , , Me.Application.NetObjects.BirdBaseZentralen.HomeZentraleOrSQL) _
                                , Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beringer) _
                                , Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beringer) _
                                , FieldNames
                                )
                End With
            Else
                ' A cached table is reused, and only its added values are cleared.
                Me.Application.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringer)
            End If

            ' The placeholder GUID is added if it is missing, so the value set below can be
            ' displayed.
            If Not Me.Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringer, lngRes) Then
                Me.Application.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringer, lngRes)
            End If

            ' The control is refreshed only when it reports MustRefresh after the changes above.
            If Me.txtBeringer.MustRefresh Then Me.txtBeringer.Refresh()

            ' This selection is what GUID_Beringer later returns and passes to CreateRinge when
            ' nothing else is chosen.
            txtBeringer.Value = lngRes
        End If

    End Sub

#End Region

End Class
End Namespace
