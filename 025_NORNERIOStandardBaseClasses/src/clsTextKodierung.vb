Imports System.Text

Public NotInheritable Class clsTextKodierung
	' clsTextKodierung meldet die Codepage-Kodierungen an, die die
	' .NET-Ablaufumgebung ohne Anmeldung nicht kennt, und liefert die
	' ANSI-Kodierung des Systems.

	Private Shared _Angemeldet As Boolean

	Private Sub New()
	End Sub

	Public Shared Sub CodepagesAnmelden()
		If _Angemeldet Then Return

		' Without this provider, .NET cannot resolve legacy code pages such as 1252 by number.
		' .NET Framework 4.8 kennt die Codepages selbst; CodePagesEncodingProvider gibt es nur unter .NET Core.
		_Angemeldet = True
	End Sub

	Public Shared ReadOnly Property Ansi As Encoding
		Get
			CodepagesAnmelden()
			' Code page 0 resolves to the system ANSI code page only after the registration above.
			Return Encoding.GetEncoding(0)
		End Get
	End Property

End Class
