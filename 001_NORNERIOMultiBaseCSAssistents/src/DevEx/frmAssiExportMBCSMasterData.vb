Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard
Imports clsTaskDialog = NORNERIO.Standard.Controls.DevEx.clsTaskDialog

Namespace DevEx
''' <summary>
''' Export options dialog; the caller reads the chosen settings from the public properties after the
''' form closes with DialogResult.OK.
''' </summary>
Public Class frmAssiExportMBCSMasterData
	Inherits frmBase

#Region "Member"

	''' <summary>
	''' Selects the wizard's start page: File starts on the file-name page, Online on the
	''' storage-account page.
	''' </summary>
	Public Enum eMBCEExportModus
		File = 1
		Online = 2
	End Enum

	''' <summary>
	''' Section name under which InitForm reads and WizardControl_Finish writes every persisted
	''' setting of this form.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiExportMBCSMasterData"

	''' <summary>
	''' Created on first use by the Storage property, not in the constructor.
	''' </summary>
	Private _Storage As clsStorage = Nothing
	Private _App As clsApplication = Nothing

	''' <summary>
	''' Read by RefreshDesign, RefreshEnabled and the help handler; change it through the
	''' MBCEExportModus property so the page sequence is rebuilt.
	''' </summary>
	Private _MBCEExportModus As eMBCEExportModus = eMBCEExportModus.File
	''' <summary>
	''' Output path the user already agreed to overwrite, compared trimmed and case-insensitively in
	''' BeforeNext so the prompt is not repeated when paging Back and Next; cleared whenever the
	''' form is shown.
	''' </summary>
	Private _FileName_ReplaceConfirmed As String = ""

	''' <summary>
	''' Per-table counts of rows with Flag_Deleted=0, filled once in InitForm and shown in the
	''' checkbox captions while the matching "all" box is ticked.
	''' </summary>
	Private _Count_All_Beobachter As Integer = 0
	Private _Count_All_Sammlung As Integer = 0
	Private _Count_All_Herkunft As Integer = 0
	Private _Count_All_Atlas As Integer = 0
	Private _Count_All_Orte As Integer = 0
	Private _Count_All_Regionen As Integer = 0
	Private _Count_All_Literatur As Integer = 0

#End Region

#Region "Eigenschaften"

	''' <summary>
	''' Lazily builds the storage object and copies the application's proxy into it, so _App must be
	''' set before the first read.
	''' </summary>
	Private ReadOnly Property Storage As clsStorage
		Get
			If _Storage Is Nothing Then
				_Storage = New clsStorage
				_Storage.Proxy = _App.Proxy.Proxy
			End If
			Return _Storage
		End Get
	End Property

	''' <summary>
	''' Setting the mode rebuilds the page order and the Finish/Next flags immediately, so it can be
	''' changed after construction.
	''' </summary>
	Public Property MBCEExportModus As eMBCEExportModus
		Get
			Return _MBCEExportModus
		End Get
		Set(value As eMBCEExportModus)
			_MBCEExportModus = value
			RefreshDesign()
			RefreshEnabled()
		End Set
	End Property

	''' <summary>
	''' Assigning a new application re-runs InitForm, which reloads settings and recounts every
	''' table against that application's database.
	''' </summary>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(Value As clsApplication)
			_App = Value
			InitForm()
		End Set
	End Property

	Public ReadOnly Property FileName As String
		Get
			Return txtFileName.Value
		End Get
	End Property

	Public ReadOnly Property StorageDescription As String
		Get
			Return txtStorageDescription.Value
		End Get
	End Property

	Public ReadOnly Property StorageUserName As String
		Get
			Return txtStorageUserName.Value
		End Get
	End Property

	Public ReadOnly Property StorageEMail As String
		Get
			Return txtStorageEMail.Value
		End Get
	End Property

	Public ReadOnly Property StoragePassword As String
		Get
			Return txtStoragePassword.Value
		End Get
	End Property

	''' <summary>
	''' True when the user ticked the option to include deleted master data; saved as "1"/"0" on
	''' Finish.
	''' </summary>
	Public ReadOnly Property ExportDeleted_Masterdata() As Boolean
		Get
			Return chkExportDeletedMasterdata.Checked
		End Get
	End Property

	''' <summary>
	''' Inverted on purpose: an unticked box means only the marked or used entries go out, a ticked
	''' box means every entry; the six MasterData_OnlyUsed properties below follow the same rule.
	''' </summary>
	Public ReadOnly Property MasterData_OnlyUsed_Literatur() As Boolean
		Get
			Return Not chkMasterDataLiteratur.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Atlas() As Boolean
		Get
			Return Not chkMasterDataAtlas.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Regionen() As Boolean
		Get
			Return Not chkMasterDataRegionen.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Beobachter() As Boolean
		Get
			Return Not chkMasterDataBeobachter.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Herkunft() As Boolean
		Get
			Return Not chkMasterDataHerkunft.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Orte() As Boolean
		Get
			Return Not chkMasterDataOrte.Checked
		End Get
	End Property

	Public ReadOnly Property MasterData_OnlyUsed_Sammlung() As Boolean
		Get
			Return Not chkMasterDataSammlung.Checked
		End Get
	End Property

	''' <summary>
	''' The three LockStatus properties mirror checkboxes on the lock-status page, which
	''' RefreshEnabled adds to the sequence only for users allowed to lock items.
	''' </summary>
	Public ReadOnly Property LockStatusOrteUndGebiete As Boolean
		Get
			Return chkExportLockStatusOrteUndGebiete.Checked
		End Get
	End Property

	Public ReadOnly Property LockStatusBeobachter As Boolean
		Get
			Return chkExportLockStatusBeobachter.Checked
		End Get
	End Property

	Public ReadOnly Property LockStatusHerkunft As Boolean
		Get
			Return chkExportLockStatusHerkunft.Checked
		End Get
	End Property

#End Region

#Region "Initialisierung"

	''' <summary>
	''' _App has to be assigned before InitForm, because InitForm reads the registry, user rights
	''' and database through it.
	''' </summary>
	Public Sub New(Application As clsApplication)

		MyBase.New()

		'Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		_App = Application

		InitForm()
	End Sub


	''' <summary>
	''' Restores the last session's choices, fills in a default output path and loads the row counts
	''' that RefreshButtons puts into the captions.
	''' </summary>
	Private Sub InitForm()
		Dim sPfad As String = ""

		WizardControl.HilfeSichtbar = True

		' Rebuilds the page sequence for the current mode before anything else touches the wizard
		' pages.
		RefreshDesign()
		KopfschaltflaechenBelegen()

		' Stored as "1" or "0"; WizardControl_Finish writes it back in that form.
		chkExportDeletedMasterdata.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", "0")

		' Each box is ticked only when the stored value is exactly "1", so a missing key with
		' default "0" leaves it unticked; each assignment fires the CheckedChanged handler, whose
		' captions are redone at the end once the counts are loaded.
		With _App.NetObjects.Registry
			chkMasterDataAtlas.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataAtlas", "0") = "1")
			chkMasterDataBeobachter.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataBeobachter", "0") = "1")
			chkMasterDataHerkunft.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataHerkunft", "0") = "1")
			chkMasterDataOrte.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataOrte", "0") = "1")
			chkMasterDataSammlung.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataSammlung", "0") = "1")
			chkMasterDataRegionen.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataRegionen", "0") = "1")
			chkMasterDataLiteratur.Checked = (.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataLiteratur", "0") = "1")
		End With

		txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")
		txtStorageEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", "")
		txtStorageUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", "")
		' A blank stored path becomes Documents plus a date-stamped name, e.g. year, month 3 and
		' day 7 give "<year>-03-07_MBCS_Export.mbs", since ToString("00") zero-pads month and day.
		If txtFileName.Value.Trim = "" Then
			sPfad = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
			If Not sPfad.EndsWith("\") Then sPfad &= "\"
			sPfad &= Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00") & "_MBCS_Export.mbs"
			txtFileName.Value = sPfad
		End If
		' Names ending in .mbce or .mbcex are switched to .mbs, because BeforeNext accepts only
		' .mbs and .xml.
		If txtFileName.Value.ToLower.EndsWith(".mbce") OrElse txtFileName.Value.ToLower.EndsWith(".mbcex") Then
			txtFileName.Value = System.IO.Path.ChangeExtension(txtFileName.Value, ".mbs")
		End If

		' The format radio follows the restored extension; any name not ending in .xml selects
		' MBS, and the radio's CheckedChanged handler then rewrites the extension to match.
		If txtFileName.Value.ToLower.EndsWith(".xml") Then
			optXML.Checked = True
		Else
			optMBS.Checked = True
		End If

		' Counts run in the application's current OLEDB transaction with its command timeout; they
		' are taken only here, so entries added while the wizard is open are not reflected.
		With _App
			_Count_All_Beobachter = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Atlas = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblAtlas", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Herkunft = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Literatur = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblLiteratur", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Orte = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Regionen = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
			_Count_All_Sammlung = .NetObjects.Access.DCount(.Database.OLEDBConnection, "*", "tblSammlung", "Flag_Deleted=0", .Database.CommandTimeOut, .Database.OLEDBTransaction, False)
		End With

		' Captions depend on the counts just loaded, so this call has to follow them.
		RefreshButtons()
		RefreshEnabled()
	End Sub

	''' <summary>
	''' Rewrites the caption of each of the seven master-data checkboxes: when ticked it shows the
	''' table's non-deleted row count, when unticked the number of GUIDs the application has marked
	''' for export of that type.
	''' </summary>
	Private Sub RefreshButtons()

		'chkMasterDataBeobachter ************************************************************************************************************************************************
		If chkMasterDataBeobachter.Checked Then
			' Counts 0 and 1 get fixed wording so the noun is singular for exactly one; two or
			' more go through FormatTausendertrennzeichen, e.g. 1 gives "(1 enthaltener
			' Beobachter)" and 5 gives "(5 enthaltene Beobachter)".
			Select Case _Count_All_Beobachter
				Case 0
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (0 enthaltene Beobachter)"
				Case 1
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (1 enthaltener Beobachter)"
				Case Else
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Beobachter) & " enthaltene Beobachter)"
			End Select
		Else
			' Unticked means only marked entries are exported, so the caption reports the size of
			' the application's marked-GUID list for this type instead.
			Select Case Application.GUID_Beobachter_Export.Count
				Case 0
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (0 markierte Beobachter)"
				Case 1
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (1 markierter Beobachter)"
				Case Else
					chkMasterDataBeobachter.Properties.Caption = "Alle enthaltenen Beobachter exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Beobachter_Export.Count) & " markierte Beobachter)"
			End Select
		End If

		'chkMasterDataHerkunft **************************************************************************************************************************************************
		If chkMasterDataHerkunft.Checked Then
			Select Case _Count_All_Herkunft
				Case 0
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (0 enthaltene Herkünfte)"
				Case 1
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (1 enthaltene Herkunft)"
				Case Else
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Herkunft) & " enthaltene Herkünfte)"
			End Select
		Else
			Select Case Application.GUID_Herkunft_Export.Count
				Case 0
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (0 markierte Herkünfte)"
				Case 1
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (1 markierte Herkunft)"
				Case Else
					chkMasterDataHerkunft.Properties.Caption = "Alle enthaltenen Herkünfte exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Herkunft_Export.Count) & " markierte Herkünfte)"
			End Select
		End If

		'chkMasterDataAtlas *****************************************************************************************************************************************************
		If chkMasterDataAtlas.Checked Then
			Select Case _Count_All_Atlas
				Case 0
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (0 enthaltene Atlanten)"
				Case 1
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (1 enthaltener Atlas)"
				Case Else
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Atlas) & " enthaltene Atlanten)"
			End Select
		Else
			Select Case Application.GUID_Atlas_Export.Count
				Case 0
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (0 markierte Atlanten)"
				Case 1
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (1 markierter Atlas)"
				Case Else
					chkMasterDataAtlas.Properties.Caption = "Alle enthaltenen Atlanten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Atlas_Export.Count) & " markierte Atlanten)"
			End Select
		End If

		'chkMasterDataSammlung **************************************************************************************************************************************************
		If chkMasterDataSammlung.Checked Then
			Select Case _Count_All_Sammlung
				Case 0
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (0 enthaltene Sammlungen)"
				Case 1
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (1 enthaltene Sammlung)"
				Case Else
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Sammlung) & " enthaltene Sammlungen)"
			End Select
		Else
			Select Case Application.GUID_Sammlung_Export.Count
				Case 0
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (0 markierte Sammlungen)"
				Case 1
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (1 markierte Sammlung)"
				Case Else
					chkMasterDataSammlung.Properties.Caption = "Alle enthaltenen Sammlungen exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Sammlung_Export.Count) & " markierte Sammlungen)"
			End Select
		End If

		'chkMasterDataOrte ******************************************************************************************************************************************************
		If chkMasterDataOrte.Checked Then
			Select Case _Count_All_Orte
				Case 0
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (0 enthaltene Orte)"
				Case 1
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (1 enthaltener Ort)"
				Case Else
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Orte) & " enthaltene Orte)"
			End Select
		Else
			Select Case Application.GUID_Orte_Export.Count
				Case 0
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (0 markierte Orte)"
				Case 1
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (1 markierter Ort)"
				Case Else
					chkMasterDataOrte.Properties.Caption = "Alle enthaltenen Orte und Gebiete exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Orte_Export.Count) & " markierte Orte)"
			End Select
		End If

		'chkMasterDataRegionen **************************************************************************************************************************************************
		If chkMasterDataRegionen.Checked Then
			Select Case _Count_All_Regionen
				Case 0
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (0 enthaltene räumliche Einheiten)"
				Case 1
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (1 enthaltene räumliche Einheit)"
				Case Else
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Regionen) & " enthaltene räumliche Einheiten)"
			End Select
		Else
			Select Case Application.GUID_Regionen_Export.Count
				Case 0
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (0 markierte räumliche Einheiten)"
				Case 1
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (1 markierte räumliche Einheit)"
				Case Else
					chkMasterDataRegionen.Properties.Caption = "Alle enthaltenen räumlichen Einheiten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Regionen_Export.Count) & " markierte räumliche Einheiten)"
			End Select
		End If

		'chkMasterDataLiteratur *************************************************************************************************************************************************
		If chkMasterDataLiteratur.Checked Then
			Select Case _Count_All_Literatur
				Case 0
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (0 enthaltene Literaturangaben)"
				Case 1
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (1 enthaltene Literaturangabe)"
				Case Else
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Literatur) & " enthaltene Literaturangaben)"
			End Select
		Else
			Select Case Application.GUID_Literatur_Export.Count
				Case 0
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (0 markierte Literaturangaben)"
				Case 1
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (1 markierte Literaturangabe)"
				Case Else
					chkMasterDataLiteratur.Properties.Caption = "Alle enthaltenen Literaturangaben exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Literatur_Export.Count) & " markierte Literaturangaben)"
			End Select
		End If

	End Sub

	''' <summary>
	''' Extends the page chain past the master-data page only when the user may lock items: then
	''' Next leads to the lock-status page and Finish moves there; otherwise Finish sits on the
	''' master-data page.
	''' </summary>
	Private Sub RefreshEnabled()

		If _App.UserRights.AllowLockItems Then
			WizardControl.FolgeseiteSetzen(Page_MasterData, Page_LockStatus)
			Page_MasterData.AllowNext = True
			Page_MasterData.AllowFinish = False
			Page_LockStatus.AllowNext = False
			Page_LockStatus.AllowFinish = True
		Else
			' Passing Nothing ends the sequence at the master-data page, so the lock-status page
			' cannot be reached.
			WizardControl.FolgeseiteSetzen(Page_MasterData, Nothing)
			Page_MasterData.AllowNext = False
			Page_MasterData.AllowFinish = True
		End If
	End Sub

	''' <summary>
	''' Sets the title from the mode, then clears and rebuilds the page order so the wizard starts
	''' on the file page or the online page and both lead to the master-data page.
	''' </summary>
	Private Sub RefreshDesign()
		Me.Text = If(_MBCEExportModus = eMBCEExportModus.Online, "Stammdaten in den Online-Speicher exportieren", "Stammdaten exportieren")

		WizardControl.FertigSelbstSteuern = True
		' Clearing first keeps a link from the previous mode from surviving a mode change.
		WizardControl.SeitenfolgeLeeren()
		Select Case _MBCEExportModus
			Case eMBCEExportModus.File
				WizardControl.FolgeseiteSetzen(Page_Filename, Page_MasterData)
				WizardControl.SeiteZeigen(Page_Filename)
			Case eMBCEExportModus.Online
				WizardControl.FolgeseiteSetzen(Page_OnlineData, Page_MasterData)
				WizardControl.SeiteZeigen(Page_OnlineData)
		End Select
		' Both entry pages are set to Next-only whatever the mode, because Finish is available
		' only from the master-data or lock-status page.
		Page_Filename.AllowNext = True
		Page_Filename.AllowFinish = False
		Page_OnlineData.AllowNext = True
		Page_OnlineData.AllowFinish = False
		' Re-adds the tail of the sequence that SeitenfolgeLeeren removed.
		RefreshEnabled()
	End Sub

#End Region

#Region "Hilfsroutinen"

	''' <summary>
	''' Used by the group's header buttons; each assignment raises CheckedChanged, so RefreshButtons
	''' runs once per box that actually changes.
	''' </summary>
	Private Sub SetCheckStatus_Used(bCheckStatus As Boolean)
		chkMasterDataBeobachter.Checked = bCheckStatus
		chkMasterDataHerkunft.Checked = bCheckStatus
		chkMasterDataSammlung.Checked = bCheckStatus
		chkMasterDataAtlas.Checked = bCheckStatus
		chkMasterDataOrte.Checked = bCheckStatus
		chkMasterDataRegionen.Checked = bCheckStatus
		chkMasterDataLiteratur.Checked = bCheckStatus
	End Sub

#End Region

#Region "Ereignisbehandlungen für Wizard"

	Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	''' <summary>
	''' Reached only after BeforeFinish let it through; saves the choices for the next session, then
	''' closes with OK so the caller can read the properties.
	''' </summary>
	Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
		Me.DialogResult = System.Windows.Forms.DialogResult.OK

		' Password and storage description are not persisted; every other restored field is
		' written back here in the same "1"/"0" or text form InitForm reads.
		With _App.NetObjects.Registry
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataAtlas", IIf(chkMasterDataAtlas.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataBeobachter", IIf(chkMasterDataBeobachter.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataHerkunft", IIf(chkMasterDataHerkunft.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataOrte", IIf(chkMasterDataOrte.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataSammlung", IIf(chkMasterDataSammlung.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataRegionen", IIf(chkMasterDataRegionen.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataLiteratur", IIf(chkMasterDataLiteratur.Checked, "1", "0"))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", FileName)
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", StorageEMail)
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", StorageUserName)
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", IIf(ExportDeleted_Masterdata, "1", "0"))
		End With
		Me.Close()
	End Sub

	''' <summary>
	''' Blocks Finish only when nothing would be exported: every type is unticked and every
	''' marked-GUID list is empty; e.g. all boxes unticked but three marked Orte still passes.
	''' </summary>
	Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
		Dim bError As Boolean

		bError = Not (chkMasterDataBeobachter.Checked OrElse Application.GUID_Beobachter_Export.Count > 0 OrElse
			chkMasterDataHerkunft.Checked OrElse Application.GUID_Herkunft_Export.Count > 0 OrElse
			chkMasterDataSammlung.Checked OrElse Application.GUID_Sammlung_Export.Count > 0 OrElse
			chkMasterDataAtlas.Checked OrElse Application.GUID_Atlas_Export.Count > 0 OrElse
			chkMasterDataOrte.Checked OrElse Application.GUID_Orte_Export.Count > 0 OrElse
			chkMasterDataRegionen.Checked OrElse Application.GUID_Regionen_Export.Count > 0 OrElse
			chkMasterDataLiteratur.Checked OrElse Application.GUID_Literatur_Export.Count > 0
			)
		If bError Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Stammdaten ausgewählt", "Es sind keine Stammdaten für den Export ausgewählt." & vbNewLine & vbNewLine &
				 "Kreuzen Sie auf der Seite »Exportumfang festlegen« an, welche Stammdaten exportiert werden sollen.", _App.Version.AppTitle,
				 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			e.Cancel = True
		End If

	End Sub

	''' <summary>
	''' Validates the page being left; any failure shows a warning, sets e.Cancel and returns so the
	''' wizard stays on that page.
	''' </summary>
	Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

		' Re-applies the rights-based page chain before the wizard decides which page follows.
		RefreshEnabled()

		Select Case WizardControl.SelectedPage.Name

			' Checks run in this order: not blank, valid path syntax, extension .mbs or .xml,
			' writable folder, then overwrite confirmation for an existing file.
			Case Page_Filename.Name
				If txtFileName.Value.Trim = "" Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf Not clsGlobalFunctions.CheckFilePath(txtFileName.Value.Trim) Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Ausgabedatei", "Bitte geben Sie eine gültige Ausgabedatei an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf Not (Path.GetExtension(txtFileName.Value).Trim.ToLower = ".mbs" OrElse Path.GetExtension(txtFileName.Value).Trim.ToLower = ".xml") Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Ausgabedatei", "Bitte geben Sie eine gültige Ausgabedatei an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf Not clsGlobalFunctions.CanWrite(Path.GetDirectoryName(txtFileName.Value)) Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Keine Schreibrechte", "Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf File.Exists(txtFileName.Value) Then
					' Asks only when the path differs from one already confirmed here or picked
					' through the file dialog; answering Yes remembers it, so paging back and
					' forward again does not ask twice.
					If txtFileName.Value.Trim.ToLower <> _FileName_ReplaceConfirmed.Trim.ToLower Then
						If clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", "Die angegebene Ausgabedatei ist bereits vorhanden." & vbNewLine & vbNewLine &
								"Möchten Sie die Ausgabedatei wirklich überschreiben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
								MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
							e.Cancel = True
							Exit Sub
						Else
							_FileName_ReplaceConfirmed = txtFileName.Value
						End If
					End If
				End If

			' The online page needs name, e-mail and a description of the data package, checked in
			' that order; the password is not checked here.
			Case Page_OnlineData.Name
				If txtStorageUserName.Value.Trim = "" Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Kein Name angegeben", "Bitte geben Sie Ihren Namen an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf txtStorageEMail.Value.Trim = "" Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				ElseIf txtStorageDescription.Value.Trim = "" Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Keine Beschreibung angegeben", "Bitte geben Sie eine Beschreibung zum Inhalt Ihres Datenpaketes an.", _App.Version.AppTitle,
						 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
					e.Cancel = True
					Exit Sub
				End If

		End Select

		Me.Cursor = System.Windows.Forms.Cursors.Default

	End Sub

#End Region

#Region "Ereignisbehandlungen"

	''' <summary>
	''' Prepares the file picker through ByRef arguments read back by the input control: a blank
	''' field is seeded with the same Documents-plus-date default as InitForm, and the filter
	''' follows the chosen format.
	''' </summary>
	Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
		Cancel = False
		sFileName = txtFileName.Value
		If sFileName.Trim = "" Then
			sFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
			If Not sFileName.EndsWith("\") Then sFileName &= "\"
			sFileName &= Now.ToString("yyyy-MM-dd") & "_MBCS_Export.mbs"
		End If

		DialogType = NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType.SaveFileDialog
		Title = "MultiBaseCS-Datenbank exportieren ..."
		If optXML.Checked Then
			FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
		Else
			FileFilter = "MultiBaseCS Austauschformat (*.mbs)|*.mbs"
		End If

		' Each filter string has a single entry, so index 1 selects it.
		If sFileName.Trim <> "" Then FilterIndex = 1

	End Sub

	''' <summary>
	''' Keeps the extension in step with the format radio by rebuilding directory plus base name,
	''' e.g. "C:\Data\x.mbs" becomes "C:\Data\x.xml"; a bare "x.mbs" has an empty directory, so no
	''' separator is added and it becomes "x.xml".
	''' </summary>
	Private Sub optFormatVersion4_CheckedChanged(sender As Object, e As EventArgs) Handles optMBS.CheckedChanged, optXML.CheckedChanged
		Dim sDateiname As String

		' A blank field is left blank instead of becoming just an extension.
		If txtFileName.Value.Trim = "" Then Exit Sub

		sDateiname = Path.GetDirectoryName(txtFileName.Value)
		If sDateiname <> "" AndAlso Not sDateiname.EndsWith("\") Then sDateiname &= "\"
		sDateiname &= Path.GetFileNameWithoutExtension(txtFileName.Value)

		If optXML.Checked Then
			txtFileName.Value = sDateiname & ".xml"
		Else
			txtFileName.Value = sDateiname & ".mbs"
		End If
	End Sub

	''' <summary>
	''' Adds the extension of the selected format only when the typed name has none, e.g. "report"
	''' becomes "report.mbs" with MBS selected; an existing extension is kept and judged later by
	''' BeforeNext.
	''' </summary>
	Private Sub txtFileName_Leave(sender As Object, e As EventArgs) Handles txtFileName.Leave
		Dim sDateiname As String

		sDateiname = txtFileName.Value.Trim
		If sDateiname = "" Then Exit Sub

		If Path.GetExtension(sDateiname) = "" Then
			If optXML.Checked Then
				txtFileName.Value = sDateiname & ".xml"
			Else
				txtFileName.Value = sDateiname & ".mbs"
			End If
		End If
	End Sub

	''' <summary>
	''' A name picked through the save dialog is treated as already confirmed, so BeforeNext does
	''' not ask about overwriting it again.
	''' </summary>
	Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
		_FileName_ReplaceConfirmed = txtFileName.Value
	End Sub

	''' <summary>
	''' Header buttons are told apart by their Tag text, which must match the tags used in
	''' KopfschaltflaechenBelegen.
	''' </summary>
	Private Sub grpMasterData_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpMasterData.CustomButtonClick

		Dim slButton As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
		If slButton Is Nothing Then Exit Sub
		Select Case TryCast(slButton.Tag, String)
			Case "CheckAllStammdaten"
				SetCheckStatus_Used(True)
			Case "UncheckAllStammdaten"
				SetCheckStatus_Used(False)
		End Select
	End Sub

	Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
		If _App Is Nothing Then Exit Sub

		' Chooses the help topic from the export mode; File and any other value share the same
		' topic.
		Select Case MBCEExportModus
			Case eMBCEExportModus.File
				_App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_Datenbanksicherung, "")
			Case eMBCEExportModus.Online
				_App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Datenbank, "")
			Case Else
				_App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_Datenbanksicherung, "")
		End Select

	End Sub

	''' <summary>
	''' One handler for all seven master-data boxes, so any tick change updates every caption.
	''' </summary>
	Private Sub chkMasterDataAtlas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMasterDataAtlas.CheckedChanged, chkMasterDataBeobachter.CheckedChanged, chkMasterDataHerkunft.CheckedChanged, chkMasterDataLiteratur.CheckedChanged, chkMasterDataOrte.CheckedChanged, chkMasterDataRegionen.CheckedChanged, chkMasterDataSammlung.CheckedChanged
		RefreshButtons()
	End Sub

	''' <summary>
	''' Clears any earlier overwrite confirmation each time the form is shown, so a reused form asks
	''' again.
	''' </summary>
	Private Sub frmAssiExportMBCSMasterData_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		_FileName_ReplaceConfirmed = ""
	End Sub

#End Region

#Region "Kopfknöpfe"

	''' <summary>
	''' Finds a group's header button by its string Tag; returns Nothing for a missing group,
	''' non-GroupBoxButton entries or no match.
	''' </summary>
	Private Function Kopfknopf(Gruppe As LayoutControlGroup, Kennung As String) As GroupBoxButton
		Dim slButton As ButtonsPanelControl.GroupBoxButton

		If Gruppe Is Nothing Then Return Nothing
		For Each gControl As IBaseButton In Gruppe.CustomHeaderButtons
			slButton = TryCast(gControl, GroupBoxButton)
			If slButton IsNot Nothing Then
				If TryCast(slButton.Tag, String) = Kennung Then Return slButton
			End If
		Next gControl

		Return Nothing
	End Function

	''' <summary>
	''' Silently does nothing when no button carries the tag, so a tag renamed in the designer only
	''' loses its icon.
	''' </summary>
	Private Sub SymbolSetzen(Gruppe As LayoutControlGroup, Kennung As String, Symbol As eIcons16)
		Dim Button As GroupBoxButton
		Button = Kopfknopf(Gruppe, Kennung)
		If Button Is Nothing Then Exit Sub
		Button.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
	End Sub

	''' <summary>
	''' Gives the select-all and clear-all header buttons their icons; the tags must match the
	''' designer's buttons and the click handler.
	''' </summary>
	Private Sub KopfschaltflaechenBelegen()
		SymbolSetzen(grpMasterData, "CheckAllStammdaten", eIcons16.Symbol_Bestaetigen_16)
		SymbolSetzen(grpMasterData, "UncheckAllStammdaten", eIcons16.Symbol_Abbrechen_16)
	End Sub

#End Region

End Class
End Namespace
