Imports System.Text.Json
Imports System.Text.Json.Nodes

Namespace Components
Public NotInheritable Class clsJsonLeser

#Region "Konstruktor"

    Private Sub New()

    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Returns Nothing for blank text, invalid JSON, a scalar, or an array that does not hold
    ''' exactly one object.
    ''' </summary>
    Public Shared Function AlsWoerterbuch(JsonText As String) As Dictionary(Of String, String)
        Dim Knoten As JsonNode = Nothing
        Dim Objekt As JsonObject
        Dim Datenfelder As Dictionary(Of String, String)

        ' Leere Zeichenfolgen verweigern.
        If String.IsNullOrWhiteSpace(JsonText) Then
            Return Nothing
        End If

        JsonText = JsonText.Trim

        ' Zeilenumbrüche entfernen, denn ein JSON besteht aus nur einer Zeile.
        JsonText = JsonText.Replace(vbCrLf, "")

        ' Deserialisieren.
        Try
            ' Only JsonException is caught, and on failure Knoten stays Nothing. The literal null
            ' also parses to Nothing.
            Knoten = JsonNode.Parse(JsonText)
        Catch ex As JsonException
            ' Probieren geht über studieren. ;-)
        End Try

        ' Keinen Knoten konnten wir mit dieser Zeichenfolge befüllen. (z. B. kann es ein leerer JSON sein)
        If Knoten Is Nothing Then
            Return Nothing
        End If

        Objekt = TryCast(Knoten, JsonObject)
        If Objekt Is Nothing Then
            Dim Array As JsonArray

            ' Wenn es ein Array ist, musss die Anzahl genau eins sein und das Erste Objekt wirds.
            Array = TryCast(Knoten, JsonArray)
            If Array Is Nothing Then
                Return Nothing
            End If
            ' Both [] and [{...},{...}] are rejected.
            If Array.Count <> 1 Then
                Return Nothing
            End If
            Objekt = TryCast(Array(0), JsonObject)
            If Objekt Is Nothing Then
                Return Nothing
            End If
        End If

        ' Dictionary befüllen.
        Datenfelder = New Dictionary(Of String, String)
        For Each KeyVal As KeyValuePair(Of String, JsonNode) In Objekt
            ' A JSON null value is stored as Nothing under its key.
            Datenfelder(KeyVal.Key) = AlsText(KeyVal.Value)
        Next

        Return Datenfelder

    End Function

    ''' <summary>
    ''' Objects, arrays and booleans are written with clsJsonSchreibweise.Kompakt, so true becomes
    ''' "true". Strings come back without quotes.
    ''' </summary>
    Private Shared Function AlsText(Knoten As JsonNode) As String
        Dim Text As String

        If Knoten Is Nothing Then
            Return Nothing

        ElseIf Knoten.GetValueKind = JsonValueKind.Object OrElse
               Knoten.GetValueKind = JsonValueKind.Array OrElse
               Knoten.GetValueKind = JsonValueKind.True OrElse
               Knoten.GetValueKind = JsonValueKind.False Then
            Return Knoten.ToJsonString(clsJsonSchreibweise.Kompakt)

        End If

        Try
            Text = Knoten.GetValue(Of String)

        Catch ex As Exception
            ' Numbers end up here because GetValue(Of String) throws for them. ToString then
            ' yields their JSON text, e.g. 12.5.
            Text = Knoten.ToString

        End Try

        Return Text

    End Function

#End Region

End Class
End Namespace
