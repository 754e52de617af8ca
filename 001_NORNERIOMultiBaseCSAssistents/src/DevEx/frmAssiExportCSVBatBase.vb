' Wizard dialog that gathers the settings for a CSV export: data source, output file, year range,
' season filters, winter-period mode, coordinate system, metadata texts and a list of co-factor
' fields. The constructor fills the combo boxes, restores the saved settings from the
' application's form-settings store under cApplicationName and cRegistryName, and rebuilds the
' co-factor list; RefreshDesign then sets the page order and RefreshList shows the co-factors.
' BeforeNext checks some pages as the user moves forward. Finish validates again with CheckData,
' writes the settings back, sets DialogResult.OK and closes. The caller reads the choices
' afterwards through the read-only properties, which convert the current control values on every
' access.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.Utils


Namespace DevEx
    Public Class frmAssiExportCSVBatBase
        Inherits Standard.Controls.DevEx.frmBase

        ''' <summary>
        ''' Section key for every saved setting of this form; the constructor reads and Finish
        ''' writes under this key, so both must use the same value.
        ''' </summary>
        Private Const cRegistryName As String = "Assistents.frmAssiExportCSVBatBase"

        ''' <summary>
        ''' Output file name the user last confirmed in the save dialog, set by
        ''' txtFileName_FileDialogFinished and handed to clsAusgabedatei.Pruefen when leaving the
        ''' file page.
        ''' </summary>
        Private _AusgabedateiBestaetigt As String = ""

#Region "Declarations"

        ''' <summary>
        ''' Application key used with cRegistryName for the settings store and as the caption of
        ''' message boxes.
        ''' </summary>
        Private Const cApplicationName As String = "MultiBaseCS"

        Private _App As clsApplication
        ''' <summary>
        ''' Chosen co-factors keyed by UserField trimmed and uppercased, so names that differ only
        ''' in case or surrounding blanks count as one entry; the SortedList enumerates in key
        ''' order.
        ''' </summary>
        Private _CoFaktoren As New SortedList(Of String, clsDetailField)

#End Region

#Region "Properties"

#Region "Enums"

#End Region

