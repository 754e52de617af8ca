Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
Imports System.Text.Json
Imports System.Text.Json.Nodes

Namespace Components

    ''' <summary>
    ''' Wandelt eine DataTable in ein JSON-Feld aus Zeilenobjekten um und zurück. Je Zeile entsteht ein Objekt, je Spalte
    ''' eine Eigenschaft mit dem Spaltennamen als Schlüssel.<br></br>
    ''' Werte werden als JSON-Zahl, -Text, -Bool oder Null geschrieben, Datumswerte als ISO-Zeichenkette.<br></br>
    ''' Beim Einlesen bestimmt der erste Wert einer Eigenschaft den Spaltentyp. Null wird zu <see cref="DBNull.Value"/>.
    ''' </summary>    
    Public NotInheritable Class clsJsonTabelle

#Region "Datenfelder"
        ''' <summary>Als Zeitpunkt anzuerkennende ISO-Formate.</summary>
        Private Shared ReadOnly _Datumsmuster() As String = {"yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF",
            "yyyy-MM-ddTHH:mm:ssK", "yyyy-MM-ddTHH:mm:ss.FFFFFFFK"
        }
#End Region

#Region "Konstruktor"
        ''' <summary>Kein Exemplarieren, eine Hilfsklasse.</summary>
        Private Sub New()
        End Sub
#End Region

#Region "Erzeugung"
        ''' <summary>Baut das JSON aus einer <see cref="DataTable"/> auf.</summary>
        ''' <param name="Tabelle">Die Tabelle.</param>
        ''' <param name="Eingerueckt">Gewünschte Schreibweise.</param>
        ''' <returns>Der JSON-Text, "null" ohne Tabelle.</returns>
        Public Shared Function AlsText(ByVal Tabelle As DataTable, ByVal Eingerueckt As Boolean) As String

            Dim oFeld As New JsonArray()
            ' A missing table yields the JSON literal "null". A table without rows yields "[]".
            If (Tabelle Is Nothing) Then Return "null"

            ' Every column is written for every row, null cells included, so all row objects carry
            ' the same keys in column order.
            For Each oZeile As DataRow In Tabelle.Rows
                Dim oObjekt As New JsonObject()
                For Each oSpalte As DataColumn In Tabelle.Columns
                    If oZeile.IsNull(oSpalte) Then
                        ' Assigning Nothing keeps the key with a JSON null, which AusFeld reads
                        ' back as DBNull.Value.
                        oObjekt(oSpalte.ColumnName) = Nothing
                    Else
                        oObjekt(oSpalte.ColumnName) = AlsKnoten(oZeile(oSpalte))
                    End If
                Next
                oFeld.Add(oObjekt)
            Next

            If Eingerueckt Then Return oFeld.ToJsonString(clsJsonSchreibweise.Eingerueckt)
            Return oFeld.ToJsonString(clsJsonSchreibweise.Kompakt)

        End Function
#End Region

