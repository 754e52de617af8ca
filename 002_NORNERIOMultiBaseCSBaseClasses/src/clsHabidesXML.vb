''' <summary>
''' Derogation classes for HabidesXML
''' </summary>
Public Class clsHabidesDerogation
	''' <summary>
	''' Each new derogation starts with this fixed directive identifier, so callers only set it when
	''' a different directive applies.
	''' </summary>
	Public DerogationDirective As String = "http://rod.eionet.europa.eu/obligations/268"
	Public DerogationUserIdentity As String = ""
	Public DerogationReference As String = ""
	Public DerogationUserRef As String = ""
	Public LicensingAuthority As String = ""
	''' <summary>
	''' Nothing means no validity date has been given; a Date? field never falls back to a default
	''' date on its own.
	''' </summary>
	Public LicensingValidFrom As Date? = Nothing
	Public LicensingValidTo As Date? = Nothing
	Public NumberOfLicenses As Integer = 0
	''' <summary>
	''' AddID_Art keeps this list free of zero, of IDs that Func rejects and of duplicates. Items
	''' added directly to the public list skip those checks.
	''' </summary>
	Public SpeciesIDArt As New List(Of Integer)
	Public BioRegions As New List(Of String)
	Public Regions As New List(Of String)
	Public AlternativesAssessed As String = ""
	Public Activities As New List(Of Integer)
	Public Methods As New List(Of String)
	Public Reasons As New List(Of Integer)
	Public StrictlySpervisedConditions As String = ""
	Public SelectiveBasis As String = ""
	Public DerogationJustification As String = ""
	''' <summary>
	''' Licensed and ActuallyTaken each get their own instance per derogation, so counts set on one
	''' never show up in the other.
	''' </summary>
	Public Licensed As New clsHabidesDerogationEntity()
	Public ActuallyTaken As New clsHabidesDerogationEntity()
	Public PopulationSize As New clsHabidesPopulationSize()
	Public ImpactOnPopulation As String = ""
	Public SupervisoryMeasure As String = ""
	Public Sensitive As Boolean = False
	Public Comments As String = ""
	Public location As String = ""
	Public LicensedJustification As String = ""

	Private _Func As clsFunctions
	''' <summary>
	''' The clsFunctions helper is created on first use and then reused, so a derogation that never
	''' calls AddID_Art never builds one.
	''' </summary>
	Private ReadOnly Property Func As clsFunctions
		Get
			If _Func Is Nothing Then
				_Func = New clsFunctions()
			End If
			Return _Func
		End Get
	End Property

	''' <summary>
	''' Returns False without adding for 0 or for IDs that Func.IsNichtKartiert or
	''' Func.IsNegativNachweis flag. Returns True both when the ID is added and when it is already
	''' present. Adding 5 twice gives True twice and one 5 in the list.
	''' </summary>
	Public Function AddID_Art(ByVal ID_Art As Integer) As Boolean
		If ID_Art = 0 Then Return False
		If Func.IsNichtKartiert(ID_Art) Then Return False
		If Func.IsNegativNachweis(ID_Art) Then Return False
		If Not SpeciesIDArt.Contains(ID_Art) Then
			SpeciesIDArt.Add(ID_Art)
		End If
		Return True
	End Function
End Class

Public Class clsHabidesDerogationEntity
	Public Individuals As Integer = 0
	Public Eggs As Integer = 0
	Public Breeding As Integer = 0
	Public Resting As Integer = 0
	Public Nests As Integer = 0
	Public OtherType As String = ""
	Public OtherNumber As Integer = 0
End Class

Public Class clsHabidesPopulationSize
	Public Individuals As Integer = 0
	Public BreedingPairs As Integer = 0
	Public OtherType As String = ""
	Public OtherNumber As Integer = 0
End Class

Public Class clsHabidesXML
	Public Country As String = "DE"

	Public Derogations As New List(Of clsHabidesDerogation)

	''' <summary>
	''' The returned object is the one held in Derogations, so the caller fills in the entry that
	''' will be kept.
	''' </summary>
	Public Function AddDerogation() As clsHabidesDerogation
		Dim objDerogation As New clsHabidesDerogation()
		Derogations.Add(objDerogation)
		Return objDerogation
	End Function

	''' <summary>
	''' Reading this on an empty list creates and stores a first derogation, so Count becomes 1.
	''' Setting it replaces index 0 or appends when empty. A Nothing value is stored as is, and the
	''' getter then returns Nothing.
	''' </summary>
	Public Property DefaultDerogation As clsHabidesDerogation
		Get
			If Derogations.Count = 0 Then
				Dim objDerogation As New clsHabidesDerogation()
				Derogations.Add(objDerogation)
			End If
			Return Derogations(0)
		End Get
		Set(value As clsHabidesDerogation)
			If Derogations.Count > 0 Then
				Derogations(0) = value
			Else
				Derogations.Add(value)
			End If
		End Set
	End Property
End Class
