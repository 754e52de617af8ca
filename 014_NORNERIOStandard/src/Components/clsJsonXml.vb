Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
Imports System.Numerics
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Xml

Namespace Components

    ''' <summary>
    ''' Wandelt JSON-Text in ein XML-Dokument. Je Eigenschaft entsteht ein Element mit diesem Namen, Objekte werden
    ''' verschachtelt, ein Feld wird zu mehrfach auftretenden Elementen gleichen Namens.<br></br>
    ''' Element- und Attributnamen werden mit [XmlConvert.EncodeName] gültig gemacht.
    ''' Ohne ausdrücklichen Wurzelnamen muss das Wurzelobjekt genau eine Eigenschaft haben, die das Wurzelelement wird.<br></br>
    ''' Als Konvention gilt, dass Eigenschaften mit einem "@" als Attribut geschrieben werden, Eigenschaften mit
    ''' dem Namen "#text" als Text des Elements.
    ''' </summary>    
    Public NotInheritable Class clsJsonXml

#Region "Konstruktor"
        ''' <summary>Kein Exemplarieren, eine Hilfsklasse.</summary>
        Private Sub New()
        End Sub
#End Region

#Region "Erzeugung"
        ''' <summary>Wandelt einen JSON-Text mit der einzigen Eigenschaft des Wurzelobjekts als Wurzelelement.</summary>
        ''' <param name="JsonText">Der JSON-Text.</param>
        ''' <returns>Das XML-Dokument.</returns>
        ''' <exception cref="JsonException">Wirft eine Ausnahme, wenn der JSON-Text nicht als ein Objekt beginnt, das genau eine Eigenschaft hat.</exception>
        Public Shared Function AlsXmlDokument(ByVal JsonText As String) As XmlDocument
            Return Wandeln(JsonText, Nothing)
        End Function

        ''' <summary>Wandelt einen JSON-Text mit einem angegebenen Wurzelelement.</summary>
        ''' <param name="JsonText">Der JSON-Text, das Wurzelobjekt darf beliebig viele Eigenschaften haben.</param>
        ''' <param name="Wurzelname">Der Name des Wurzelelements.</param>
        ''' <returns>Das XML-Dokument.</returns>
        ''' <exception cref="JsonException">Wirft eine <see cref="JsonException"/>, wenn der JSON-Text nicht zulässig ist.</exception>
        Public Shared Function AlsXmlDokument(ByVal JsonText As String, ByVal Wurzelname As String) As XmlDocument
            Return Wandeln(JsonText, Wurzelname)
        End Function
#End Region

