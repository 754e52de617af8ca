' Builds a postal address as multi-line text from separate name, institution, street, postal code,
' city and country fields. The Land setter drops German country names, and the Ort getter
' uppercases the city only when a country remains. GetAdressText first counts the address blocks
' that will appear, then uses that count to decide where the salutation goes.
Namespace Engine
''' <summary>Spiegelt die alte interne Klasse «Anschrift» aus VisualPDF.</summary>
Public NotInheritable Class PdfLegacyAdress

	Public Property Anrede() As String = ""
	Public Property Vorname() As String = ""
	Public Property Nachname() As String = ""
	Public Property Institution() As String = ""
	Public Property InstitutionZusatz() As String = ""
	Public Property Strasse() As String = ""
	Public Property PLZ() As String = ""

	Private _Ort As String = ""


	Public Property Ort() As String
		Get
			' Land is empty for German addresses, so only foreign cities come out in capitals.
			If Land <> "" Then
				Return _Ort.ToUpper()
			Else
				Return _Ort
			End If
		End Get
		Set(ByVal Value As String)
			_Ort = If(Value Is Nothing, "", Value)
		End Set
	End Property
	Private _Land As String = ""
	Public Property Land() As String
		Get
			Return _Land.ToUpper
		End Get
		Set(ByVal Value As String)
			Dim s As String = If(Value Is Nothing, "", Value)
			' Matching ignores case and surrounding spaces; the setter returns without clearing,
			' so any earlier country stays in place.
			If s.Trim.ToUpper = "GERMANY" Then Return
			If s.Trim.ToUpper = "DEUTSCHLAND" Then Return
			_Land = s
		End Set
	End Property

	Public ReadOnly Property AnschriftText() As String
		Get
			Return GetAdressText()
		End Get
	End Property

	''' <summary>Holt die Anschrift als Text zusammen.</summary>
	Private Function GetAdressText() As String

		Dim w As New Generic.List(Of String)
		Dim l As Integer = 0
		Dim s As New Text.StringBuilder

		'--------------------------------------------------------------------------------
		' Sinnvollste zeilenzahl ermitteln

		If Institution.Trim <> "" Then l += 1

		If InstitutionZusatz.Trim <> "" Then l += 1

		' Salutation, first name and surname count together as one block, because they usually
		' share a line.
		If Anrede.Trim <> "" OrElse Vorname.Trim <> "" OrElse Nachname.Trim <> "" Then l += 1

		If Strasse.Trim <> "" Then l += 1

		If PLZ.Trim <> "" OrElse Ort.Trim <> "" Then l += 1

		If Land.Trim <> "" Then l += 1

		'--------------------------------------------------------------------------------
		' Zusammenbauen

		If Institution.Trim <> "" Then
			w.Add(Institution.Trim)
		End If

		If InstitutionZusatz.Trim <> "" Then
			w.Add(InstitutionZusatz.Trim)
		End If

		'hier nur die Anrede, Vor und Nachname
		s.Clear()
		If Anrede.Trim <> "" Then
			' Below five blocks the salutation gets its own line. For example, name, street and
			' postal code with city give 3. Adding institution and its suffix gives 5, and the
			' salutation is then prefixed to the name line.
			If l < 5 Then
				w.Add(Anrede.Trim)
			Else
				s.Append(Anrede.Trim & " ")
			End If
		End If

		If Vorname.Trim <> "" Then
			s.Append(Vorname.Trim & " ")
		End If
		If Nachname.Trim <> "" Then
			s.Append(Nachname.Trim)
		End If
		If s.Length > 0 Then
			w.Add(s.ToString)
		End If

		If Strasse.Trim <> "" Then
			w.Add(Strasse.Trim)
		End If

		'PLZ und Ort zusammenziehen
		s.Clear()
		If PLZ.Trim <> "" Then
			s.Append(PLZ.Trim & " ")
		End If
		If Ort.Trim <> "" Then
			s.Append(Ort.Trim)
		End If
		If s.Length > 0 Then
			w.Add(s.ToString)
		End If

		If Land.Trim <> "" Then
			w.Add(Land.Trim)
		End If

		' With no fields filled, the empty list joins to an empty string.
		Return Join(w.ToArray, vbNewLine)

	End Function


End Class
End Namespace
