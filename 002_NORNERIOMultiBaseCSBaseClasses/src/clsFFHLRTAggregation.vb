''' <summary>
''' Collects ratings for three groups (Hab, Art, Beein) and combines them into one overall rating.
''' AddBewertung is fed one entry at a time. It sets a presence flag for the entry's group and, when
''' the entry carries a rating, keeps the lowest rating seen under each trimmed IDs_Required key,
''' with a positive expert value replacing the entry's own rating. Each group's Auto property then
''' takes the highest of those per-key values, and the matching Gutachterlich_* property overrides
''' it when positive. BewertungGesamt reads the presence flags and the three group ratings to choose
''' a case and look up the result, while Clear resets the collections and flags for reuse.
''' </summary>
Public Class clsFFHLRTAggregation

    ''' <summary>
    ''' Per group, maps trimmed IDs_Required keys to the lowest rating added for that key; entries
    ''' that carry no rating never reach these dictionaries.
    ''' </summary>
    Private _Items_Art As New Dictionary(Of String, Integer)
    Private _Items_Hab As New Dictionary(Of String, Integer)
    Private _Items_Beein As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Presence flags are set for every accepted entry of a group, including entries without a
    ''' rating, so a flag can be True while its dictionary is empty. BewertungGesamt counts groups
    ''' by these flags, not by dictionary contents.
    ''' </summary>
    Private _HasItems_Art As Boolean = False
    Private _HasItems_Hab As Boolean = False
    Private _HasItems_Beein As Boolean = False

    ''' <summary>
    ''' Becomes True once any entry with a rating has been stored in one of the three dictionaries;
    ''' BewertungGesamt does not read it.
    ''' </summary>
    Private _BewertungHasItems As Boolean = False

    ''' <summary>
    ''' Group-level expert overrides: a positive value replaces the computed Auto value in the
    ''' matching Bewertung* property, while zero or a negative value leaves the Auto value in
    ''' effect. Clear does not reset these.
    ''' </summary>
    Property Gutachterlich_Art As Integer = 0
    Property Gutachterlich_Hab As Integer = 0
    Property Gutachterlich_Beein As Integer = 0

    ReadOnly Property HasItems_Hab As Boolean
        Get
            Return _HasItems_Hab
        End Get
    End Property
    ReadOnly Property HasItems_Beein As Boolean
        Get
            Return _HasItems_Beein
        End Get
    End Property
    ReadOnly Property HasItems_Art As Boolean
        Get
            Return _HasItems_Art
        End Get
    End Property

    ReadOnly Property BewertungHasItems As Boolean
        Get
            Return _BewertungHasItems
        End Get
    End Property


    ReadOnly Property BewertungArteninventarAuto As Integer
        Get
            Dim r As Integer = 0
            ' Returns the largest per-key value, starting from 0, so negative stored values never
            ' win; with the flag unset or an empty dictionary the result is 0. Example: keys A=2
            ' and B=3 give 3.
            If Not HasItems_Art Then Return 0
            For Each x In _Items_Art
                If x.Value > r Then
                    r = x.Value
                End If
            Next
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Gutachterlich_Art wins only when it is positive; otherwise the maximum over the Art
    ''' dictionary is used.
    ''' </summary>
    ReadOnly Property BewertungArteninventar As Integer
        Get
            If Gutachterlich_Art > 0 Then
                Return Gutachterlich_Art
            Else
                Return BewertungArteninventarAuto
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same max-over-keys rule as BewertungArteninventarAuto, applied to the Hab dictionary.
    ''' </summary>
    ReadOnly Property BewertungHabitatAuto As Integer
        Get
            Dim r As Integer = 0
            If Not HasItems_Hab Then Return 0
            For Each x In _Items_Hab
                If x.Value > r Then
                    r = x.Value
                End If
            Next
            Return r
        End Get
    End Property
    ReadOnly Property BewertungHabitat As Integer
        Get
            If Gutachterlich_Hab > 0 Then
                Return Gutachterlich_Hab
            Else
                Return BewertungHabitatAuto
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same max-over-keys rule as BewertungArteninventarAuto, applied to the Beein dictionary.
    ''' </summary>
    ReadOnly Property BewertungBeeintraechtigungAuto As Integer
        Get
            Dim r As Integer = 0
            If Not HasItems_Beein Then Return 0
            For Each x In _Items_Beein
                If x.Value > r Then
                    r = x.Value
                End If
            Next

            Return r
        End Get
    End Property
    ReadOnly Property BewertungBeeintraechtigung As Integer
        Get
            If Gutachterlich_Beein > 0 Then
                Return Gutachterlich_Beein
            Else
                Return BewertungBeeintraechtigungAuto
            End If
        End Get
    End Property

    ''' <summary>
    ''' Picks its rule by how many groups are flagged as present, not by whether ratings exist. A
    ''' present group with no stored rating and no positive Gutachterlich_* value therefore rates 0.
    ''' </summary>
    ReadOnly Property BewertungGesamt As Integer
        Get
            ' Berechnung nach Tabelle LRT_Kompensationsbedarf_berechnen_2022 aus Exceltool

            'Bestimmung Anzahl der Werte
            Dim iCheck As Integer = 0

            If _HasItems_Beein Then iCheck += 1
            If _HasItems_Hab Then iCheck += 1
            If _HasItems_Art Then iCheck += 1

            'Fall auswählen
            Select Case iCheck
                Case 0 'No Data
                    Return 0

                ' Exactly one flag is set here, so one of the three lines below always returns,
                ' passing that group's rating through unchanged.
                Case 1 'Data from only one KBS-LRT-Group
                    If _HasItems_Beein Then Return BewertungBeeintraechtigung
                    If _HasItems_Hab Then Return BewertungHabitat
                    If _HasItems_Art Then Return BewertungArteninventar
                Case 2 'Data from two KBS-LRT-Groups
                    ' iCheck is reused from here on to hold the sum of the two present group
                    ' ratings; the absent group adds nothing.
                    iCheck = 0
                    If _HasItems_Beein Then iCheck += BewertungBeeintraechtigung
                    If _HasItems_Hab Then iCheck += BewertungHabitat
                    If _HasItems_Art Then iCheck += BewertungArteninventar
                    ' If either present group rates 0, the result is 0 whatever the sum.
                    If (_HasItems_Beein AndAlso BewertungBeeintraechtigung = 0) OrElse (_HasItems_Hab AndAlso BewertungHabitat = 0) OrElse (_HasItems_Art AndAlso BewertungArteninventar = 0) Then Return 0

                    'Werte berechnen
                    Select Case iCheck
                        ' Sums of 2 or 3 give 1, 4 or 5 give 2, and 6 gives 3; any other sum, such
                        ' as 8 from two ratings of 4, gives 0. Example: Hab 2 and Beein 3 sum to 5
                        ' and return 2.
                        Case 2
                            Return 1
                        Case 3
                            Return 1
                        Case 4
                            Return 2
                        Case 5
                            Return 2
                        Case 6
                            Return 3
                        Case Else
                            Return 0
                    End Select

                Case 3 'Data from three KBS-LRT-Groups
                    ' Three-level lookup indexed by Art, then Hab, then Beein, each handled only
                    ' for 1 to 3. A value outside that range at any level matches no Case and
                    ' falls through to the final Return 0. Example: Art 1, Hab 1, Beein 3 returns
                    ' 2.
                    Select Case BewertungArteninventar
                        Case 1
                            Select Case BewertungHabitat
                                Case 1
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 1
                                        Case 3
                                            Return 2
                                    End Select
                                Case 2
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                    End Select
                                Case 3
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                            End Select
                        ' In the Art 2 block, only Hab 1 with Beein 1 gives 1, and only Hab 3 with
                        ' Beein 3 gives 3; every other combination gives 2.
                        Case 2
                            Select Case BewertungHabitat
                                Case 1
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                    End Select
                                Case 2
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                    End Select
                                Case 3
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                            End Select
                        ' In the Art 3 block the result is never below 2, and Hab 3 gives 3 for
                        ' every Beein value.
                        Case 3
                            Select Case BewertungHabitat
                                Case 1
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                                Case 2
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                                Case 3
                                    Select Case BewertungBeeintraechtigung
                                        Case 1
                                            Return 3
                                        Case 2
                                            Return 3
                                        Case 3
                                            Return 3
                                    End Select
                            End Select
                    End Select
            End Select

            ' Reached only from the three-group case, when some group rating lies outside 1 to 3.
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Empties all three dictionaries and resets every flag so the instance can aggregate a new
    ''' set; the Gutachterlich_* properties keep their values.
    ''' </summary>
    Public Sub Clear()
        _Items_Art.Clear()
        _Items_Hab.Clear()
        _Items_Beein.Clear()

        _HasItems_Art = False
        _HasItems_Beein = False
        _HasItems_Hab = False

        _BewertungHasItems = False
    End Sub

    ''' <summary>
    ''' Handles one entry in three steps: it filters by ID_DataType, marks the group as present, and
    ''' only then, if a rating was supplied, merges it under the trimmed IDs_Required key.
    ''' ID_KBSLRTGruppe values other than 1, 2 and 3 change nothing.
    ''' </summary>
    Public Sub AddBewertung(IDs_Required As String, ID_KBSLRTGruppe As Integer, ID_DataType As Integer, Bewertung As Integer, BewertungGutachterlich As Integer)
        'Merken: ID_DataType hat immer einen Wert, Bewertung und BewertungGutachterlich nicht unbedingt.
        'Falls es nur um das Vorhandensein eines Eintrages geht, können Werte von 0 übergeben werden.

        'Bei allen Datentypen, die sich nicht auf ein FL beziehen aussteigen

        Select Case ID_DataType
            ' Rejected types return before any flag is set, so they do not count as presence in
            ' BewertungGesamt either.
            Case 6 To 22
                Exit Sub
            Case Else
                'ist i.O.
        End Select

        ' Presence is recorded before the rating check below, so an entry with Bewertung 0 and no
        ' expert value still counts its group in BewertungGesamt.
        Select Case ID_KBSLRTGruppe
            Case 1
                _HasItems_Hab = True
            Case 2
                _HasItems_Art = True
            Case 3
                _HasItems_Beein = True
        End Select

        ' Only a zero Bewertung combined with a non-positive expert value is skipped; any nonzero
        ' Bewertung, including a negative one, goes on to be stored.
        If Bewertung = 0 And BewertungGutachterlich <= 0 Then
            'in diesem Fall interessiert nur, ob es IDs_Required gibt
            Exit Sub
        End If

        Select Case ID_KBSLRTGruppe
            Case 1
                ' Net effect: a positive BewertungGutachterlich always becomes the stored value,
                ' whatever Bewertung was.
                If BewertungGutachterlich > 0 Then
                    'gutachterliches Endergebnis überschreibt allen vorher bestimmten Ergebnisse, es wird immer der Wert übernommen
                    If BewertungGutachterlich <> Bewertung Then Bewertung = BewertungGutachterlich
                End If

                'hier punkt entscheiden
                If _Items_Hab.ContainsKey(IDs_Required.Trim) Then
                    ' Existing keys keep the minimum: a lower new rating replaces the stored one,
                    ' and an equal or higher one is ignored. Example: adding 3 then 1 for the same
                    ' key leaves 1, and so does adding 1 then 3.
                    If _Items_Hab(IDs_Required.Trim) > Bewertung Then
                        _Items_Hab(IDs_Required.Trim) = Bewertung
                    End If
                Else
                    ' The key is trimmed on every access, so IDs that differ only in surrounding
                    ' spaces merge into one entry.
                    _Items_Hab.Add(IDs_Required.Trim, Bewertung)
                End If
                _BewertungHasItems = True
            Case 2
                ' Same expert override and minimum-per-key merge as for group 1, applied to the
                ' Art dictionary.
                If BewertungGutachterlich > 0 Then
                    'gutachterliches Endergebnis überschreibt allen vorher bestimmten Ergebnisse, es wird immer der Wert übernommen
                    If BewertungGutachterlich <> Bewertung Then Bewertung = BewertungGutachterlich
                End If

                'hier punkt entscheiden
                If _Items_Art.ContainsKey(IDs_Required.Trim) Then
                    If _Items_Art(IDs_Required.Trim) > Bewertung Then
                        _Items_Art(IDs_Required.Trim) = Bewertung
                    End If
                Else
                    _Items_Art.Add(IDs_Required.Trim, Bewertung)
                End If
                _BewertungHasItems = True
            Case 3
                ' Same expert override and minimum-per-key merge as for group 1, applied to the
                ' Beein dictionary.
                If BewertungGutachterlich > 0 Then
                    'gutachterliches Endergebnis überschreibt allen vorher bestimmten Ergebnisse, es wird immer der Wert übernommen
                    If BewertungGutachterlich <> Bewertung Then Bewertung = BewertungGutachterlich
                End If

                'hier punkt entscheiden
                If _Items_Beein.ContainsKey(IDs_Required.Trim) Then
                    If _Items_Beein(IDs_Required.Trim) > Bewertung Then
                        _Items_Beein(IDs_Required.Trim) = Bewertung
                    End If
                Else
                    _Items_Beein.Add(IDs_Required.Trim, Bewertung)
                End If

                _BewertungHasItems = True
        End Select
    End Sub

End Class