#Region "Zusammenbauen"
        ''' <summary>Liest den JSON-Text ein und wandelt ihn, gemeinsam für alle Angebote.</summary>
        ''' <param name="JsonText">Ein Objekt als JSON.</param>
        ''' <param name="Wurzelname">Wurzelname, oder <b>Nothing</b>, wenn das JSON schon ein Wurzelobjekt mit nur einer Eigenschaft ist.</param>
        ''' <returns>Das XML</returns>
        ''' <exception cref="JsonException">Wirft eine Ausnahme, wenn
        ''' - <paramref name="JsonText"/> kein Objekt ist, oder
        ''' - <paramref name="Wurzelname"/> <b>Nothing</b> ist, aber das Wurzelobjekt nicht genau eine Eigenschaft hat.</exception>
        Private Shared Function Wandeln(ByVal JsonText As String, ByVal Wurzelname As String) As XmlDocument

            Dim oXml As New XmlDocument()
            ' Malformed text throws JsonException from Parse. Arrays, scalars and "null" as root
            ' are rejected below.
            Dim oWurzel As JsonObject = TryCast(JsonNode.Parse(JsonText), JsonObject)
            If (oWurzel Is Nothing) Then Throw New JsonException("Gewandelt werden kann nur JSON, das mit einem Objekt beginnt.")

            If (Wurzelname Is Nothing) Then
                ' XML allows only one document element. An empty object fails here too.
                If (oWurzel.Count <> 1) Then Throw New JsonException("Das JSON-Wurzelobjekt hat mehrere Eigenschaften. Für ein gültiges XML-Dokument braucht es genau eine, oder einen ausdrücklichen Wurzelnamen.")
                ' Runs once. If the single value is an array with two or more entries, a second
                ' document element is appended, and XmlDocument refuses it with an exception. An
                ' empty array leaves the document empty.
                For Each oPaar As KeyValuePair(Of String, JsonNode) In oWurzel
                    Anhaengen(oXml, oXml, oPaar.Key, oPaar.Value)
                Next
            Else
                ' EncodeName escapes characters not allowed in names, e.g. "my name" becomes
                ' "my_x0020_name".
                Dim oNeu As XmlElement = oXml.CreateElement(XmlConvert.EncodeName(Wurzelname))
                oXml.AppendChild(oNeu)
                ' The properties of the root object become children or attributes of this element.
                InhaltSetzen(oXml, oNeu, Wurzelname, oWurzel)
            End If

            Return oXml

        End Function

        ''' <summary>Hängt an einen Knoten die Eigenschaft als Element oder als mehrfaches Element an.</summary>
        ''' <param name="Dokument">Das Dokument, das die Elemente erzeugt.</param>
        ''' <param name="Eltern">Knoten, an den angehängt wird.</param>
        ''' <param name="Name">Name der Eigenschaft, der Elementname.</param>
        ''' <param name="Knoten">Wert als JSON. Ist der Wert ein Feld, wird je Eintrag ein Element dieses
        ''' Namens an den Eltern-Knoten gehängt.</param>
        Private Shared Sub Anhaengen(ByVal Dokument As XmlDocument, ByVal Eltern As XmlNode, ByVal Name As String, ByVal Knoten As JsonNode)

            Dim oFeld As JsonArray = TryCast(Knoten, JsonArray)

            ' {"p":[1,2]} gives two sibling elements <p>1</p><p>2</p>. An empty array produces no
            ' element, so the property vanishes.
            If (oFeld IsNot Nothing) Then
                For Each oWert As JsonNode In oFeld
                    Dim oElement As XmlElement = Dokument.CreateElement(XmlConvert.EncodeName(Name))
                    Eltern.AppendChild(oElement)
                    InhaltSetzen(Dokument, oElement, Name, oWert)
                Next

            Else
                Dim oNeu As XmlElement = Dokument.CreateElement(XmlConvert.EncodeName(Name))
                Eltern.AppendChild(oNeu)
                ' A null value still creates the element, which stays empty.
                InhaltSetzen(Dokument, oNeu, Name, Knoten)
            End If

        End Sub

        ''' <summary>Setzt den JSON-Wert - einen Skalarwert, ein Objekt oder ein Feld - als Inhalt des XML-Elements.</summary>
        ''' <param name="Dokument">Dokument.</param>
        ''' <param name="Element">Das zu füllende Element.</param>
        ''' <param name="Name">Elementname.</param>
        ''' <param name="Knoten">Wert als JSON. Ist der Wert ein Objekt, wird je Eigenschaft <see cref="Anhaengen"/> aufgerufen.
        ''' Ist der Wert ein Feld, wird je Eintrag ein Element dieses Namens angehängt und gefüllt.</param>
        Private Shared Sub InhaltSetzen(ByVal Dokument As XmlDocument, ByVal Element As XmlElement, ByVal Name As String, ByVal Knoten As JsonNode)
            ' JSON null leaves the element empty, e.g. <a />.
            If (Knoten Is Nothing) Then
                Return
            End If

            Dim oObjekt As JsonObject = TryCast(Knoten, JsonObject)
            If (oObjekt IsNot Nothing) Then
                For Each oPaar As KeyValuePair(Of String, JsonNode) In oObjekt
                    ' A key of just "@" is not an attribute. It becomes an element named
                    ' "_x0040_".
                    If (oPaar.Key.StartsWith("@") AndAlso (oPaar.Key.Length > 1)) Then
                        ' Attribute values come from Skalartext, so an object or array value lands
                        ' here as compact JSON.
                        Element.SetAttribute(XmlConvert.EncodeName(oPaar.Key.Substring(1)), Skalartext(oPaar.Value))
                    ElseIf (oPaar.Key = "#text") Then
                        ' Added as a text node beside any child elements, giving mixed content.
                        Element.AppendChild(Dokument.CreateTextNode(Skalartext(oPaar.Value)))
                    Else
                        Anhaengen(Dokument, Element, oPaar.Key, oPaar.Value)
                    End If
                Next
            Else
                Dim oFeld As JsonArray = TryCast(Knoten, JsonArray)
                ' Reached only for an array nested in an array: {"a":[[1,2]]} gives
                ' <a><a>1</a><a>2</a></a>.
                If (oFeld IsNot Nothing) Then
                    For Each oWert As JsonNode In oFeld
                        Dim oNeu As XmlElement = Dokument.CreateElement(XmlConvert.EncodeName(Name))
                        Element.AppendChild(oNeu)
                        InhaltSetzen(Dokument, oNeu, Name, oWert)
                    Next
                Else
                    ' InnerText escapes characters such as < and &.
                    Element.InnerText = Skalartext(Knoten)
                End If
            End If

        End Sub

        ''' <summary>Wandelt einen JSON-Skalarwert in einen Text für XML: Zeichenketten, Zahlen, Boolwerte, Null als leer.</summary>
        ''' <param name="Knoten">Der JSON-Wert.</param>
        ''' <returns>Text für den Textknoten oder das Attribut.</returns>
        ''' <remarks>Andere Werte werden als kompaktes JSON geschrieben.</remarks>
        Private Shared Function Skalartext(ByVal Knoten As JsonNode) As String
            If (Knoten Is Nothing) Then
                Return ""
            End If

            Select Case Knoten.GetValueKind()
                Case JsonValueKind.String : Return Knoten.GetValue(Of String)()
                Case JsonValueKind.True : Return "true"
                Case JsonValueKind.False : Return "false"
                Case JsonValueKind.Null : Return ""
                ' Numbers are normalized so that equal values give the same text.
                Case JsonValueKind.Number : Return Zahltext(Knoten.ToJsonString(clsJsonSchreibweise.Kompakt))
                Case Else : Return Knoten.ToJsonString(clsJsonSchreibweise.Kompakt)
            End Select
        End Function

        ''' <summary>Vereinheitlicht eine JSON-Zahl: ganze Zahlen als Ganzzahl, sonst als Double in Rundreise-Darstellung mit Punkt.</summary>
        ''' <param name="Roh">Der Text.</param>
        ''' <returns>Der gegebenenfalls geänderte Text.</returns>
        Private Shared Function Zahltext(ByVal Roh As String) As String
            Dim oLang As Int64, oKommazahl As Double, oGross As BigInteger
            ' "42" stays "42" and "-0" becomes "0". "1.0" fails here and becomes "1" below, "1.50"
            ' becomes "1.5" and "1e3" becomes "1000".
            If (Int64.TryParse(Roh, NumberStyles.Integer, CultureInfo.InvariantCulture, oLang)) Then
                Return oLang.ToString(CultureInfo.InvariantCulture)
            ElseIf (BigInteger.TryParse(Roh, NumberStyles.Integer, CultureInfo.InvariantCulture, oGross)) Then
                Return oGross.ToString(CultureInfo.InvariantCulture)
            Else
                If (Double.TryParse(Roh, NumberStyles.Float, CultureInfo.InvariantCulture, oKommazahl)) Then
                    Dim oText As String = oKommazahl.ToString("R", CultureInfo.InvariantCulture)
                    If (Ziffern(oText) = Ziffern(Roh)) Then Return oText
                End If
            End If
            ' Text that no type accepts, or whose digits a double would change, is kept as it was.
            Return Roh
        End Function

        ''' <summary>Liefert die gültigen Ziffern einer Zahl ohne Vorzeichen, Punkt, Exponent und Randnullen.</summary>
        ''' <param name="Text">Die Zahl als Text.</param>
        ''' <returns>Die Ziffernfolge.</returns>
        Private Shared Function Ziffern(ByVal Text As String) As String
            Dim oMantisse As String = Text.Split("e"c, "E"c)(0)
            Return oMantisse.Replace("-", "").Replace("+", "").Replace(".", "").Trim("0"c)
        End Function
#End Region

    End Class

End Namespace
