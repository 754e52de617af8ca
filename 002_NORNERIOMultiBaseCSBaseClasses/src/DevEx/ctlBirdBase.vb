Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.RessourcenFiles.clsResourceManager
Imports NORNERIO.Standard.Controls.DevEx

Imports DevExpress.XtraLayout

Namespace DevEx

	''' <summary>
	''' Oberfläche zur Eingabe / Anzeige der Optionen für BirdBase.
	''' </summary>
	Public Partial Class ctlBirdBase
		Inherits ctlOptionsseite

#Region "Lokale Felder"

		''' <summary>
		''' Die Inhalte aus BirdBase.
		''' </summary>
		Private _BirdBase As clsBirdBaseSettings = Nothing

		''' <summary>
		''' Die Werte wurden von BirdBase gelesen.
		''' </summary>
		Private _Gelesen As Boolean = False

#End Region

#Region "Eigenschaften"

		''' <summary>
		''' Der Titel des Formulars für die Optionen-Anzeige (TabBezeichnung).
		''' </summary>
		Public Overrides ReadOnly Property Titel As String
			Get
				Return "BirdBase"
			End Get
		End Property

		''' <summary>
		''' Das Symbol für die Seite (Tab-Bild).
		''' </summary>
		Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
			Get
				Return NORNERIO.Standard.RessourcenFiles.eIcons32.ebase
			End Get
		End Property

		''' <summary>
		''' Liefert das Hilfekapitel für die Dialogseite.
		''' </summary>
		Public Overrides ReadOnly Property Hilfekapitel As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eHelpContext
			Get
				Return eHelpContext.Optionen_BirdBase
			End Get
		End Property

#End Region

