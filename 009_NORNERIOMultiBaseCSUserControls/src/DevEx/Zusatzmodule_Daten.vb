' Shows the details of one location record in text fields and labels some of them by add-in type.
' Setting Application stores the application, drops any current Ort and relabels the fields.
' GUID_Ort then builds or retargets Ort using that application, so Application must be set first.
' The fields are only filled when RefreshData is called.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class Zusatzmodule_Daten
	Inherits ctlBase


#Region "Properties"
	Private _App As clsApplication = Nothing
	Private _AddInType As clsEnums.eAddInType = Nothing

	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			' A Nothing value is ignored, and the previous application stays in place.
			If value Is Nothing Then Return
			_App = value
			' Ort is dropped here, so the next GUID_Ort assignment builds a new clsOrt with this
			' application.
			Ort = Nothing
			RefreshDesign()
		End Set
	End Property

	Public Property AddInType() As clsEnums.eAddInType
		Get
			Return _AddInType
		End Get
		Set(value As clsEnums.eAddInType)
			' Assigning the same type again skips the relabelling.
			If _AddInType = value Then Return
			_AddInType = value
			RefreshDesign()
		End Set
	End Property

	Public Property Ort() As clsOrt = Nothing

	Public Property GUID_Ort() As String
		Get
			If Ort Is Nothing Then Return ""
			Return Ort.GUID_Ort
		End Get
		Set(value As String)
			' Without an application no clsOrt can be built, so the GUID is ignored.
			If _App Is Nothing Then Return
			If Ort Is Nothing Then
				Ort = New clsOrt(_App, value, False)
			Else
				' The GUID is only written when GUID_Equal reports a difference.
				If Not Standard.Components.clsGlobalFunctions.GUID_Equal(Ort.GUID_Ort, value) Then
					Ort.GUID_Ort = value
				End If
			End If
		End Set
	End Property

#End Region

#Region "Clear"
	Private Sub ClearForm()
		txtBemerkung.Value = ""
		txtGewaesser.Value = ""
		txtGewaessertyp.Value = ""
		txtLandschaftstyp.Value = ""
		txtNummer.Value = ""
		txtOrtsbezeichnung.Value = ""
		txtNaturraum.Value = ""
		txtEinzugsgebiet.Value = ""
	End Sub

#End Region

#Region "Refresh"
	Public Sub RefreshData()
		ClearForm()
		' With no Ort the fields stay empty after ClearForm.
		If Ort Is Nothing Then Return
		SuspendLayout()

		txtOrtsbezeichnung.Value = Ort.Ortsbezeichnung
		txtGewaesser.Value = Ort.Gewaesser
		' The numeric IDs are turned into strings as lookup keys, and the German texts are shown.
		txtGewaessertyp.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Gewaessertyp, CType(Ort.ID_Gewaessertyp, String), clsEnums.eSprache.German)
		txtLandschaftstyp.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Landschaftstyp, CType(Ort.ID_Landschaftstyp, String), clsEnums.eSprache.German)
		txtBemerkung.Value = Ort.Bemerkung
		txtNummer.Value = Ort.Nummer
		txtNaturraum.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Naturraum, CType(Ort.ID_Naturraum, String), clsEnums.eSprache.German)
		txtEinzugsgebiet.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einzugsgebiet, CType(Ort.ID_Einzugsgebiet, String), clsEnums.eSprache.German)

		ResumeLayout()
	End Sub

	Private Sub RefreshDesign()
		itemNummer.Text = "Nummer"
		itemOrtsbezeichnung.Text = "Fundort"
		' Biber and Fledermaus replace the default labels, and any other type keeps them.
		Select Case AddInType
			Case clsEnums.eAddInType.Biber
				itemNummer.Text = "Reviernummer"
				itemOrtsbezeichnung.Text = "Biberrevier"
			Case clsEnums.eAddInType.Fledermaus
				itemNummer.Text = "Quartiernummer"
				itemOrtsbezeichnung.Text = "Quartiername"
		End Select
		' Accessible names follow whichever labels were chosen.
		txtNummer.AccessibleName = itemNummer.Text
		txtOrtsbezeichnung.AccessibleName = itemOrtsbezeichnung.Text

	End Sub

#End Region

#Region "Constructor"

	Public Sub New()

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

	End Sub
#End Region
End Class
End Namespace
