Imports System.Collections.ObjectModel
Imports System.Xml.Serialization

''' <summary>
''' After construction the contract does not change. Each instance builds its serializers once, so
''' create a contract once and share it rather than building one per call.
''' </summary>
Public Class clsSoapVertrag
	' clsSoapVertrag beschreibt den technischen Vertrag eines SOAP-Dienstes,
	' also die Adresse, den Namensraum und die Menge der Operationen, aus
	' denen die Serialisierer des Vertrags erzeugt werden.

	Public ReadOnly Property Adresse As String
	Public ReadOnly Property Namensraum As String
	Public ReadOnly Property Operationen As ReadOnlyCollection(Of clsSoapOperation)

	''' <summary>
	''' Names are compared ordinally, so "Suche" and "suche" are two different operations.
	''' </summary>
	Private ReadOnly _OperationenNachName As New Dictionary(Of String, clsSoapOperation)(StringComparer.Ordinal)
	Private ReadOnly _Sperre As New Object
	Private _Serialisierer As Dictionary(Of String, clsSoapSerialisiererPaar)

	Public Sub New(ByVal Adresse As String, ByVal Namensraum As String, ByVal ParamArray Operationen As clsSoapOperation())
		If String.IsNullOrWhiteSpace(Adresse) Then
			Throw New ArgumentException("Die Adresse des Dienstes fehlt.", NameOf(Adresse))
		End If

		If String.IsNullOrWhiteSpace(Namensraum) Then
			Throw New ArgumentException("Der Namensraum des Dienstes fehlt.", NameOf(Namensraum))
		End If

		If Operationen Is Nothing OrElse Operationen.Length = 0 Then
			Throw New ArgumentException("Der Vertrag nennt keine Operation.", NameOf(Operationen))
		End If

		Me._Adresse = Adresse.Trim()
		Me._Namensraum = Namensraum.Trim()

		For Each Operation As clsSoapOperation In Operationen
			If Operation Is Nothing Then
				Throw New ArgumentException("Eine Operation des Vertrags ist Nothing.", NameOf(Operationen))
			End If

			' Names must be unique because both the serializer table and the mapping keys are
			' keyed by operation name.
			If Me._OperationenNachName.ContainsKey(Operation.Name) Then
				Throw New ArgumentException(
					"Die Operation " & Operation.Name & " ist im Vertrag doppelt deklariert.",
					NameOf(Operationen))
			End If

			Me._OperationenNachName.Add(Operation.Name, Operation)
		Next

		' The contract keeps its own copy of the caller's array. The order is kept, and
		' ErzeugeSerialisierer relies on it to pair serializers by index.
		Me._Operationen = New ReadOnlyCollection(Of clsSoapOperation)(New List(Of clsSoapOperation)(Operationen))
	End Sub

	''' <summary>
	''' Throws for an unknown name or for Nothing. Call HatOperation first to test without an
	''' exception.
	''' </summary>
	Public Function Operation(ByVal Name As String) As clsSoapOperation
		Dim Treffer As clsSoapOperation = Nothing

		If Name IsNot Nothing AndAlso Me._OperationenNachName.TryGetValue(Name, Treffer) Then
			Return Treffer
		End If

		Throw New ArgumentException(
			"Der Vertrag für " & Me.Adresse & " kennt keine Operation " & If(Name, "(Nothing)") & ".",
			NameOf(Name))
	End Function

	Public Function HatOperation(ByVal Name As String) As Boolean
		Return Name IsNot Nothing AndAlso Me._OperationenNachName.ContainsKey(Name)
	End Function

	Public Function SoapAction(ByVal Operation As clsSoapOperation) As String
		If Operation Is Nothing Then
			Throw New ArgumentNullException(NameOf(Operation))
		End If

		' For example, namespace "urn:lager" and operation "Suche" give "urn:lager/Suche".
		Return Me.Namensraum & "/" & Operation.Name
	End Function

	Friend Function Serialisierer(ByVal Operation As clsSoapOperation) As clsSoapSerialisiererPaar
		' Die Serialisierer werden beim ersten Aufruf erzeugt und danach dauerhaft
		' wiederverwendet: Wiederholtes Erzeugen wuerde die dynamisch gebauten
		' Serialisierer-Zusammenbauten unbegrenzt anhaeufen.
		If Operation Is Nothing Then
			Throw New ArgumentNullException(NameOf(Operation))
		End If

		' The lock also covers creation, so parallel first calls build the serializer assembly
		' only once.
		SyncLock Me._Sperre
			If Me._Serialisierer Is Nothing Then
				Me._Serialisierer = Me.ErzeugeSerialisierer()
			End If

			' Lookup is by name only. An operation that is not in this contract throws
			' KeyNotFoundException, and a different object with a known name gets this contract's
			' serializers.
			Return Me._Serialisierer(Operation.Name)
		End SyncLock
	End Function

	Private Function ErzeugeSerialisierer() As Dictionary(Of String, clsSoapSerialisiererPaar)
		' Alle Serialisierer des Vertrags mit einem einzigen Aufruf an
		' XmlSerializer erzeugen: XmlSerializer.FromMappings legt die Typen aller
		' Zuordnungen gemeinsam in einem Zusammenbau ab.
		Dim Bildner As New XmlReflectionImporter(Me.Namensraum)
		Dim Mappings As New List(Of XmlMapping)
		Dim Ergebnis As New Dictionary(Of String, clsSoapSerialisiererPaar)(StringComparer.Ordinal)

		For Each Operation As clsSoapOperation In Me.Operationen
			' With the wrapper flag True, the parameters are wrapped in an element named after the
			' operation, in the contract's namespace.
			Dim Anfrage As XmlMembersMapping = Bildner.ImportMembersMapping(Operation.Name, Me.Namensraum, Operation.AnfrageMember(), True)
			' Each mapping gets a distinct key built from namespace, operation and role, so
			' request and response of every operation stay apart.
			Anfrage.SetKey(Me.Namensraum & ":" & Operation.Name & ":Anfrage")

			' The response element is the operation name plus "Response", e.g. "SucheResponse".
			Dim Antwort As XmlMembersMapping = Bildner.ImportMembersMapping(Operation.AntwortName, Me.Namensraum, Operation.AntwortMember(), True)
			Antwort.SetKey(Me.Namensraum & ":" & Operation.Name & ":Antwort")

			Mappings.Add(Anfrage)
			Mappings.Add(Antwort)
		Next

		' FromMappings returns the serializers in mapping order: the request at 2*i and the
		' response at 2*i+1. The third operation (index 2) uses entries 4 and 5.
		Dim Serialisierer As XmlSerializer() = XmlSerializer.FromMappings(Mappings.ToArray())

		For Index As Integer = 0 To Me.Operationen.Count - 1
			Ergebnis.Add(Me.Operationen(Index).Name, New clsSoapSerialisiererPaar(Serialisierer(2 * Index), Serialisierer((2 * Index) + 1)))
		Next

		Return Ergebnis
	End Function

End Class


''' <summary>
''' The operation name is trimmed, and parameter names are trimmed in clsSoapParameter, so lookups
''' must use the trimmed form.
''' </summary>
Public Class clsSoapOperation
	' clsSoapOperation beschreibt eine einzelne Operation eines SOAP-Dienstes
	' als Vertragsdaten: Name, Ergebnistyp und Parameter. Antwortelement und
	' Ergebnisglied werden aus dem Operationsnamen abgeleitet.

	Public ReadOnly Property Name As String
	Public ReadOnly Property ErgebnisTyp As Type
	Public ReadOnly Property Parameter As ReadOnlyCollection(Of clsSoapParameter)

	Public Sub New(ByVal Name As String, ByVal ErgebnisTyp As Type, ByVal ParamArray Parameter As clsSoapParameter())
		If String.IsNullOrWhiteSpace(Name) Then
			Throw New ArgumentException("Der Name der Operation fehlt.", NameOf(Name))
		End If

		' Passing Nothing explicitly for the ParamArray is treated as no parameters.
		If Parameter Is Nothing Then Parameter = New clsSoapParameter() {}

		' Parameternamen muessen innerhalb der Operation eindeutig sein.
		Dim Namen As New HashSet(Of String)(StringComparer.Ordinal)

		For Each Par As clsSoapParameter In Parameter
			If Par Is Nothing Then
				Throw New ArgumentException(
					"Ein Parameter der Operation " & Name & " ist Nothing.",
					NameOf(Parameter))
			End If

			' The check is ordinal, so "Id" and "id" may appear together in one operation.
			If Not Namen.Add(Par.Name) Then
				Throw New ArgumentException(
					"Der Parameter " & Par.Name & " der Operation " & Name & " ist doppelt deklariert.",
					NameOf(Parameter))
			End If
		Next

		Me._Name = Name.Trim()
		' ErgebnisTyp may be Nothing. The operation then has no result, and its response element
		' has no members.
		Me._ErgebnisTyp = ErgebnisTyp
		Me._Parameter = New ReadOnlyCollection(Of clsSoapParameter)(New List(Of clsSoapParameter)(Parameter))
	End Sub

	Public ReadOnly Property HatErgebnis As Boolean
		Get
			Return Me.ErgebnisTyp IsNot Nothing
		End Get
	End Property

	Public ReadOnly Property AntwortName As String
		' Antwortelement und Ergebnisglied als Zeichenfolge: In der Standardform
		' des Vertrags werden beide aus dem Operationsnamen abgeleitet.
		Get
			Return Me.Name & "Response"
		End Get
	End Property

	Public ReadOnly Property ErgebnisName As String
		Get
			Return Me.Name & "Result"
		End Get
	End Property

	Friend Sub PruefeWerte(ByVal Werte As Object())
		If Werte Is Nothing Then Werte = New Object() {}

		' Nothing counts as zero values, so an operation without parameters accepts Nothing.
		If Werte.Length <> Me.Parameter.Count Then
			Throw New ArgumentException(
				"Die Operation " & Me.Name & " erwartet " & Me.Parameter.Count & " Parameter, übergeben wurden " & Werte.Length & ".",
				NameOf(Werte))
		End If

		' Typregeln, die der XmlSerializer nicht ausdrueckt, vor der Anfrage
		' pruefen: Werttypen duerfen nicht Nothing sein, jeder Wert muss zum
		' deklarierten Typ passen.
		For Index As Integer = 0 To Me.Parameter.Count - 1
			' IsInstanceOfType accepts derived types but does not widen. A boxed Integer passed
			' for a Long parameter is rejected. Nullable(Of T) is a value type, so Nothing is
			' rejected for it as well.
			Dim Par As clsSoapParameter = Me.Parameter(Index)

			If Werte(Index) Is Nothing Then
				If Par.Typ.IsValueType Then
					Throw New ArgumentException(
						"Der Parameter " & Par.Name & " der Operation " & Me.Name & " ist ein Werttyp und darf nicht Nothing sein.",
						NameOf(Werte))
				End If
			ElseIf Not Par.Typ.IsInstanceOfType(Werte(Index)) Then
				Throw New ArgumentException(
					"Der Parameter " & Par.Name & " der Operation " & Me.Name & " ist als " & Par.Typ.Name & " deklariert, übergeben wurde " & Werte(Index).GetType().Name & ".",
					NameOf(Werte))
			End If
		Next
	End Sub

	Friend Function AnfrageMember() As XmlReflectionMember()
		' With zero parameters, the bound -1 yields an empty array.
		Dim Member(Me.Parameter.Count - 1) As XmlReflectionMember

		For Index As Integer = 0 To Me.Parameter.Count - 1
			Member(Index) = clsSoapParameter.ErzeugeMember(Me.Parameter(Index).Name, Me.Parameter(Index).Typ, False)
		Next

		Return Member
	End Function

	Friend Function AntwortMember() As XmlReflectionMember()
		' Kein Ergebnisglied bei einer Operation ohne Ergebnis
		If Not Me.HatErgebnis Then Return New XmlReflectionMember() {}

		' The single member is marked as the return value and named operation name plus "Result",
		' e.g. "SucheResult".
		Return New XmlReflectionMember() {clsSoapParameter.ErzeugeMember(Me.ErgebnisName, Me.ErgebnisTyp, True)}
	End Function

End Class


Public Class clsSoapParameter
	' clsSoapParameter beschreibt einen Parameter einer Operation als Vertragsdaten:
	' Name und Typ.

	Public ReadOnly Property Name As String
	Public ReadOnly Property Typ As Type

	Public Sub New(ByVal Name As String, ByVal Typ As Type)
		If String.IsNullOrWhiteSpace(Name) Then
			Throw New ArgumentException("Der Name des Parameters fehlt.", NameOf(Name))
		End If

		If Typ Is Nothing Then
			Throw New ArgumentNullException(NameOf(Typ))
		End If

		Me._Name = Name.Trim()
		Me._Typ = Typ
	End Sub

	Friend Shared Function ErzeugeMember(
		ByVal Name As String,
		ByVal Typ As Type,
		ByVal IstErgebnis As Boolean) As XmlReflectionMember

		Dim Member As New XmlReflectionMember() With {
			.MemberName = Name,
			.MemberType = Typ,
			.IsReturnValue = IstErgebnis,
			.XmlAttributes = New XmlAttributes()
		}

		' Byte-Folgen werden schemakonform mit dem Typ base64Binary angegeben.
		If Typ Is GetType(Byte()) Then
			' Only the exact type Byte() gets this attribute; other arrays keep the default
			' mapping.
			Member.XmlAttributes.XmlElements.Add(New XmlElementAttribute() With {
				.DataType = "base64Binary"
			})
		End If

		Return Member
	End Function

End Class


Friend Class clsSoapSerialisiererPaar
	' clsSoapSerialisiererPaar haelt den Serialisierer der Anfrage und den der
	' Antwort einer SOAP-Operation. Die XmlSerializer-Instanzen sind zustandslos
	' und damit langlebig wiederverwendbar.

	Public ReadOnly Property Anfrage As XmlSerializer
	Public ReadOnly Property Antwort As XmlSerializer

	Public Sub New(ByVal Anfrage As XmlSerializer, ByVal Antwort As XmlSerializer)
		Me._Anfrage = Anfrage
		Me._Antwort = Antwort
	End Sub
End Class