#Region "Hilfen"
        ''' <summary>Wandelt einen Zellwert in den passenden JSON-Baustein.</summary>
        ''' <param name="Wert">Der Zellwert.</param>
        ''' <returns>Der zum JSON-Baustein gewandelte Wert.</returns>
        Private Shared Function AlsKnoten(ByVal Wert As Object) As JsonNode

            ' Only the kind of value is written, not its .NET type. On reading, whole numbers come
            ' back as Int64 and other numbers as Double, whatever the original column type was.
            Select Case True
                Case TypeOf Wert Is String : Return JsonValue.Create(CStr(Wert))
                Case TypeOf Wert Is Boolean : Return JsonValue.Create(CBool(Wert))
                Case TypeOf Wert Is Byte : Return JsonValue.Create(CByte(Wert))
                Case TypeOf Wert Is Int16 : Return JsonValue.Create(CShort(Wert))
                Case TypeOf Wert Is Int32 : Return JsonValue.Create(CInt(Wert))
                Case TypeOf Wert Is Int64 : Return JsonValue.Create(CLng(Wert))
                Case TypeOf Wert Is Single : Return JsonValue.Create(CSng(Wert))
                Case TypeOf Wert Is Double : Return JsonValue.Create(CDbl(Wert))
                Case TypeOf Wert Is Decimal : Return JsonValue.Create(CDec(Wert))
                ' Written in ISO form, which _Datumsmuster accepts on reading, so the column comes
                ' back as DateTime. A Utc value carries "Z" and a Local one its offset.
                Case TypeOf Wert Is DateTime : Return JsonValue.Create(CDate(Wert))
                ' Guids, Base64 byte arrays and the invariant text of other types come back as
                ' String columns. They are not converted back.
                Case TypeOf Wert Is Guid : Return JsonValue.Create(CType(Wert, Guid))
                Case TypeOf Wert Is Byte() : Return JsonValue.Create(Convert.ToBase64String(CType(Wert, Byte())))
                Case Else : Return JsonValue.Create(Convert.ToString(Wert, CultureInfo.InvariantCulture))
            End Select

        End Function
#End Region

#Region "Einlesen"
        ''' <summary>Baut aus dem JSON-Text eine <see cref="DataTable"/> auf.</summary>
        ''' <param name="JsonText">Der JSON-Text.</param>
        ''' <returns>Die Tabelle</returns>
        Public Shared Function AusText(ByVal JsonText As String) As DataTable

            ' Parse throws JsonException for malformed text. The literal "null" parses to Nothing
            ' and is rejected below like any root that is not an array.
            Dim oFeld As JsonArray = TryCast(JsonNode.Parse(JsonText), JsonArray)
            If (oFeld Is Nothing) Then Throw New JsonException("Erwartet wurde ein JSON-Feld aus Zeilenobjekten.")
            Return AusFeld(oFeld)

        End Function

        ''' <summary>Baut aus dem JSON-Text eine Tabelle auf und verzeiht dabei Abweichungen.</summary>
        ''' <param name="JsonText">Der JSON-Text.</param>
        ''' <returns>Die Tabelle oder <b>Nothing</b>.</returns>
        ''' <remarks>Zuerst wird der Text regulär gelesen. Geht das schief und ist er nicht in eckige Klammern gefasst, wird er
        ''' in eckige Klammern eingerahmt und noch einmal versucht.</remarks>
        Public Shared Function AusTextNachsichtig(ByVal JsonText As String) As DataTable

            Dim oKnoten As JsonNode = Nothing

            ' Blank input returns Nothing instead of throwing.
            If String.IsNullOrWhiteSpace(JsonText) Then Return Nothing
            Dim oLesen As String = JsonText.Trim()

            ' Zeilenumbrüche entfernen
            oLesen = oLesen.Replace(vbNewLine, "")

            Try
                ' A parse failure is swallowed and leaves oKnoten Nothing. The literal "null" has
                ' the same result.
                oKnoten = JsonNode.Parse(oLesen)
            Catch ex As JsonException
            End Try

            If (oKnoten Is Nothing) Then

                ' Ist es kein Feld, als Folge von Objekten eingerahmt versuchen
                If (Not oLesen.StartsWith("[")) AndAlso (Not oLesen.EndsWith("]")) Then
                    Try
                        oKnoten = JsonNode.Parse("[" & oLesen & "]")
                    Catch ex As JsonException
                    End Try
                End If

                ' Text kann nicht gelesen werden
                If (oKnoten Is Nothing) Then Return Nothing

            End If

            If (TypeOf oKnoten Is JsonObject) Then
                ' A single object becomes a table with one row.
                Return AusFeld(New JsonArray(oKnoten.DeepClone()))
            ElseIf (TypeOf oKnoten Is JsonArray) Then
                ' Any failure while filling the table gives Nothing here. That includes an entry
                ' that is not an object and a value that does not fit its column.
                Try
                    Return AusFeld(CType(oKnoten, JsonArray))
                Catch ex As Exception
                    Return Nothing
                End Try
            End If

            ' Scalar roots such as a bare number or string give Nothing.
            Return Nothing

        End Function

        ''' <summary>Überträgt das JSON-Feld in eine Tabelle.</summary>
        ''' <param name="Feld">Zeilenobjekte.</param>
        ''' <returns>Die Tabelle</returns>
        Private Shared Function AusFeld(ByVal Feld As JsonArray) As DataTable

            ' Columns are the union of keys over all rows. A key missing in a row, or first added
            ' by a later row, leaves DBNull in the rows without it.
            Dim oTabelle As New DataTable()
            For Each oKnoten As JsonNode In Feld

                Dim oObjekt As JsonObject = TryCast(oKnoten, JsonObject)
                If (oObjekt Is Nothing) Then Throw New JsonException("Erwartet wurde ein Zeilenobjekt im Feld.")

                ' Spalten sicherstellen
                For Each oPaar As KeyValuePair(Of String, JsonNode) In oObjekt
                    ' The first occurrence of a key fixes the column type. A null there makes a
                    ' String column, so {"n":null} followed by {"n":5} stores "5" as text. A first
                    ' value 2 makes an Int64 column, into which a later 2.5 does not fit.
                    If (Not SpalteVorhanden(oTabelle, oPaar.Key)) Then oTabelle.Columns.Add(oPaar.Key, Spaltentyp(oPaar.Value))
                Next

                ' Zeilen eintragen
                Dim oZeile As DataRow = oTabelle.NewRow()
                For Each oPaar As KeyValuePair(Of String, JsonNode) In oObjekt
                    oZeile(oPaar.Key) = AlsZellwert(oPaar.Value, oTabelle.Columns(oPaar.Key).DataType)
                Next
                oTabelle.Rows.Add(oZeile)

            Next
            ' Marks all rows Unchanged, so the fresh table reports no pending changes.
            oTabelle.AcceptChanges()
            Return oTabelle

        End Function

        ''' <summary>Findet einen passenden Typ für die Spalte aufgrund des Wertes.</summary>
        ''' <param name="Knoten">Der konkrete Wert.</param>
        ''' <returns>Typ der Spalte</returns>
        ''' <remarks>Eine ganze Zahl wird <see cref="Int64"/>, jede andere Zahl <see cref="Double"/>.
        ''' Eine Zeichenkette im ISO-Format eines Zeitpunkts wird <see cref="DateTime"/>, Übriges Text (<see cref="String"/>).</remarks>
        Private Shared Function Spaltentyp(ByVal Knoten As JsonNode) As Type

            Dim oLong As Int64
            Dim oDatum As Date

            If (Knoten Is Nothing) Then Return GetType(String)
            Select Case Knoten.GetValueKind()

                Case JsonValueKind.True, JsonValueKind.False : Return GetType(Boolean)
                Case JsonValueKind.Number
                    Dim sZahl As String = Knoten.ToJsonString(clsJsonSchreibweise.Kompakt)
                    ' "42" and "-7" give Int64. "1.0", "1e3" and 9223372036854775808, one past
                    ' Int64.MaxValue, give Double.
                    If (Int64.TryParse(sZahl, NumberStyles.Integer, CultureInfo.InvariantCulture, oLong)) Then Return GetType(Int64)
                    Return GetType(Double)

                Case JsonValueKind.String
                    If (IstZeitpunkt(Knoten.GetValue(Of String), oDatum)) Then Return GetType(DateTime)
                    Return GetType(String)

            End Select

            ' Objects and arrays get a String column holding their compact JSON text.
            Return GetType(String)

        End Function

        ''' <summary>Wandelt den JSON-Wert in den Wert für die Zelle.</summary>
        ''' <param name="Knoten">Der Wert im JSON</param>
        ''' <param name="Spaltentyp">Typ der Spalte.</param>
        ''' <returns>Der Wert</returns>
        Private Shared Function AlsZellwert(ByVal Knoten As JsonNode, ByVal Spaltentyp As Type) As Object

            Dim oDatum As DateTime

            ' A JSON null arrives as Nothing.
            If (Knoten Is Nothing) Then Return DBNull.Value
            Select Case Knoten.GetValueKind()
                Case JsonValueKind.True, JsonValueKind.False, JsonValueKind.Number
                    ' Numbers and booleans for columns other than Double are handed on as their
                    ' JSON text, e.g. "42" or "true".
                    If (Spaltentyp Is GetType(Double)) Then Return Double.Parse(Knoten.ToJsonString(clsJsonSchreibweise.Kompakt), NumberStyles.Float, CultureInfo.InvariantCulture)
                    Return Knoten.ToJsonString(clsJsonSchreibweise.Kompakt)
                Case JsonValueKind.Null : Return DBNull.Value
            End Select

            Dim sWert As String
            ' Objects and arrays are stored as their compact JSON text.
            If (Knoten.GetValueKind() = JsonValueKind.String) Then sWert = Knoten.GetValue(Of String)() Else sWert = Knoten.ToJsonString(clsJsonSchreibweise.Kompakt)

            If (Spaltentyp Is GetType(String)) Then Return sWert
            If (Spaltentyp Is GetType(DateTime)) Then
                ' A later string that is not a timestamp becomes DBNull.Value rather than an
                ' error.
                If (IstZeitpunkt(sWert, oDatum)) Then Return oDatum
                Return DBNull.Value
            End If

            ' Strings for other column types are converted with invariant culture. "12" into Int64
            ' works, while "abc" throws FormatException.
            Return Convert.ChangeType(sWert, Spaltentyp, CultureInfo.InvariantCulture)

        End Function
#End Region

#Region "Hilfen Einlesen"
        ''' <summary>Prüft, ob die Tabelle eine Spalte mit genau diesem Namen (Groß-/Kleinschreibung beachtet) hat.</summary>
        ''' <param name="Tabelle">Die Tabelle.</param>
        ''' <param name="Name">Der Spaltenname.</param>
        ''' <returns><b>True</b>, wenn die Spalte vorhanden ist.</returns>
        Private Shared Function SpalteVorhanden(ByVal Tabelle As DataTable, ByVal Name As String) As Boolean
            For Each oSpalte As DataColumn In Tabelle.Columns
                If String.Equals(oSpalte.ColumnName, Name, StringComparison.Ordinal) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Prüft, ob der Text einen Zeitpunkt im ISO-Format darstellt.</summary>
        ''' <param name="Text">Der zu prüfende Text</param>
        ''' <param name="Zeitpunkt">Gibt den Text als Zeitpunkt zurück, sofern er sich dazu eignet.</param>
        ''' <returns><b>True</b>, wenn der <paramref name="Text"/> ein Zeitpunkt ist.</returns>
        Private Shared Function IstZeitpunkt(ByVal Text As String, ByRef Zeitpunkt As DateTime) As Boolean
            If (String.IsNullOrEmpty(Text)) Then Return False

            ' Text must match one pattern exactly, so text holding only a date stays a string.
            ' With RoundtripKind, "Z" gives a Utc value, an offset gives a Local one, and no
            ' suffix gives Unspecified.
            Return DateTime.TryParseExact(Text, _Datumsmuster, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, Zeitpunkt)
        End Function
#End Region

    End Class

End Namespace
