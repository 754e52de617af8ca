' An options page that shows and edits display settings held in a clsViewSettings object. The
' constructor fills the selection lists with fixed numeric keys. LoadData then copies the settings
' into the checkboxes and combos once. The change handlers write the control values back into that
' same object and mark the page as changed, and Store persists the settings and applies the visual
' theme. The Laedt flag is raised while controls are filled by code, so the handlers ignore the
' events this causes.
Imports System.ComponentModel

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls.DevEx

Namespace DevEx
Public Class ctlAnsicht
	Inherits ctlOptionsseite

#Region "Eigenschaften - Daten"

	''' <summary>
	''' Created on the first successful LoadData and reused afterwards; every handler and Store
	''' return early while it is Nothing, so control events before loading change nothing.
	''' </summary>
	Private _ViewSettings As clsViewSettings = Nothing
	''' <summary>
	''' Set after a load so that later LoadData calls keep unsaved edits in the controls instead of
	''' overwriting them from the settings.
	''' </summary>
	Private _Gelesen As Boolean = False

#End Region

	Public Event ChangeArtSettings()

#Region "Eigenschaften - Lokal"

	Public Overrides ReadOnly Property Titel As String
		Get
			Return "Ansicht"
		End Get
	End Property

	Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
		Get
			Return NORNERIO.Standard.RessourcenFiles.eIcons32.View
		End Get
	End Property

	Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
		Get
			Return clsEnums.eHelpContext.Optionen_Ansicht
		End Get
	End Property

#End Region

