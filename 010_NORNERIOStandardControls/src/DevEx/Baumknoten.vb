Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx

    ''' <summary>
    ''' Hilfsdienst für einen Baum (<see cref="TreeList"/>), bei dem die Knoten über eine
    ''' Kennung unabhängig von der Position im Baum auffindbar sein sollen. Er löst damit
    ''' das Suchen über <c>FindNode</c> ab und bietet zusätzlich Zugriff auf Text und Bild
    ''' der Knoten.
    ''' Die Schlüsselform ist frei wählbar. Sie kann etwa aus einer Bedingung je Stufe bestehen.
    ''' </summary>
    Public Class Baumknoten

        Private ReadOnly _Baum As TreeList
        Private ReadOnly _Spalte As TreeListColumn
        Private ReadOnly _Schluesselform As Func(Of String, String)

        ''' <summary>
        ''' Keys are compared without regard to case, so "Ordner" and "ORDNER" address the same
        ''' node. Only nodes with a non-blank key get an entry here and in _NachKnoten.
        ''' </summary>
        Private ReadOnly _NachSchluessel As New Dictionary(Of String, TreeListNode)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Reverse map of _NachSchluessel. A node missing here counts as a placeholder in
        ''' IstPlatzhalter.
        ''' </summary>
        Private ReadOnly _NachKnoten As New Dictionary(Of TreeListNode, String)()
        ''' <summary>
        ''' Cache of image key to image index, filled lazily by Bildstelle. Misses are cached as -1,
        ''' so entries go stale when the image list changes until Bildstellen_Vergessen is called.
        ''' </summary>
        Private ReadOnly _Bildstellen As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Erzeugt die Verwaltung der Knoten des angegebenen Baums.
        ''' </summary>
        ''' <param name="Baum">Der verwaltete Baum</param>
        ''' <param name="Spalte">Die Spalte, in der der Knotentext geführt wird</param>
        ''' <param name="Schluesselform">Optionale Form des Knotenschlüssels. Sie kann bspw.
        ''' aus einer Bedingung je Stufe bestehen.
        ''' Wenn <c>Nothing</c> angegeben wird, ist der Schlüssel ohne Veränderung einsetzbar</param>
        Public Sub New(ByVal Baum As TreeList, _
                       ByVal Spalte As TreeListColumn, _
                       Optional ByVal Schluesselform As Func(Of String, String) = Nothing)

            _Baum = Baum
            _Spalte = Spalte
            _Schluesselform = Schluesselform

        End Sub

#Region "Schlüssel"

        ''' <summary>
        ''' Überführt einen Schlüssel in seine hinterlegte Form
        ''' </summary>
        ''' <param name="Schluessel">Ursprünglicher Schlüssel des Baumknotens</param>
        ''' <returns>Neue Form des Schlüssels</returns>
        Private Function Form(ByVal Schluessel As String) As String

            ' Nothing and blank keys become "", which every caller treats as "no key". The key
            ' form is therefore never called with a blank key.
            If Schluessel Is Nothing OrElse Schluessel.Trim = "" Then Return ""
            If _Schluesselform Is Nothing Then Return Schluessel

            ' If the key form returns Nothing, callers still treat it as no key, because VB
            ' compares Nothing equal to "".
            Return _Schluesselform(Schluessel)

        End Function

        ''' <summary>
        ''' Liefert den gesuchten Baumknoten
        ''' </summary>
        ''' <param name="Schluessel">Schlüssel des gesuchten Baumknotens</param>
        ''' <returns>Baumknoten zum Schlüssel oder <c>Nothing</c>, wenn es ihn nicht gibt</returns>
        Public Function Knoten(ByVal Schluessel As String) As TreeListNode

            Dim sSchluessel As String = Form(Schluessel)
            If sSchluessel = "" Then Return Nothing

            Dim oKnoten As TreeListNode = Nothing
            ' Only registered keys are found. Nodes added directly to the TreeList, or with a
            ' blank key, are never returned.
            If _NachSchluessel.TryGetValue(sSchluessel, oKnoten) Then Return oKnoten

            Return Nothing

        End Function

        ''' <summary>
        ''' Prüft, ob der gewünschte Nachfolger eines Knotens vorhanden ist
        ''' </summary>
        ''' <param name="Schluessel">Schlüssel des gesuchten Nachfolgers</param>
        ''' <param name="Eltern">Knoten, unter dem gesucht wird</param>
        ''' <returns>Gefundener Nachfolger oder <c>Nothing</c>, wenn er nicht vorhanden ist</returns>
        Public Function KindVorhanden(ByVal Schluessel As String, _
                                      ByVal Eltern As TreeListNode) As TreeListNode

            Dim oKindKnoten As TreeListNode = Knoten(Schluessel)
            If oKindKnoten Is Nothing Then Return Nothing
            ' Keys are unique across the whole tree. A match under another parent gives Nothing
            ' rather than a further search below Eltern.
            If oKindKnoten.ParentNode Is Eltern Then Return oKindKnoten
            Return Nothing

        End Function

        ''' <summary>
        ''' Liefert den Schlüssel des Baumknotens
        ''' </summary>
        ''' <param name="oKnoten">Baumknoten</param>
        ''' <returns>Schlüssel des Baumknotens oder die leere Zeichenkette, wenn es ihn nicht gibt</returns>
        Public Function Schluessel(ByVal oKnoten As TreeListNode) As String

            If oKnoten Is Nothing Then Return ""

            Dim sSchluessel As String = ""
            If _NachKnoten.TryGetValue(oKnoten, sSchluessel) Then Return sSchluessel

            Return ""

        End Function

