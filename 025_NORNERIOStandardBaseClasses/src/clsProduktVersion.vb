Imports System.Reflection

Public NotInheritable Class clsProduktVersion
	' clsProduktVersion liefert die Produktversion eines Zusammenbaus. Als Quelle
	' gilt die Dateiversion, die zur Buildzeit in den Zusammenbau eingebettet
	' wird; fehlt sie, gilt die technische Versionsnummer.

	Private Sub New()
	End Sub

	Public Shared Function Aktuell() As Version
		' Produktversion des laufenden Programms.
		Dim oAssembly As Assembly = Assembly.GetEntryAssembly()
		' GetEntryAssembly returns Nothing when called from unmanaged code, so the version of this
		' library is read instead.
		If oAssembly Is Nothing Then oAssembly = Assembly.GetExecutingAssembly()

		Return Von(oAssembly)
	End Function

	Public Shared Function Von(ByVal oAssembly As Assembly) As Version
		' Produktversion aus der Versionsinformation des Zusammenbaus und -falls
		' die nicht vorliegt- aus der technischen Versionsnummer ermitteln.
		If oAssembly Is Nothing Then Throw New ArgumentNullException(NameOf(oAssembly))

		Dim oVersion As Version = Nothing
		Dim Info As AssemblyFileVersionAttribute = CType(Attribute.GetCustomAttribute(oAssembly, GetType(AssemblyFileVersionAttribute)), AssemblyFileVersionAttribute)

		' A file version that Version.TryParse rejects, such as "1.2-beta", falls back to the
		' assembly version just like a missing one. A two-part "2.5" ends up as 2.5.0.0.
		If Info Is Nothing OrElse Not Version.TryParse(Info.Version, oVersion) Then
			' Ohne Versionsinformation: technische Versionsnummer
			oVersion = oAssembly.GetName().Version
		End If

		' Nicht belegte Komponenten (-1) werden als 0 uebernommen.
		Return New Version(oVersion.Major, oVersion.Minor, System.Math.Max(oVersion.Build, 0), System.Math.Max(oVersion.Revision, 0))
	End Function

End Class