#Region "Readonly-Properties, Return-Values"

        ''' <summary>
        ''' Names of co-factors with ID_UF of zero or less, trimmed and without duplicates; factors
        ''' with a positive ID_UF are reported by CoFaktoren_ID_UF instead.
        ''' </summary>
        Public ReadOnly Property CoFaktoren_UserItem As List(Of String)
            Get
                Dim Ergebnis As List(Of String)
                Ergebnis = New List(Of String)
                For Each ID As String In _CoFaktoren.Keys
                    If _CoFaktoren(ID).ID_UF > 0 Then
                    ElseIf Ergebnis.Contains(_CoFaktoren(ID).UserField.Trim) Then
                    Else
                        Ergebnis.Add(_CoFaktoren(ID).UserField.Trim)
                    End If
                Next

                Return Ergebnis
            End Get
        End Property

        ''' <summary>
        ''' Distinct nonzero ID_UF values of the chosen co-factors, in key order of _CoFaktoren;
        ''' factors with ID_UF 0 appear only in CoFaktoren_UserItem.
        ''' </summary>
        Public ReadOnly Property CoFaktoren_ID_UF As List(Of Integer)
            Get
                Dim Ergebnis As List(Of Integer)
                Ergebnis = New List(Of Integer)
                For Each ID As String In _CoFaktoren.Keys
                    If _CoFaktoren(ID).ID_UF = 0 Then
                    ElseIf Ergebnis.Contains(_CoFaktoren(ID).ID_UF) Then
                    Else
                        Ergebnis.Add(_CoFaktoren(ID).ID_UF)
                    End If
                Next

                Return Ergebnis
            End Get
        End Property

        ''' <summary>
        ''' DataBase when optDataBase is checked; every other state falls back to ActiveFilter.
        ''' </summary>
        Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
            Get
                If optDataBase.Checked Then Return clsEnums.eDataSourceMode.DataBase
                Return clsEnums.eDataSourceMode.ActiveFilter
            End Get
        End Property

        Public ReadOnly Property CSVFile As String
            Get
                Return txtFileName.Value.Trim
            End Get
        End Property

        Public ReadOnly Property MetaBemerkung As String
            Get
                Return txtMetaBemerkung.Value.Trim
            End Get
        End Property

        Public ReadOnly Property MetaArt As String
            Get
                Return txtMetaArt.Value.Trim
            End Get
        End Property

        Public ReadOnly Property MetaUntersuchungsgebiet As String
            Get
                Return txtMetaUntersuchungsgebiet.Value.Trim
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 for empty or non-numeric input; CheckData treats 0 as a missing year.
        ''' </summary>
        Public ReadOnly Property Jahr_Start As Integer
            Get
                If IsNumber(txtJahrVon.Value) Then Return CInt(txtJahrVon.Value)
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Same 0 rule as Jahr_Start, so an empty end year fails CheckData.
        ''' </summary>
        Public ReadOnly Property Jahr_Ende As Integer
            Get
                If IsNumber(txtJahrBis.Value) Then Return CInt(txtJahrBis.Value)
                Return 0
            End Get
        End Property

        Public ReadOnly Property ModusZeitraumWinterquartier As clsEnums.eBatBaseZeitraumModusWinterquartier
            Get
                Return CType(cboZeitraumModus.Value, clsEnums.eBatBaseZeitraumModusWinterquartier)
            End Get
        End Property

        Public ReadOnly Property ModusCSVAusgabe As clsEnums.eBatBaseModusCSVAusgabe
            Get
                Return CType(cboModusCSVAusgabe.Value, clsEnums.eBatBaseModusCSVAusgabe)
            End Get
        End Property

        Public ReadOnly Property Zeitraum_Wiederfund As clsEnums.eBatBaseZeitraum
            Get
                Return CType(cboWiederfund.Value, clsEnums.eBatBaseZeitraum)
            End Get
        End Property

        Public ReadOnly Property Zeitraum_Beringung As clsEnums.eBatBaseZeitraum
            Get
                Return CType(cboBeringung.Value, clsEnums.eBatBaseZeitraum)
            End Get
        End Property

        Public ReadOnly Property Zeitraum_ModusBeriWF As clsEnums.eBatBaseZeitraumModusBeriWF
            Get
                Return CType(cboBeringungZuWiederfund.Value, clsEnums.eBatBaseZeitraumModusBeriWF)
            End Get
        End Property

        ''' <summary>
        ''' Read straight from the EPSG picker; the constructor restores it with 4326 as the
        ''' default.
        ''' </summary>
        Public ReadOnly Property EPSG As GIS.clsCoordinateSystems.eKnownEPSGSystems
            Get
                Return cboEPSG.EPSG
            End Get
        End Property

        ''' <summary>
        ''' True only when the winter-mode combo holds the numeric value 2.
        ''' </summary>
        Public ReadOnly Property UseArtensteckbrief() As Boolean
            Get
                If CDbl(cboZeitraumModus.Value) = 2 Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property UseAllDataFromRingnummer() As Boolean
            Get
                ' The Ja/Nein combo holds the strings "1" and "0", so only "1" yields True.
                Return cboUseAllDataFromRingnummer.Value = "1"
            End Get
        End Property

        ''' <summary>
        ''' Nothing unless the winter mode is Benutzerdefinierte_Daten, so the caller gets no end
        ''' date for the fixed or species-based modes.
        ''' </summary>
        Public ReadOnly Property WinterEnde As Date?
            Get
                If CDbl(cboZeitraumModus.Value) <> clsEnums.eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten Then Return Nothing

                ' A full date is taken as entered; otherwise "2000" is appended, so under a
                ' day.month. culture an entry such as "31.03." becomes 31.03.2000. Input that
                ' parses neither way yields Nothing.
                If IsDate(txtWinterEnde.Value) Then
                    Return CDate(txtWinterEnde.Value)
                ElseIf IsDate(txtWinterEnde.Value & "2000") Then
                    Return CDate(txtWinterEnde.Value & "2000")
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same rules as WinterEnde: only in mode Benutzerdefinierte_Daten, with "2000" appended
        ''' when the entry is only day and month.
        ''' </summary>
        Public ReadOnly Property WinterStart As Date?
            Get
                If CDbl(cboZeitraumModus.Value) <> clsEnums.eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten Then Return Nothing

                If IsDate(txtWinterStart.Value) Then
                    Return CDate(txtWinterStart.Value)
                ElseIf IsDate(txtWinterStart.Value & "2000") Then
                    Return CDate(txtWinterStart.Value & "2000")
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#End Region