#End Region

#Region "Anlegen"

        ''' <summary>
        ''' Legt einen neuen Baumknoten als Kind eines anderen unter seiner Kennung an
        ''' </summary>
        ''' <param name="Schluessel">Schlüssel des anzulegenden Baumknotens</param>
        ''' <param name="Text">Text des anzulegenden Baumknotens</param>
        ''' <param name="Eltern">Übergeordneter Baumknoten</param>
        ''' <param name="Daten">Optionale Daten des Baumknotens</param>
        ''' <returns>Neuer Knoten</returns>
        Public Function Anlegen(ByVal Schluessel As String, _
                                ByVal Text As String, _
                                ByVal Eltern As TreeListNode, _
                                Optional ByVal Daten As Object = Nothing) As TreeListNode

            ' The node is appended even when the key is blank. It then stays unregistered and
            ' IstPlatzhalter reports it as a placeholder.
            Dim oKnoten As TreeListNode = _Baum.AppendNode(New Object() {Text}, Eltern)
            If Daten IsNot Nothing Then oKnoten.Tag = Daten

            Dim sSchluessel As String = Form(Schluessel)
            If sSchluessel <> "" Then
                ' A duplicate key points to the newest node from here on. The older node keeps its
                ' entry in _NachKnoten, so Schluessel still returns the key for it.
                _NachSchluessel(sSchluessel) = oKnoten
                _NachKnoten(oKnoten) = sSchluessel
            End If

            Return oKnoten

        End Function

        ''' <summary>
        ''' Legt einen Platzhalter als Kind eines Baumknotens an
        ''' </summary>
        ''' <param name="Eltern">Übergeordneter Baumknoten des Platzhalters</param>
        Public Sub PlatzhalterAnlegen(ByVal Eltern As TreeListNode)

            If Eltern Is Nothing Then Exit Sub
            ' The child gets no key, so IstPlatzhalter returns True for it.
            _Baum.AppendNode(New Object() {""}, Eltern)

        End Sub

#End Region

#Region "Entfernen"

        ''' <summary>
        ''' Prüft, ob es sich bei dem Baumknoten um einen Platzhalter handelt
        ''' </summary>
        ''' <param name="oKnoten">Zu prüfender Baumknoten</param>
        ''' <returns><c>True</c>, wenn der Baumknoten ein Platzhalter ist, sonst <c>False</c></returns>
        Public Function IstPlatzhalter(ByVal oKnoten As TreeListNode) As Boolean

            If oKnoten Is Nothing Then Return False
            ' Any unregistered node counts, not only those from PlatzhalterAnlegen.
            Return Not _NachKnoten.ContainsKey(oKnoten)

        End Function

        ''' <summary>
        ''' Entfernt den angegebenen Baumknoten mit allen Nachfolgern
        ''' </summary>
        ''' <param name="oKnoten">Zu entfernender Baumknoten</param>
        Public Sub Entfernen(ByVal oKnoten As TreeListNode)

            If oKnoten Is Nothing Then Exit Sub

            ' Mappings are released before deletion, while the subtree is still reachable through
            ' Nodes.
            ZuordnungLoesen(oKnoten)
            _Baum.DeleteNode(oKnoten)

        End Sub

        ''' <summary>
        ''' Entfernt alle Kindknoten eines Baumknotens
        ''' </summary>
        ''' <param name="Eltern">Übergeordneter Baumknoten der zu entfernenden Baumknoten</param>
        Public Sub KinderEntfernen(ByVal Eltern As TreeListNode)

            If Eltern Is Nothing Then Exit Sub

            ' ZuordnungLoesen recurses, so the mappings of the whole subtree are released, not
            ' just of the direct children.
            For Each oKind As TreeListNode In Eltern.Nodes
                ZuordnungLoesen(oKind)
            Next

            Eltern.Nodes.Clear()

        End Sub

        Private Sub ZuordnungLoesen(ByVal oKnoten As TreeListNode)

            If oKnoten Is Nothing Then Exit Sub

            ' Nachfahren zuerst
            For Each oKind As TreeListNode In oKnoten.Nodes
                ZuordnungLoesen(oKind)
            Next

            Dim sSchluessel As String = ""
            If _NachKnoten.TryGetValue(oKnoten, sSchluessel) Then
                _NachKnoten.Remove(oKnoten)
                Dim oAlt As TreeListNode = Nothing
                ' The key may by now belong to a newer node with the same key. It is only dropped
                ' while it still points to this node.
                If _NachSchluessel.TryGetValue(sSchluessel, oAlt) AndAlso oAlt Is oKnoten Then
                    _NachSchluessel.Remove(sSchluessel)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Löscht den Baum und alle zugehörigen Schlüssel
        ''' </summary>
        Public Sub Leeren()

            ' The image cache is kept, because image keys do not depend on the nodes.
            _NachSchluessel.Clear()
            _NachKnoten.Clear()
            _Baum.ClearNodes()

        End Sub