#Region "Standard-Methoden"

		''' <summary>
		''' Standardkonstruktor des Steuerelements.
		''' </summary>
		Public Sub New()
			MyBase.New

			' Dieser Aufruf ist für den Designer erforderlich.
			InitializeComponent()

		End Sub

		''' <summary>
		''' Konstruktor mit Anwendung.
		''' </summary>
		''' <param name="Application">Die Anwendsdatei.</param>
		Public Sub New(ByVal Application As clsApplication)
			MyBase.New()

			' Dieser Aufruf ist für den Designer erforderlich.
			InitializeComponent()

			' Basisdaten übernehmen.
			Me.Application = Application
		End Sub

#End Region

#Region "Überschreibbare Methoden"

		''' <summary>
		''' Lädt die Daten.
		''' </summary>
		Public Overrides Sub LoadData()
			' Without an application, _BirdBase stays Nothing, and the change handlers and Store
			' do nothing.
			If App Is Nothing Then Return

			' The settings object is created once and kept, so unstored changes survive repeated
			' LoadData calls. Only its Application is rebound.
			If _BirdBase Is Nothing Then
				_BirdBase = New clsBirdBaseSettings(App)
			Else
				_BirdBase.Application = App
			End If

			ReadSettings()
		End Sub

		''' <summary>
		''' Liest die Daten aus den Optionen direkt in die Felder.
		''' </summary>
		Private Sub ReadSettings()
			' The fields are filled only once per control instance. A later LoadData call
			' therefore keeps the edits the user has made and not yet stored.
			If _Gelesen Then Return

			' Each Checked assignment below raises ControlChanged, which copies every check box
			' into _BirdBase. Without this flag, the first assignment would overwrite the stored
			' values of the boxes not yet filled in and would mark the page as changed.
			Laedt = True

			chkShowVectorAsGrad.Checked = _BirdBase.IsShowVectorAsGrad
			chkUseAbgeschriebenBeobachter.Checked = _BirdBase.IsInsertAbgeschriebenOnBeobachter
			chkUseAbgeschriebenRingserie.Checked = _BirdBase.IsInsertAbgeschriebenOnRingserie
			chkUseBirdBaseMode_Beobachter.Checked = _BirdBase.IsUseBirdBaseMode_Beobachter
			chkUseBirdBaseMode_BStatus_2.Checked = _BirdBase.IsUseBirdBaseMode_BStatus_2
			chkUseKAForNotHomeZentralen.Checked = _BirdBase.IsUseKARingserieForNotHomeZentralen
			chkUpdateKorrekturData.Checked = _BirdBase.IsUpdateKorrekturdataOnLoad
			chkShowKreisOnReferenzort.Checked = _BirdBase.IsShowKreisOnReferenzort
			chkShowVectorAsMeter.Checked = _BirdBase.IsShowVectorAsMeter

			cboBeobachter.Value = _BirdBase.GUID_Beobachter
			txtPraefixBeringungHome.Value = _BirdBase.PraefixBeringungHome
			txtPraefixBeringungNotHome.Value = _BirdBase.PraefixBeringungNotHome
			txtPraefixWiederfundHome.Value = _BirdBase.PraefixWiederfundHome
			txtPraefixWiederfundNotHome.Value = _BirdBase.PraefixWiederfundNotHome
			txtPfadBriefe.Value = _BirdBase.BasisFolder_Briefe
			txtPfadImporte.Value = _BirdBase.BasisFolder_Importe
			txtPfadEditor.Value = _BirdBase.PathTextEditor

			Laedt = False

			_Gelesen = True
		End Sub

		''' <summary>
		''' Überträgt die Veränderungen in die zugeordneten Optionen und speichert diese im System.
		''' </summary>
		Public Overrides Sub Store()
			If _BirdBase Is Nothing Then Return
			If Not HasChanged Then Return

			' The change mark is cleared only after Store returns. If it throws, HasChanged stays
			' set and a later Store tries again.
			_BirdBase.Store()
			VergissAenderung()
		End Sub

		''' <summary>
		''' Ermittelt die Ersatztexte für die Suche.
		''' </summary>
		Protected Overrides Function Synonyme() As System.Collections.Generic.Dictionary(Of String, String)
			Dim Liste As Dictionary(Of String, String) = MyBase.Synonyme()

			' The keys are control names. Dictionary.Add throws on a duplicate key, so a name the
			' base list already holds must not be added here again.
			Liste.Add("cboBeobachter", "Beringer Beobachter Vorgabe BirdBase")
			Liste.Add("txtPraefixBeringungHome", "Aktenzeichen Vorgangsnummer Praefix Beringung")
			Liste.Add("txtPfadBriefe", "Verzeichnis Ordner Briefe Ausgabe BirdBase")
			Liste.Add("txtPfadImporte", "Verzeichnis Ordner Import BirdBase")
			Liste.Add("txtPfadEditor", "Editor Notepad Programm Textdatei")
			Liste.Add("chkShowVectorAsMeter", "Entfernung Distanz Wiederfund Vektor Meter")
			Liste.Add("chkShowVectorAsGrad", "Richtung Azimut Wiederfund Vektor Grad")
			Liste.Add("chkUseKAForNotHomeZentralen", "Ringserie Ausland Zentrale Platzhalter")

			Return Liste
		End Function

#End Region

#Region "Event-Methoden"

		''' <summary>
		''' Wird aufgerufen, wenn ein Wert geändert wurde.
		''' </summary>
		''' <param name="Sender">Das Objekt, das die Anforderung ausgelöst hat.</param>
		Private Sub ValueChanged(ByVal Sender As Object) Handles _
			txtPraefixBeringungHome.ValueChanged,
			txtPraefixBeringungNotHome.ValueChanged,
			txtPraefixWiederfundHome.ValueChanged,
			txtPraefixWiederfundNotHome.ValueChanged,
			cboBeobachter.ValueChanged,
			txtPfadBriefe.ValueChanged,
			txtPfadImporte.ValueChanged,
			txtPfadEditor.ValueChanged
			If Laedt Then Return
			If _BirdBase Is Nothing Then Return

			MerkeAenderung()

			' As with the check boxes, any single edit copies all eight text and selection values
			' into _BirdBase.
			_BirdBase.GUID_Beobachter = CType(NZ(cboBeobachter.Value, ""), String)
			_BirdBase.PraefixBeringungHome = txtPraefixBeringungHome.Value
			_BirdBase.PraefixBeringungNotHome = txtPraefixBeringungNotHome.Value
			_BirdBase.PraefixWiederfundHome = txtPraefixWiederfundHome.Value
			_BirdBase.PraefixWiederfundNotHome = txtPraefixWiederfundNotHome.Value
			_BirdBase.BasisFolder_Briefe = txtPfadBriefe.Value
			_BirdBase.BasisFolder_Importe = txtPfadImporte.Value
			_BirdBase.PathTextEditor = txtPfadEditor.Value
		End Sub

		''' <summary>
		''' Wird geändert, wenn ein Schalter betätigt wird.
		''' </summary>
		''' <param name="sender">Das Steuerelement.</param>
		''' <param name="e">Die Eventargumente.</param>
		Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
			chkUseKAForNotHomeZentralen.CheckedChanged,
			chkUpdateKorrekturData.CheckedChanged,
			chkShowKreisOnReferenzort.CheckedChanged,
			chkShowVectorAsMeter.CheckedChanged,
			chkShowVectorAsGrad.CheckedChanged,
			chkUseAbgeschriebenBeobachter.CheckedChanged,
			chkUseAbgeschriebenRingserie.CheckedChanged,
			chkUseBirdBaseMode_Beobachter.CheckedChanged,
			chkUseBirdBaseMode_BStatus_2.CheckedChanged
			If Laedt Then Return
			If _BirdBase Is Nothing Then Return

			MerkeAenderung()

			' Every toggle copies the state of all check boxes, not only the one that fired. So
			' every box counted here must hold a meaningful state before the first change event.
			_BirdBase.IsUseKARingserieForNotHomeZentralen = chkUseKAForNotHomeZentralen.Checked
			_BirdBase.IsUpdateKorrekturdataOnLoad = chkUpdateKorrekturData.Checked
			_BirdBase.IsShowKreisOnReferenzort = chkShowKreisOnReferenzort.Checked
			_BirdBase.IsShowVectorAsMeter = chkShowVectorAsMeter.Checked
			_BirdBase.IsShowVectorAsGrad = chkShowVectorAsGrad.Checked
			_BirdBase.IsUseBirdBaseMode_Beobachter = chkUseBirdBaseMode_Beobachter.Checked
			_BirdBase.IsUseBirdBaseMode_BStatus_2 = chkUseBirdBaseMode_BStatus_2.Checked

			' Abgeschriebene Ringe zusätzlich in Ringlisten übernehmen.
			_BirdBase.IsInsertAbgeschriebenOnBeobachter = chkUseAbgeschriebenBeobachter.Checked
			_BirdBase.IsInsertAbgeschriebenOnRingserie = chkUseAbgeschriebenRingserie.Checked
		End Sub

		''' <summary>
		''' Wird vor dem Anzeigen des Dialogs aufgerufen.
		''' </summary>
		''' <param name="Cancel">Aktion abbrechen.</param>
		''' <param name="DialogType">Art des Dialogs.</param>
		''' <param name="Title">Titel der Dialogbox.</param>
		''' <param name="FileFilter">Filter für die Datei-Erweiterungen.</param>
		''' <param name="FilterIndex">Standardfilter.</param>
		''' <param name="sFileName">Der Vorgabe-Dateiname.</param>
		''' <param name="OverwritePromt">Vor dem Überschreiben auffordern.</param>
		Private Sub txtPfadBriefe_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadBriefe.FileDialog
			' The dialog is allowed to open, starting from the folder currently entered.
			' FileFilter and FilterIndex are left as passed in because a folder is chosen.
			Cancel = False

			sFileName = txtPfadBriefe.Value
			DialogType = Eingabe.eDialogType.FolderBrowserDialog
			Title = "Verzeichnis wählen..."
		End Sub

		''' <summary>
		''' Wird vor dem Anzeigen des Dialogs aufgerufen.
		''' </summary>
		''' <param name="Cancel">Aktion abbrechen.</param>
		''' <param name="DialogType">Art des Dialogs.</param>
		''' <param name="Title">Titel der Dialogbox.</param>
		''' <param name="FileFilter">Filter für die Datei-Erweiterungen.</param>
		''' <param name="FilterIndex">Standardfilter.</param>
		''' <param name="sFileName">Der Vorgabe-Dateiname.</param>
		''' <param name="OverwritePromt">Vor dem Überschreiben auffordern.</param>
		Private Sub txtPfadImporte_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadImporte.FileDialog
			Cancel = False

			sFileName = txtPfadImporte.Value
			DialogType = Eingabe.eDialogType.FolderBrowserDialog
			Title = "Verzeichnis wählen..."
		End Sub

		''' <summary>
		''' Wird vor dem Anzeigen des Dialogs aufgerufen.
		''' </summary>
		''' <param name="Cancel">Aktion abbrechen.</param>
		''' <param name="DialogType">Art des Dialogs.</param>
		''' <param name="Title">Titel der Dialogbox.</param>
		''' <param name="FileFilter">Filter für die Datei-Erweiterungen.</param>
		''' <param name="FilterIndex">Standardfilter.</param>
		''' <param name="sFileName">Der Vorgabe-Dateiname.</param>
		''' <param name="OverwritePromt">Vor dem Überschreiben auffordern.</param>
		Private Sub txtPfadEditor_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtPfadEditor.FileDialog
			Cancel = False

			sFileName = txtPfadEditor.Value
			DialogType = Eingabe.eDialogType.OpenFileDialog
			' Only executables can be chosen; FilterIndex selects this single filter entry.
			FileFilter = "Ausführbare Dateien / Programme (*.exe)|*.exe"
			FilterIndex = 1
			Title = "Text-Editor wählen..."
		End Sub

#End Region

	End Class

End Namespace