#Region "Konstruktor"

	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		FuelleAuswahllisten()
	End Sub

	''' <summary>
	''' Chains to the parameterless constructor first, so the selection lists are filled before
	''' Application is assigned.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		Me.New()
		Me.Application = Application
	End Sub

	''' <summary>
	''' Laedt is held True while the lists are cleared and filled, so value-changed events from this
	''' filling do not reach AuswahlGeaendert. Each key is the integer form of the matching setting,
	''' because LoadData selects an item by the setting's integer as a string. For example, notation
	''' 2 selects "Grad, Dezimalminute".
	''' </summary>
	Private Sub FuelleAuswahllisten()
		Laedt = True

		With cboListItemSize
			.Clear()
			.AddItem(1, "Klein")
			.AddItem(2, "Mittel")
			.AddItem(3, "Groß")
		End With

		With cboListItemFont
			.Clear()
			.AddItem(1, "Microsoft Sans Serif")
			.AddItem(2, "Segoe UI")
			.AddItem(3, "Calibri")
		End With

		With cboListFrozenColumns
			.Clear()
			.AddItem(0, "keine")
			.AddItem(1, "1 Listenspalte")
			.AddItem(2, "2 Listenspalten")
			.AddItem(3, "3 Listenspalten")
			.AddItem(4, "4 Listenspalten")
			.AddItem(5, "5 Listenspalten")
		End With

		With cboNotation
			.Clear()
			.AddItem(0, "Dezimal")
			.AddItem(1, "Dezimalgrad")
			.AddItem(2, "Grad, Dezimalminute")
			.AddItem(3, "Grad, Minute, Dezimalsekunde")
			.AddItem(4, "Grad, Minute, Sekunde")
		End With

		' The raster keys are not contiguous, and each must equal the eRasterType integer, since
		' both LoadData and AuswahlGeaendert convert by that number.
		With cboRaster
			.Clear()
			.AddItem(1, "ETRS-LAEA 1 km")
			.AddItem(2, "ETRS-LAEA 10 km")
			.AddItem(4, "TK 25")
			.AddItem(5, "Geographische Minutenfelder")
			.AddItem(6, "Geographische Minutenfelder (Nord/Süd)")
			.AddItem(8, "Mattfeld")
		End With

		With cboVisualTheme
			.Clear()
			' Theme keys are the positions 0 to Anzahl - 1 in clsErscheinungsbild.
			For intTheme As Integer = 0 To clsErscheinungsbild.Anzahl - 1
				.AddItem(intTheme, clsErscheinungsbild.Bezeichnung(intTheme))
			Next intTheme
		End With

		Laedt = False
	End Sub

#End Region

#Region "Methoden"

	Public Overrides Sub LoadData()
		If _Gelesen Then Return
		' Without an App nothing is read and _Gelesen stays False, so a later call after App is
		' set still loads.
		If App Is Nothing Then Return
		' An existing settings object is kept, but it is rebound to the current App.
		If _ViewSettings Is Nothing Then
			_ViewSettings = New clsViewSettings(App)
		Else
			_ViewSettings.Application = App
		End If

		' Without this flag, each assignment below would raise a handler that calls MerkeAenderung
		' and copies partly filled control states back into the settings.
		Laedt = True

		chkExcludeAddInData.Checked = _ViewSettings.IsExcludeAddInData

		chkPflichtfelderHervorheben.Checked = _ViewSettings.IsMarkRequiredControls
		chkAntwortzeit.Checked = _ViewSettings.IsShowServerResponseTime

		chkShowOrteUndGebieteIcon.Checked = _ViewSettings.IsShowOrteUndGebieteIcon

		chkShowRLStand.Checked = _ViewSettings.IsShowRLStand

		chkDisplayDisabledOrteTree.Checked = _ViewSettings.IsDisplayDisabledOrte_Tree
		chkDisplayDisabledOrteTreeList.Checked = _ViewSettings.IsDisplayDisabledOrte_TreeList

		chkShowHabitat.Checked = _ViewSettings.IsShowGebieteHabitat
		chkShowTimeLine.Checked = _ViewSettings.IsShowGebieteTimeLine
		chkShowGefaehrdungKonfliktMassnahme.Checked = _ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme
		chkShowFFHMonitoring.Checked = _ViewSettings.IsShowGebieteFFH
		chkShowRegionen.Checked = _ViewSettings.IsShowGebieteRegionen
		chkShowShapeData.Checked = _ViewSettings.IsShowGebieteShapeData

		chkShowGeoItemsAdministrative.Checked = _ViewSettings.IsShowGeographicItemsAdministrativ
		chkShowGeoItemsNaturraum.Checked = _ViewSettings.IsShowGeographicItemsNaturraum
		chkShowGeoItemsOther.Checked = _ViewSettings.IsShowGeographicItemsOther

		cboEPSG.EPSG = _ViewSettings.EPSG
		cboNotation.Value = CStr(CInt(_ViewSettings.Notation))
		cboRaster.Value = CStr(CInt(_ViewSettings.RasterType))
		cboListItemSize.Value = CStr(CInt(_ViewSettings.ListItemSize))
		cboListItemFont.Value = CStr(CInt(_ViewSettings.ListItemFont))
		' FrozenColumns is already an integer, so 0 selects "keine".
		cboListFrozenColumns.Value = CStr(_ViewSettings.FrozenColumns)

		' The stored theme passes through Normalisiere before it is used as the list key, the same
		' way AuswahlGeaendert treats it.
		cboVisualTheme.Value = CStr(clsErscheinungsbild.Normalisiere(_ViewSettings.VisualTheme))

		Laedt = False
		_Gelesen = True
	End Sub

	Public Overrides Sub Store()
		' Nothing is written if the page was never loaded or nothing changed since the last store.
		If _ViewSettings Is Nothing Then Return
		If HasChanged = False Then Return

		_ViewSettings.Store()
		' The theme is applied right after saving so the new look shows at once. VergissAenderung
		' then clears the change mark, so a repeated Store does nothing.
		clsErscheinungsbild.Anwenden(_ViewSettings.VisualTheme)

		VergissAenderung()
	End Sub

	''' <summary>
	''' Extends the base dictionary, keyed by control name, with space-separated search words.
	''' Dictionary.Add throws if the base already holds one of these keys.
	''' </summary>
	Protected Overrides Function Synonyme() As Dictionary(Of String, String)
		Dim dicSynonyme As Dictionary(Of String, String) = MyBase.Synonyme()

		dicSynonyme.Add(NameOf(cboVisualTheme), "Skin Design Farbschema Aussehen Erscheinungsbild Theme dunkel hell Thema")
		dicSynonyme.Add(NameOf(cboEPSG), "Koordinatensystem Projektion CRS Referenzsystem UTM Gauss Krueger WGS84 EPSG")
		dicSynonyme.Add(NameOf(cboNotation), "Grad Minute Sekunde dezimal Schreibweise Koordinaten")
		dicSynonyme.Add(NameOf(cboRaster), "TK25 Messtischblatt Minutenfeld LAEA Mattfeld Gitter")
		dicSynonyme.Add(NameOf(cboListItemSize), "Zeilenhoehe Schriftgroesse Liste kompakt")
		dicSynonyme.Add(NameOf(cboListItemFont), "Schriftart Font Liste Segoe Calibri")
		dicSynonyme.Add(NameOf(cboListFrozenColumns), "fixierte Spalten festhalten scrollen Liste")
		dicSynonyme.Add(NameOf(chkAntwortzeit), "Performance Geschwindigkeit Server Statusleiste")
		dicSynonyme.Add(NameOf(chkShowRLStand), "Rote Liste Gefaehrdung Jahr Stand Gefährdung")

		Return dicSynonyme
	End Function

#End Region

#Region "Ereignisbehandlungsroutinen"

	''' <summary>
	''' A single handler serves every checkbox. It copies the state of all of them, not just the
	''' sender, so the settings always mirror the whole page.
	''' </summary>
	Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkExcludeAddInData.CheckedChanged, chkPflichtfelderHervorheben.CheckedChanged, chkShowOrteUndGebieteIcon.CheckedChanged, chkShowRLStand.CheckedChanged, chkShowHabitat.CheckedChanged, chkShowTimeLine.CheckedChanged, chkShowGefaehrdungKonfliktMassnahme.CheckedChanged, chkShowFFHMonitoring.CheckedChanged, chkShowRegionen.CheckedChanged, chkShowShapeData.CheckedChanged, chkShowGeoItemsAdministrative.CheckedChanged, chkShowGeoItemsNaturraum.CheckedChanged, chkShowGeoItemsOther.CheckedChanged, chkAntwortzeit.CheckedChanged, chkDisplayDisabledOrteTree.CheckedChanged, chkDisplayDisabledOrteTreeList.CheckedChanged
		If Laedt Then Return
		If _ViewSettings Is Nothing Then Return
		Me.MerkeAenderung()

		_ViewSettings.IsExcludeAddInData = chkExcludeAddInData.Checked

		_ViewSettings.IsMarkRequiredControls = chkPflichtfelderHervorheben.Checked
		_ViewSettings.IsShowServerResponseTime = chkAntwortzeit.Checked
		_ViewSettings.IsDisplayDisabledOrte_Tree = chkDisplayDisabledOrteTree.Checked
		_ViewSettings.IsDisplayDisabledOrte_TreeList = chkDisplayDisabledOrteTreeList.Checked

		_ViewSettings.IsShowOrteUndGebieteIcon = chkShowOrteUndGebieteIcon.Checked
		_ViewSettings.IsShowRLStand = chkShowRLStand.Checked

		_ViewSettings.IsShowGebieteHabitat = chkShowHabitat.Checked
		_ViewSettings.IsShowGebieteTimeLine = chkShowTimeLine.Checked
		_ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = chkShowGefaehrdungKonfliktMassnahme.Checked
		_ViewSettings.IsShowGebieteFFH = chkShowFFHMonitoring.Checked
		_ViewSettings.IsShowGebieteRegionen = chkShowRegionen.Checked
		_ViewSettings.IsShowGebieteShapeData = chkShowShapeData.Checked

		_ViewSettings.IsShowGeographicItemsAdministrativ = chkShowGeoItemsAdministrative.Checked
		_ViewSettings.IsShowGeographicItemsNaturraum = chkShowGeoItemsNaturraum.Checked
		_ViewSettings.IsShowGeographicItemsOther = chkShowGeoItemsOther.Checked
	End Sub

	''' <summary>
	''' Like ControlChanged, this rewrites all six list settings on any change. Each value is parsed
	''' by Ganzzahl, falling back to the current setting; for example, an empty cboRaster value
	''' leaves RasterType unchanged.
	''' </summary>
	Private Sub AuswahlGeaendert(Sender As Object) Handles cboVisualTheme.ValueChanged, cboNotation.ValueChanged, cboRaster.ValueChanged, cboListItemFont.ValueChanged, cboListItemSize.ValueChanged, cboListFrozenColumns.ValueChanged
		If Laedt Then Return
		If _ViewSettings Is Nothing Then Return
		Me.MerkeAenderung()

		_ViewSettings.VisualTheme = clsErscheinungsbild.Normalisiere(Ganzzahl(cboVisualTheme.Value, _ViewSettings.VisualTheme))
		_ViewSettings.Notation = CType(Ganzzahl(cboNotation.Value, CInt(_ViewSettings.Notation)), NORNERIO.Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten)
		_ViewSettings.RasterType = CType(Ganzzahl(cboRaster.Value, CInt(_ViewSettings.RasterType)), NORNERIO.Standard.GIS.clsFunctions.eRasterType)
		_ViewSettings.ListItemSize = CType(Ganzzahl(cboListItemSize.Value, CInt(_ViewSettings.ListItemSize)), GridEx.eListItemSize)
		_ViewSettings.ListItemFont = CType(Ganzzahl(cboListItemFont.Value, CInt(_ViewSettings.ListItemFont)), GridEx.eListItemFont)
		_ViewSettings.FrozenColumns = Ganzzahl(cboListFrozenColumns.Value, _ViewSettings.FrozenColumns)
	End Sub

	''' <summary>
	''' The value is read from cboEPSG.EPSG rather than from NewEPSG, and it is guarded by the same
	''' Laedt and Nothing checks as the other handlers.
	''' </summary>
	Private Sub cboEPSG_EPSGChanged(sender As Object, ByVal NewEPSG As Integer) Handles cboEPSG.EPSGChanged
		If Laedt Then Return
		If _ViewSettings Is Nothing Then Return
		MerkeAenderung()

		_ViewSettings.EPSG = cboEPSG.EPSG
	End Sub

	''' <summary>
	''' Returns Vorgabe when Wert is Nothing or its text is rejected by Integer.TryParse. For
	''' example, "3" gives 3, while "" or "abc" gives Vorgabe.
	''' </summary>
	Private Shared Function Ganzzahl(ByVal Wert As Object, ByVal Vorgabe As Integer) As Integer
		If Wert Is Nothing Then
			Return Vorgabe
		Else
			Dim Zahl As Integer
			If Integer.TryParse(Wert.ToString, Zahl) Then Return Zahl

			Return Vorgabe
		End If
	End Function

#End Region

End Class
End Namespace
