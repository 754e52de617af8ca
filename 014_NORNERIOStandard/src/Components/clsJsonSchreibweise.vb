Option Strict On
Option Explicit On
Option Infer Off

Imports System.Text.Encodings.Web
Imports System.Text.Json

Namespace Components

    ''' <summary>
    ''' Bereithaltung von Formvorgaben beim Aufbauen oder Deuten von JSON.
    ''' </summary>
    Public NotInheritable Class clsJsonSchreibweise

#Region "Hilfsvariablen"
        ''' <summary>Eingerückt, schreibgeschützt.</summary>
        Private Shared ReadOnly _Eingerueckt As JsonSerializerOptions = Aufbauen(True)

        ''' <summary>Kompakt, schreibgeschützt.</summary>
        Private Shared ReadOnly _Kompakt As JsonSerializerOptions = Aufbauen(False)
#End Region

#Region "Konstruktor"
        ''' <summary>Kein Exemplarieren, eine Hilfsklasse.</summary>
        Private Sub New()
        End Sub
#End Region

#Region "Angebote"
        ''' <summary>Eingerückt und gut lesbar.</summary>
        Public Shared ReadOnly Property Eingerueckt As JsonSerializerOptions
            Get
                ' Always the same instance. Because it is read-only, any attempt to change a
                ' property throws InvalidOperationException.
                Return _Eingerueckt
            End Get
        End Property

        ''' <summary>Kompakt, für den Datenaustausch.</summary>
        Public Shared ReadOnly Property Kompakt As JsonSerializerOptions
            Get
                Return _Kompakt
            End Get
        End Property
#End Region

#Region "Aufbauen"
        ''' <summary>Legt die gewünschte Schreibweise an.</summary>
        ''' <param name="Eingerueckt">Das Ergebnis nach Zeilen aufgelöst und eingerückt, oder in einer langen Zeile?</param>
        ''' <returns>Die gewünschte Schreibweise.</returns>
        Private Shared Function Aufbauen(ByVal Eingerueckt As Boolean) As JsonSerializerOptions

            Dim oErgebnis As New JsonSerializerOptions()
            oErgebnis.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping
            oErgebnis.WriteIndented = Eingerueckt
            ' Indent character, indent size and line break only take effect when WriteIndented is
            ' set. Lines end with CRLF on every platform.
            oErgebnis.IndentCharacter = " "c
            oErgebnis.IndentSize = 2
            oErgebnis.NewLine = vbCrLf
            ' True fills in the default reflection resolver before locking. A locked instance
            ' without a resolver cannot serialize.
            oErgebnis.MakeReadOnly(True)                                            ' Ab hier schreibgeschützt
            Return oErgebnis

        End Function
#End Region

    End Class

End Namespace