#End Region

#Region "Text"

        ''' <summary>
        ''' Liefert oder setzt den Anzeigetext eines Baumknotens
        ''' </summary>
        ''' <param name="oKnoten">Baumknoten</param>
        ''' <returns>Anzeigetext des Baumknotens oder leere Zeichenkette, bei ungültigem Knoten</returns>
        Default Public Property Text(ByVal oKnoten As TreeListNode) As String
            Get

                If oKnoten Is Nothing Then Return ""
                ' Convert.ToString turns Nothing and DBNull into "".
                Return Convert.ToString(oKnoten.GetValue(_Spalte))

            End Get
            Set(ByVal Wert As String)

                If oKnoten Is Nothing Then Exit Property
                oKnoten.SetValue(_Spalte, Wert)

            End Set
        End Property

#End Region

#Region "Bild"

        ''' <summary>
        ''' Setzt das Bild eines Baumknotens direkt über die Stelle der Abbildungsreihe
        ''' </summary>
        ''' <param name="oKnoten">Baumknoten</param>
        ''' <param name="Stelle">Stelle der Abbildung</param>
        Public Sub Bild(ByVal oKnoten As TreeListNode, _
                        ByVal Stelle As Integer)

            If oKnoten Is Nothing Then Exit Sub

            oKnoten.ImageIndex = Stelle
            ' The same index for the selected state keeps the image from changing when the node is
            ' selected.
            oKnoten.SelectImageIndex = Stelle

        End Sub

        ''' <summary>
        ''' Setzt das Bild eines Baumknotens über den Bildschlüssel in der
        ''' verknüpften Abbildungsreihe
        ''' </summary>
        ''' <param name="oKnoten">Baumknoten</param>
        ''' <param name="Bildschluessel">Bildschlüssel in der Abbildungsreihe</param>
        Public Sub Bild(ByVal oKnoten As TreeListNode, _
                        ByVal Bildschluessel As String)

            If oKnoten Is Nothing Then Exit Sub
            If Bildschluessel Is Nothing OrElse Bildschluessel.Trim = "" Then Exit Sub

            Dim iStelle As Integer = Bildstelle(Bildschluessel)
            ' An unknown image key leaves the current image unchanged.
            If iStelle < 0 Then Exit Sub

            Bild(oKnoten, iStelle)

        End Sub

        ''' <summary>
        ''' Ermittelt die Stelle eines Bildes in der verknüpften Abbildungsreihe
        ''' </summary>
        ''' <param name="Bildschluessel">Gesuchtes Bild</param>
        ''' <returns>Stelle des Bildes oder -1, wenn es die Abbildung nicht gibt</returns>
        Public Function Bildstelle(ByVal Bildschluessel As String) As Integer

            If Bildschluessel Is Nothing OrElse Bildschluessel.Trim = "" Then Return -1

            Dim iStelle As Integer = 0
            ' Cached -1 results are returned as well. Images added later are only found after
            ' Bildstellen_Vergessen.
            If _Bildstellen.TryGetValue(Bildschluessel, iStelle) Then Return iStelle

            ' Only SelectImageList is consulted, and only when it is an ImageList. Otherwise -1 is
            ' returned without caching.
            Dim oAbbildungen As ImageList = TryCast(_Baum.SelectImageList, ImageList)
            If oAbbildungen Is Nothing Then Return -1

            iStelle = oAbbildungen.Images.IndexOfKey(Bildschluessel)
            _Bildstellen(Bildschluessel) = iStelle
            Return iStelle

        End Function

        ''' <summary>
        ''' Vergisst vorherige Zuordnungen zwischen Bildschlüssel und -stelle, die auf
        ''' Aufrufe von <see cref="Bildstelle"/> hin gespeichert werden
        ''' </summary>
        Public Sub Bildstellen_Vergessen()

            _Bildstellen.Clear()

        End Sub

#End Region

        ''' <summary>
        ''' Scrollen um eine Anzahl von Zeilen
        ''' </summary>
        ''' <param name="Zeilen">Anzahl von Zeilen, die gescrollt werden soll (positive Zahlen nach unten)</param>
        Public Sub Scrollen(ByVal Zeilen As Integer)

            Dim iIndex As Integer = _Baum.TopVisibleNodeIndex + Zeilen
            ' Only the lower bound is clamped. For example, top index 3 and Zeilen -5 gives 0. The
            ' TreeList handles values beyond the last node.
            If iIndex < 0 Then iIndex = 0
            _Baum.TopVisibleNodeIndex = iIndex

        End Sub

    End Class

End Namespace