#Region "Form Events"

        ''' <summary>
        ''' Sets up the wizard and restores the last used values; the registry values must be loaded
        ''' before RefreshDesign, because the page order depends on the restored output mode.
        ''' </summary>
        Public Sub New(ByVal Application As clsApplication)
            Dim CoFaktorListe As String
            Dim COFaktorIDUF() As String
            Dim CoFaktor As clsDetailField

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _App = Application

            ' Shows the wizard's help button, whose click is handled by WizardControl_Help.
            WizardControl.HilfeSichtbar = True

            txtFileName.Value = ""
            txtFileName.IsReadOnly = False

            ' The Ja/Nein combo must be filled before its saved "1"/"0" value is assigned further
            ' down.
            JaNeinFuellen(cboUseAllDataFromRingnummer)

            ' Item keys 0, 1 and 2 are the values later cast to eBatBaseZeitraum and saved;
            ' IsSorted = False keeps the listed order.
            With cboBeringung
                .IsSorted = False
                .Clear()
                .AddItem(0, "Sommer und Winter", , Nothing)
                .AddItem(1, "Sommer", , Nothing)
                .AddItem(2, "Winter", , Nothing)
            End With

            With cboWiederfund
                .IsSorted = False
                .Clear()
                .AddItem(0, "Sommer und Winter", , Nothing)
                .AddItem(1, "Sommer", , Nothing)
                .AddItem(2, "Winter", , Nothing)
            End With

            ' Keys 0 to 2 are later read back through Zeitraum_ModusBeriWF as
            ' eBatBaseZeitraumModusBeriWF.
            With cboBeringungZuWiederfund
                .IsSorted = False
                .Clear()
                .AddItem(0, "Alle Wiederfunde", , Nothing)
                .AddItem(1, "Nur Wiederfunde im gleichen Zeitraum", , Nothing)
                .AddItem(2, "Nur Wiederfunde im anderen Zeitraum", , Nothing)
            End With

            With cboModusCSVAusgabe
                .IsSorted = False
                .Clear()
                .AddItem(CInt(clsEnums.eBatBaseModusCSVAusgabe.Datenausgabe), "Datenausgabe", , Nothing)
                .AddItem(CInt(clsEnums.eBatBaseModusCSVAusgabe.WiederfundHistorie), "Wiederfund-Historie", , Nothing)
            End With

            With cboZeitraumModus
                .IsSorted = False
                .Clear()
                .AddItem(CInt(clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten), "Starre Daten (Oktober - März)", , Nothing)
                .AddItem(CInt(clsEnums.eBatBaseZeitraumModusWinterquartier.Artensteckbrief), "Nach Artensteckbrief", , Nothing)
                .AddItem(CInt(clsEnums.eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten), "Benutzerdefinierte Daten", , Nothing)
            End With

            ' The winter date boxes start disabled; cboZeitraumModus_ValueChanged enables them
            ' only for Benutzerdefinierte_Daten.
            txtWinterEnde.Enabled = False
            txtWinterStart.Enabled = False

            ' Each setting falls back to the given default when nothing has been saved yet; combo
            ' values are stored as integers, hence the CInt around every read.
            With _App.NetObjects.Registry()
                txtFileName.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", "")

                txtJahrBis.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
                txtJahrVon.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
                txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
                txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")

                cboBeringung.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CInt(clsEnums.eBatBaseZeitraum.Sommer_und_Winter)))
                cboWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CInt(clsEnums.eBatBaseZeitraum.Sommer_und_Winter)))
                cboBeringungZuWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CInt(clsEnums.eBatBaseZeitraumModusBeriWF.Alle)))
                cboModusCSVAusgabe.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ModusCSVAusgabe", CInt(clsEnums.eBatBaseModusCSVAusgabe.Datenausgabe)))
                cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CInt(clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten)))

                txtMetaUntersuchungsgebiet.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "MetaUntersuchungsgebiet", "")
                txtMetaArt.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "MetaArt", "")
                txtMetaBemerkung.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "MetaBemerkung", "")

                ' Stored as "1" or "0"; CBool turns these into True or False, and the default "1"
                ' preselects Ja.
                cboUseAllDataFromRingnummer.Value = If(CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", "1")), "1", "0")

                cboEPSG.EPSG = CType(.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG", 4326), GIS.clsCoordinateSystems.eKnownEPSGSystems)
            End With

            ' Header buttons are found by their Tag text, so these keys must match the tags of
            ' grpCoFaktoren's buttons and the cases in grpCoFaktoren_CustomButtonClick.
            Call SymbolSetzen(grpCoFaktoren, "AddCoFaktor", eIcons16.Plus1)
            Call SymbolSetzen(grpCoFaktoren, "RemoveCoFaktor", eIcons16.Minuszeichen_Kreis__2_2)
            Call SymbolSetzen(grpCoFaktoren, "ClearCoFaktor", eIcons16.Kehrbesen)

            _CoFaktoren.Clear()
            ' Saved as tokens separated by "|": a numeric token is an ID_UF, any other token is a
            ' user field name, for example "12|Temperatur" yields one factor loaded by ID and one
            ' by name.
            CoFaktorListe = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "CoFaktoren", "")
            If CoFaktorListe.Trim <> "" Then
                COFaktorIDUF = CoFaktorListe.Split("|"c)
                For Each ID As String In COFaktorIDUF
                    If Not IsNumber(ID.Trim) Then
                        CoFaktor = New clsDetailField(_App, ID.Trim)
                    Else
                        CoFaktor = New clsDetailField(_App, CInt(ID.Trim))
                    End If
                    ' Tokens resolving to the same trimmed, uppercased UserField are loaded once;
                    ' later duplicates are skipped.
                    If _CoFaktoren.ContainsKey(CoFaktor.UserField.Trim.ToUpper) Then Continue For
                    _CoFaktoren.Add(CoFaktor.UserField.Trim.ToUpper, CoFaktor)
                Next
            End If

            RefreshDesign()
            RefreshList()
        End Sub

        ''' <summary>
        ''' Fills a yes/no combo with the keys "0" (Nein) and "1" (Ja), which
        ''' UseAllDataFromRingnummer and the settings store rely on.
        ''' </summary>
        Private Shared Sub JaNeinFuellen(ByVal Feld As Eingabe)
            With Feld
                .Clear()
                .AddItem("0", "Nein", , Nothing)
                .AddItem("1", "Ja", , Nothing)
            End With
        End Sub

        ''' <summary>
        ''' Puts the given text as the title of a SuperToolTip on the button, replacing any tip it
        ''' had.
        ''' </summary>
        Private Sub SetzeHinweis(ByVal Schaltflaeche As DevExpress.XtraEditors.SimpleButton, ByVal Text As String)
            Dim hint As New SuperToolTip
            hint.Items.Add(New DevExpress.Utils.ToolTipTitleItem() With {.Text = Text})
            Schaltflaeche.SuperTip = hint
        End Sub

        ''' <summary>
        ''' Rebuilds the page chain from scratch; only the page after Page_DataFilter depends on the
        ''' output mode, Wiederfundhistorie or Datenausgabe, and both branches continue to
        ''' Page_CoFaktoren and then Page_Properties.
        ''' </summary>
        Private Sub RefreshDesign()
            WizardControl.SeitenfolgeLeeren()

            WizardControl.FolgeseiteSetzen(Page_Datasource, Page_File)
            WizardControl.FolgeseiteSetzen(Page_File, Page_DataFilter)

            Select Case ModusCSVAusgabe
                Case clsEnums.eBatBaseModusCSVAusgabe.WiederfundHistorie
                    WizardControl.FolgeseiteSetzen(Page_DataFilter, Page_Wiederfundhistorie)
                    WizardControl.FolgeseiteSetzen(Page_Wiederfundhistorie, Page_CoFaktoren)
                Case Else
                    WizardControl.FolgeseiteSetzen(Page_DataFilter, Page_Datenausgabe)
                    WizardControl.FolgeseiteSetzen(Page_Datenausgabe, Page_CoFaktoren)
            End Select

            WizardControl.FolgeseiteSetzen(Page_CoFaktoren, Page_Properties)
        End Sub

        ''' <summary>
        ''' Rebuilds the visible list from _CoFaktoren; each entry shows UserField and carries ID_UF
        ''' in its Tag. CoFaktorEntfernen finds entries again by their text, not by the Tag.
        ''' </summary>
        Private Sub RefreshList()
            Dim Item As Standard.Controls.DevEx.ListItem
            lstCoFaktoren.Items.Clear()
            For Each ID As String In _CoFaktoren.Keys
                Item = New Standard.Controls.DevEx.ListItem(_CoFaktoren(ID).UserField)
                Item.Tag = _CoFaktoren(ID).ID_UF
                lstCoFaktoren.Items.Add(Item)
            Next

            lstCoFaktoren.Sorted = True
        End Sub

        ''' <summary>
        ''' Final check before saving: a file name must be present and both years must lie between
        ''' 1753 and the current year with start not after end. For example, 2010 to 2005 fails, as
        ''' does an empty start year, which Jahr_Start reports as 0.
        ''' </summary>
        Private Function CheckData() As Boolean
            If txtFileName.Value.Trim = "" Then Return False

            If Jahr_Start = 0 Then Return False
            If Jahr_Ende = 0 Then Return False
            If Jahr_Start < 1753 OrElse Jahr_Start > Now.Year Then Return False
            If Jahr_Ende < 1753 OrElse Jahr_Ende > Now.Year Then Return False
            If Jahr_Ende < Jahr_Start Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Configures the picker of txtFileName as a save dialog for .csv files that asks before
        ''' overwriting and starts from the current value.
        ''' </summary>
        Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
            Cancel = False
            FileName = txtFileName.Value
            DialogType = Eingabe.eDialogType.SaveFileDialog
            Title = "CSV-Datei exportieren"
            OverwritePromt = True
            FileFilter = "CSV-Datei (*.csv)|*.csv"
            FilterIndex = 1
        End Sub

        ''' <summary>
        ''' Validates only the page being left; pages not listed in the Select Case always let the
        ''' user advance.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext

            Select Case WizardControl.SelectedPage.Name
                Case Page_File.Name
                    ' Receives the file name the user last confirmed in the dialog, so the check
                    ' can tell it apart from a name typed into the box.
                    If clsAusgabedatei.Pruefen(_App, txtFileName, ".csv", _AusgabedateiBestaetigt) = False Then e.Cancel = True
                Case Page_DataFilter.Name
                    ' Uses the same bounds as CheckData, from 1753 to the current year.
                    If clsAusgabedatei.JahrePruefen(_App, Jahr_Start, Jahr_Ende, 1753, Now.Year) = False Then e.Cancel = True
                Case Page_Wiederfundhistorie.Name
                    ' Only when the winter-mode combo holds the numeric value 3 must both dates
                    ' parse, either as entered or with "2000" appended, the same rule WinterStart
                    ' and WinterEnde apply.
                    If CDbl(cboZeitraumModus.Value) = 3 Then
                        If IsDate(txtWinterStart.Value & "2000") = False AndAlso IsDate(txtWinterStart.Value) = False Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                        If IsDate(txtWinterEnde.Value & "2000") = False AndAlso IsDate(txtWinterEnde.Value) = False Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
            End Select

            ' Reached only when no date check has exited early.
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Remembers the name chosen in the dialog as confirmed; typing a different name later
        ''' leaves this value unchanged.
        ''' </summary>
        Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
            _AusgabedateiBestaetigt = txtFileName.Value.Trim
        End Sub

        Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
            _App.System.ShowHelp(clsEnums.eHelpContext.Export_CSV_Datei_BatBase, "")
        End Sub

        ''' <summary>
        ''' Closes without saving, so the stored settings keep their previous values.
        ''' </summary>
        Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        ''' <summary>
        ''' On invalid input only a message appears and the wizard stays open; on success the
        ''' settings are saved and the form closes with DialogResult.OK.
        ''' </summary>
        Private Sub WizardControl_Finish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
            Dim Text As StringBuilder
            If CheckData() = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Eingaben", "Die eingegebenen Daten können nicht verwendet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                DialogResult = DialogResult.OK
                With _App.NetObjects.Registry()
                    .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", txtFileName.Value)

                    .Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", txtJahrBis.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", txtJahrVon.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", txtWinterEnde.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", txtWinterStart.Value)

                    ' Combo values are stored as integers so that the CInt reads in the
                    ' constructor can restore them.
                    .Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CInt(cboBeringung.Value))
                    .Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CInt(cboWiederfund.Value))
                    .Save34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CInt(cboBeringungZuWiederfund.Value))
                    .Save34uFormSetting(cApplicationName, cRegistryName, "ModusCSVAusgabe", CInt(cboModusCSVAusgabe.Value))
                    .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)

                    .Save34uFormSetting(cApplicationName, cRegistryName, "MetaArt", txtMetaArt.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "MetaBemerkung", txtMetaBemerkung.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "MetaUntersuchungsgebiet", txtMetaUntersuchungsgebiet.Value)

                    .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", cboUseAllDataFromRingnummer.Value)
                    .Save34uFormSetting(cApplicationName, cRegistryName, "EPSG", CInt(EPSG))
                End With

                ' Writes the co-factors in the format the constructor parses: ID_UF when it is
                ' positive, otherwise the UserField name, separated by "|".
                Text = New StringBuilder
                For Each ID As String In _CoFaktoren.Keys
                    If Text.Length > 0 Then
                        Text.Append("|")
                    End If
                    If _CoFaktoren(ID).ID_UF > 0 Then
                        Text.Append(_CoFaktoren(ID).ID_UF)
                    Else
                        Text.Append(_CoFaktoren(ID).UserField)
                    End If
                Next
                _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "CoFaktoren", Text.ToString)

                Close()
            End If
        End Sub

        ''' <summary>
        ''' Toggles the winter date boxes so they can be edited only in mode
        ''' Benutzerdefinierte_Daten, the only mode in which WinterStart and WinterEnde return a
        ''' date.
        ''' </summary>
        Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged
            If CDbl(cboZeitraumModus.Value) = clsEnums.eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten Then
                txtWinterStart.Enabled = True
                txtWinterEnde.Enabled = True
            Else
                txtWinterStart.Enabled = False
                txtWinterEnde.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Changing the output mode swaps the page after Page_DataFilter, so the page chain is
        ''' rebuilt at once.
        ''' </summary>
        Private Sub cboModusCSVAusgabe_ValueChanged(ByVal Sender As Object) Handles cboModusCSVAusgabe.ValueChanged
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Dispatches on the Tag text of the clicked header button; an unknown or missing tag
        ''' matches no case and does nothing.
        ''' </summary>
        Private Sub grpCoFaktoren_CustomButtonClick(ByVal sender As Object, ByVal e As BaseButtonEventArgs) Handles grpCoFaktoren.CustomButtonClick
            Select Case Kennung(e)
                Case "AddCoFaktor"
                    CoFaktorHinzufuegen()
                Case "RemoveCoFaktor"
                    CoFaktorEntfernen()
                Case "ClearCoFaktor"
                    CoFaktorenLeeren()
            End Select
        End Sub

        ''' <summary>
        ''' Returns the header button of the group whose Tag equals the key, or Nothing when the
        ''' group is Nothing or no button matches.
        ''' </summary>
        Private Function Kopfknopf(ByVal Gruppe As LayoutControlGroup, ByVal Kennung As String) As GroupBoxButton
            Dim Button As GroupBoxButton

            If Gruppe Is Nothing Then Return Nothing
            For Each tmpButton As DevExpress.XtraEditors.ButtonPanel.IBaseButton In Gruppe.CustomHeaderButtons
                Button = TryCast(tmpButton, GroupBoxButton)
                If Button IsNot Nothing AndAlso TryCast(Button.Tag, String) = Kennung Then Return Button
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Silently skips a key with no matching header button, so a renamed tag leaves the button
        ''' without an icon and raises no error.
        ''' </summary>
        Private Sub SymbolSetzen(ByVal Gruppe As LayoutControlGroup, ByVal Kennung As String, ByVal Symbol As eIcons16)
            Dim Button As GroupBoxButton

            Button = Kopfknopf(Gruppe, Kennung)
            If Button Is Nothing Then Exit Sub
            Button.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
        End Sub

        ''' <summary>
        ''' Returns "" when the clicked button is not a GroupBoxButton, and Nothing when its Tag is
        ''' not a string.
        ''' </summary>
        Private Function Kennung(ByVal e As BaseButtonEventArgs) As String
            Dim Button As GroupBoxButton

            Button = TryCast(e.Button, GroupBoxButton)
            If Button Is Nothing Then Return ""
            Return TryCast(Button.Tag, String)
        End Function

        ''' <summary>
        ''' Builds one pick list from two sources, global detail fields with a nonzero ID_UF and
        ''' user items with ID_UF 0, shows it in a single-select search dialog and adds the chosen
        ''' field unless its name is already present.
        ''' </summary>
        Private Sub CoFaktorHinzufuegen()
            Dim Datasource As DataTable
            Dim DataTable As DataTable
            Dim NewRow As DataRow
            Dim Item As clsDetailField

            DataTable = New DataTable
            DataTable.Columns.Add(New DataColumn("UserField", Type.GetType("System.String")))
            DataTable.Columns.Add(New DataColumn("ID_UF", Type.GetType("System.Int32")))

            ' Only global fields with at least one of Flag_1 to Flag_7 set and Flag_Deleted = 0
            ' are offered.
            Datasource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal, , , , "((Flag_1=True OR Flag_2=True OR Flag_3=True OR Flag_4=True OR Flag_5=True OR Flag_6=True OR Flag_7=True) AND Flag_Deleted = 0)")

            For Each Row As DataRow In Datasource.Rows
                ' Rows without an ID_UF are skipped, so 0 in the combined table always marks a
                ' user item.
                If CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0)) = 0 Then Continue For

                NewRow = DataTable.NewRow
                With NewRow
                    .Item("UserField") = CStr(Standard.Components.clsGlobalFunctions.NZ(Row.Item("UserField"), "").ToString)
                    .Item("ID_UF") = CInt(Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))
                End With
                DataTable.Rows.Add(NewRow)
            Next
            ' User items are added with ID_UF 0 and trimmed names; rows with blank names are left
            ' out.
            Datasource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
            For Each Row As DataRow In Datasource.Rows
                If CStr(Standard.Components.clsGlobalFunctions.NZ(Row.Item("UserItem"), "").ToString).Trim = "" Then Continue For

                NewRow = DataTable.NewRow
                With NewRow
                    .Item("UserField") = CStr(Standard.Components.clsGlobalFunctions.NZ(Row.Item("UserItem"), "").ToString).Trim
                    .Item("ID_UF") = 0
                End With
                DataTable.Rows.Add(NewRow)
            Next

            Datasource?.Dispose()
            Datasource = Nothing
            Using Dialog As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                _App.NetObjects.Functions.SetStyle_ListSearch(Dialog, _App)
                With Dialog
                    .SortedColumn = "UserField"
                    .Datatable = DataTable
                    ' ID_UF serves as the index column, so the dialog's selection tells apart an
                    ' ID-based field (nonzero) and a name-based user item (0).
                    .IndexColumn = "ID_UF"

                    .HeaderTitle = "Co-Faktor hinzufügen"
                    .Text = "Co-Faktoren"

                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("UserField")
                    .ColumnCaptions.Clear()
                    .ColumnCaptions.Add("UserField", "Zusatzfeld")
                    .MultiSelect = False
                End With
                If Dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Builds the factor by name for ID 0 and by ID otherwise, matching how the
                    ' constructor treats non-numeric and numeric tokens.
                    If CInt(Standard.Components.clsGlobalFunctions.NZ(Dialog.SelectedValue("ID_UF"), 0)) = 0 Then
                        Item = New clsDetailField(_App, Standard.Components.clsGlobalFunctions.NZ(Dialog.SelectedValue("UserField"), "").ToString.Trim)
                    Else
                        Item = New clsDetailField(_App, CInt(Standard.Components.clsGlobalFunctions.NZ(Dialog.SelectedValue("ID_UF"), 0)))
                    End If
                    ' A field whose trimmed, uppercased name already exists is not added a second
                    ' time.
                    If _CoFaktoren.ContainsKey(Item.UserField.Trim.ToUpper) Then Return
                    _CoFaktoren.Add(Item.UserField.Trim.ToUpper, Item)
                End If
            End Using

            RefreshList()
        End Sub

        Private Sub CoFaktorenLeeren()
            _CoFaktoren.Clear()
            RefreshList()
        End Sub

        ''' <summary>
        ''' Removes each selected list entry by comparing its ShortText with every factor's
        ''' UserField, both trimmed and uppercased, then redraws the list.
        ''' </summary>
        Private Sub CoFaktorEntfernen()
            Dim Item As Standard.Controls.DevEx.ListItem

            If lstCoFaktoren.SelectedItems.Count = 0 Then Exit Sub

            For Each Ergebnis As Object In lstCoFaktoren.SelectedItems
                Item = TryCast(Ergebnis, Standard.Controls.DevEx.ListItem)
                If Item Is Nothing Then Continue For

                For Each ID As String In _CoFaktoren.Keys
                    If _CoFaktoren(ID).UserField.Trim.ToUpper = CStr(Standard.Components.clsGlobalFunctions.NZ(Item.ShortText, "")).Trim.ToUpper Then
                        ' Exit For right after Remove is needed, because changing _CoFaktoren
                        ' while its Keys are being enumerated would break the enumeration.
                        _CoFaktoren.Remove(ID)
                        Exit For
                    End If
                Next
            Next

            RefreshList()
        End Sub

#End Region

    End Class
End Namespace
