' Wizard dialog that collects the options for an FFH PDF export in one of two modes, Arten or LRT,
' and exposes them through read-only properties. The constructor fills the fixed option lists via
' InitForm. Assigning ExportType runs RefreshDesign, which switches the visible selector, builds
' the report-period list and reads back the values stored for that mode. Finish writes the same
' values under the same mode-specific registry keys and closes with OK, after BeforeFinish has
' rejected a missing or invalid folder, a missing Bundesland or a missing period.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiExportFFHPDF

    ''' <summary>
    ''' Section name shared by every Get34uFormSetting and Save34uFormSetting call, so values read
    ''' in RefreshDesign and written in WizardControl_Finish meet under the same keys.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportFFHPDF"
    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Starts as Arten, but RefreshDesign only runs when ExportType is assigned or RefreshDesign is
    ''' called directly.
    ''' </summary>
    Private _ExportType As eFFHExportType = eFFHExportType.Arten

    ''' <summary>
    ''' Returns Uninitialized instead of a cast result when the combo's value does not pass
    ''' IsNumber, so BeforeFinish can treat it as "nothing selected".
    ''' </summary>
    Public ReadOnly Property Bundesland() As eBundeslaender
        Get
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBundesland.Bundesland) Then Return eBundeslaender.Uninitialized
            Return cboBundesland.Bundesland
        End Get
    End Property

    ''' <summary>
    ''' Falls back to 0 when the selector holds nothing numeric; 0 is also the value CheckCombo sets
    ''' for an empty stored ID.
    ''' </summary>
    Public ReadOnly Property ID_Art As Integer
        Get
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CType(txtArt.Value, String)) Then Return 0
            Return CType(txtArt.Value, Integer)
        End Get
    End Property

    Public ReadOnly Property ID_LRT As Integer
        Get
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CType(txtLRT.Value, String)) Then Return 0
            Return CType(txtLRT.Value, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Setting the type immediately rebuilds the form and overwrites the current field values with
    ''' the ones stored for the new type.
    ''' </summary>
    Public Property ExportType As eFFHExportType
        Get
            Return _ExportType
        End Get
        Set(value As eFFHExportType)
            _ExportType = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Reads the same combo as Modus and gives the same result; without a numeric selection both
    ''' return FFHMonitoring.
    ''' </summary>
    Public ReadOnly Property ExportModus As eFFHMode
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboExportMode.Value) Then
                Return CType(CType(cboExportMode.Value, Integer), eFFHMode)
            End If
            Return eFFHMode.FFHMonitoring
        End Get
    End Property
    ''' <summary>
    ''' Without a numeric selection this falls back to Zusammenfassung, matching the default chosen
    ''' in InitForm.
    ''' </summary>
    Public ReadOnly Property ExportPDFType As eFFHExportPDFType
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboExportDocumentType.Value) Then
                Return CType(CType(cboExportDocumentType.Value, Integer), eFFHExportPDFType)
            End If
            Return eFFHExportPDFType.Zusammenfassung
        End Get
    End Property
    Public ReadOnly Property FolderPath As String
        Get
            Return txtAusgabePfad.Value
        End Get
    End Property

    ''' <summary>
    ''' 0 means no period is selected; BeforeFinish uses this to block finishing.
    ''' </summary>
    Public ReadOnly Property Jahr As Integer
        Get
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then Return 0
            Return CType(cboJahr.Value, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Same value as ExportModus.
    ''' </summary>
    Public ReadOnly Property Modus As eFFHMode
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboExportMode.Value) Then
                Return CType(CType(cboExportMode.Value, Integer), eFFHMode)
            End If
            Return eFFHMode.FFHMonitoring
        End Get
    End Property

    Public Sub New(Application As BaseClasses.clsApplication)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _App = Application
        ' Only the fixed lists are filled here; the period list and the stored values appear once
        ' RefreshDesign runs.
        InitForm()
    End Sub

    Private Sub InitForm()
        _IsLoading = True

        With cboExportMode
            .Clear()
            .AddItem(CInt(eFFHMode.Alle), "Alle Daten")
            .AddItem(CInt(eFFHMode.FFHMonitoring), "Nur FFH-Monitoring")
            .AddItem(CInt(eFFHMode.FFHManagement), "Nur FFH-Managementplanung")
        End With

        With cboExportDocumentType
            .Clear()
            .AddItem(CInt(eFFHExportPDFType.Erfassungsbogen), "Erfassungsbogen")
            .AddItem(CInt(eFFHExportPDFType.Zusammenfassung), "Zusammenfassung")
            ' This default holds only until RefreshDesign replaces it with the stored value.
            .Value = CStr(CInt(eFFHExportPDFType.Zusammenfassung))
        End With

        With cboBundesland
            .IncludeNoItem = True
            .IncludeAWZ = True
            .IncludeDL = False
        End With

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Runs in this order: title and visible item, then period list, then stored values, so that
    ''' the stored year finds a matching entry in cboJahr.
    ''' </summary>
    Public Sub RefreshDesign()
        Me.Text = If(ExportType = eFFHExportType.LRT, "FFH-PDF-Dateien exportieren (LRT)",
                                                           "FFH-PDF-Dateien exportieren (Arten)")
        SetzeSichtbar(itemLRT, ExportType = eFFHExportType.LRT)
        SetzeSichtbar(itemArt, ExportType = eFFHExportType.Arten)

        cboJahr.Clear()
        cboJahr.IsSorted = True
        Dim Jahr1 As Integer
        Dim Jahr2 As Integer
        Dim JahrAktuellerBericht As Integer
        ' Number of the reporting period that contains the current calendar year; it is the upper
        ' bound of the loop below.
        Dim JahrLetzterBericht As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(DateAndTime.Now.Year)
        ' Periods below 3 are never listed; if the current period number is under 3 the loop does
        ' not run and the list stays empty.
        For i As Integer = 3 To JahrLetzterBericht 'Berichte vor 2014 nicht anzeigen
            Jahr1 = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            Jahr2 = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            ' The stored value is the period's end year, but the text shifts both years by one.
            ' For example, a period returning start 2013 and end 2018 gets value 2018 and text
            ' "2014 bis 2019".
            cboJahr.AddItem(Jahr2, Jahr1 + 1 & " bis " & Jahr2 + 1)
            ' Marks the period that contains today's year. If none does, JahrAktuellerBericht
            ' stays 0 and becomes the registry default for the year.
            If Jahr1 <= DateAndTime.Now.Year AndAlso Jahr2 >= DateAndTime.Now.Year Then
                JahrAktuellerBericht = Jahr2
            End If
        Next

        ' Each mode reads its own key set (suffix Arten or LRT), so switching the mode never shows
        ' the other mode's choices.
        Select Case ExportType
            Case eFFHExportType.Arten
                CheckCombo(txtArt, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", "0"))
                ' Aktuelle Periode setzen (z.Z. wird der gleiche wert benötigt)

                cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(JahrAktuellerBericht))
                txtAusgabePfad.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathArten", "")
                ' The CInt/CStr round trip turns a stored string such as "01" into "1" to match
                ' the combo's item values. The stored text must parse as an integer.
                cboExportMode.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportModusArten", "1")))
                cboExportDocumentType.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportPDFTypeArten", "1")))
                cboBundesland.Bundesland = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", "0")), eBundeslaender)

            Case eFFHExportType.LRT
                ' Aktuelle Periode setzen (z.Z. wird der gleiche wert benötigt)
                CheckCombo(txtLRT, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_LRT", "0"))
                cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(JahrAktuellerBericht))
                txtAusgabePfad.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathLRT", "")
                cboExportMode.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportModusLRT", "1")))
                cboExportDocumentType.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportPDFTypeLRT", "1")))

                cboBundesland.Bundesland = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandLRT", "0")), eBundeslaender)
        End Select

        ' Without a stored Bundesland, or when the stored one is 0, this falls back to the
        ' Bundesland configured for the application.
        If cboBundesland.Bundesland = eBundeslaender.Uninitialized Then
            cboBundesland.Bundesland = _App.System.Bundesland
        End If
    End Sub

    ''' <summary>
    ''' Never hides the layout item entirely instead of just disabling it, so only the selector for
    ''' the active mode stays visible.
    ''' </summary>
    Private Sub SetzeSichtbar(Item As DevExpress.XtraLayout.LayoutControlItem, Sichtbar As Boolean)
        If Sichtbar Then
            Item.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Item.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub

    ''' <summary>
    ''' Prepares one of the two ID selectors and sets its value. The comparison is by reference, so
    ''' any other control passed in does nothing.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim _VisibleColumns As New List(Of String)
        Dim _DisplayMember As String = ""

        If Control Is txtArt Then
            _DisplayMember = "Art_User_Display"

            ' An empty stored value becomes "0", the ID passed to StdDataTable together with the
            ' "- Alle Arten -" text.
            If sValue.Trim = "" Then sValue = "0"

            ' The data table is built only if the control has none or the FFHArten dataset is no
            ' longer cached. Otherwise the existing table is reused and only its values are reset.
            If txtArt.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                _VisibleColumns.Clear()
                _VisibleColumns.Add(_DisplayMember)

                With txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = MyBase.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, , "- Alle Arten -"), _DisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), _VisibleColumns)
                End With
            Else
                ' The reuse path still resets the visible columns to the single display column.
                _VisibleColumns.Clear()
                _VisibleColumns.Add(_DisplayMember)
                txtArt.VisibleColumns = _VisibleColumns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable(), BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            ' The Arten selector always displays Art_User_Display, whatever the dataset defines.
            ' The LRT branch takes the display member from the dataset instead.
            If txtArt.DisplayMember <> _DisplayMember Then
                txtArt.DisplayMember = _DisplayMember
            End If

            With txtArt
                ' The refresh comes before the assignment so that the value is looked up in
                ' current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
        ' Mirrors the Arten branch, with the dataset's own display column and the "- Alle
        ' LRT-Typen -" entry.
        If Control Is txtLRT Then
            If sValue.Trim = "" Then sValue = "0"

            If txtLRT.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                _VisibleColumns.Clear()
                _VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT))

                With txtLRT
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = MyBase.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, , "- Alle LRT-Typen -"), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), _VisibleColumns)
                End With
            Else
                ' Unlike the Arten branch, the reuse path here leaves VisibleColumns and
                ' DisplayMember as they are.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable(), BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving anything, so stored settings stay as they were.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The keys mirror the ones read in RefreshDesign for the same mode, so the next opening shows
    ''' these choices again. BeforeFinish can cancel the finish, so these values have already passed
    ''' its checks.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish

        Select Case ExportType
            Case eFFHExportType.Arten
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathArten", txtAusgabePfad.Value)
                ' Jahr is saved as the period's end year, the value of the cboJahr items.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(CInt(cboJahr.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", CType(txtArt.Value, String))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportModusArten", CStr(CInt(ExportModus)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportPDFTypeArten", CStr(CInt(ExportPDFType)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", CStr(CInt(cboBundesland.Bundesland)))

            Case eFFHExportType.LRT
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathLRT", txtAusgabePfad.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(CInt(cboJahr.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_LRT", CType(txtLRT.Value, String))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportModusLRT", CStr(CInt(ExportModus)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportPDFTypeLRT", CStr(CInt(ExportPDFType)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandLRT", CStr(CInt(cboBundesland.Bundesland)))
        End Select

        ' OK marks the properties as confirmed. Cancel is the only other result this form sets.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure: empty folder, invalid folder, missing
    ''' Bundesland, missing period. Each failure sets e.Cancel so the wizard stays open.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        Dim strPageName As String = WizardControl.SelectedPage.Name

        ' Validation applies only when the current page is Page_Main; on any other page finishing
        ' is not blocked here.
        If strPageName = Page_Main.Name Then
            If txtAusgabePfad.Value = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein Ausgabeverzeichnis angegeben",
                                           "Bitte geben Sie ein Ausgabeverzeichnis für den Export an.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation,
                                           MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            ElseIf Not txtAusgabePfad.PfadGueltig("Bitte geben Sie ein gültiges Ausgabeverzeichnis für den Export an.",
                                                  _App.Version.AppTitle) Then
                e.Cancel = True
                Exit Sub
            End If
            ' Uses the property rather than the combo, so a non-numeric value also counts as
            ' missing.
            If Me.Bundesland = eBundeslaender.Uninitialized Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein Bundesland ausgewählt",
                                           "Bitte wählen Sie ein Bundesland für den Export aus.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation,
                                           MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If
            ' Jahr is 0 both when nothing is selected and when the value is not numeric. This is
            ' the last check, so it needs no Exit Sub.
            If Me.Jahr = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein Berichtszeitraum ausgewählt",
                                           "Bitte wählen Sie einen Berichtszeitraum für den Export aus.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation,
                                           MessageBoxDefaultButton.Button1)
                e.Cancel = True
            End If
        End If
    End Sub

End Class
End Namespace
