''' <summary>
''' Collects ratings for three criteria groups, Population, Habitat and Beeintraechtigung, and
''' combines them into one overall value, with 0 meaning no result. Callers feed rows through
''' AddBewertung, which marks a group as present and stores, per trimmed IDs_Required key, the
''' lowest rating seen. Each group's automatic rating is the highest of those stored minimums, and a
''' positive Gutachterlich_ value replaces it. BewertungGesamt counts the present groups and then
''' picks one of three results: a single group's rating, a banded sum of two ratings, or a three-way
''' lookup table. Clear empties the stored ratings and flags for reuse but leaves the three
''' Gutachterlich_ properties as they are.
''' </summary>
Public Class clsFFHAggregation

    ''' <summary>
    ''' Set by AddBewertung as soon as a row for the group arrives, even a row with no rating, so a
    ''' group can count in BewertungGesamt while its dictionary stays empty.
    ''' </summary>
    Private _HasItems_Pop As Boolean = False
    Private _HasItems_Hab As Boolean = False
    Private _HasItems_Beein As Boolean = False

    ''' <summary>
    ''' Key is the trimmed IDs_Required text; the value is the lowest rating stored for that key in
    ''' the group.
    ''' </summary>
    Private _Items_Pop As New Dictionary(Of String, Integer)
    Private _Items_Hab As New Dictionary(Of String, Integer)
    Private _Items_Beein As New Dictionary(Of String, Integer)


    ''' <summary>
    ''' True once a rating has been stored in any group; rows that only set a group flag leave it
    ''' False.
    ''' </summary>
    Private _BewertungHasItems As Boolean = False

    ''' <summary>
    ''' Manual override per group; any value above 0 is returned by the matching Bewertung property
    ''' instead of the automatic one, while 0 or less means no override.
    ''' </summary>
    Public Property Gutachterlich_Pop As Integer = 0
    Public Property Gutachterlich_Hab As Integer = 0
    Public Property Gutachterlich_Beein As Integer = 0

    Public ReadOnly Property HasItems_Hab As Boolean
        Get
            Return _HasItems_Hab
        End Get
    End Property

    Public ReadOnly Property HasItems_Beein As Boolean
        Get
            Return _HasItems_Beein
        End Get
    End Property

    Public ReadOnly Property HasItems_Pop As Boolean
        Get
            Return _HasItems_Pop
        End Get
    End Property

    Public ReadOnly Property BewertungHasItems As Boolean
        Get
            Return _BewertungHasItems
        End Get
    End Property

    ''' <summary>
    ''' Highest of the per-key minimum ratings, starting from 0, so keys A=1 and B=3 give 3. An
    ''' absent group, or one whose stored values are all 0 or below, gives 0.
    ''' </summary>
    Public ReadOnly Property BewertungPopulationAuto As Integer
        Get
            Dim res As Integer = 0

            If HasItems_Pop = False Then
                Return 0
            End If

            For Each k As KeyValuePair(Of String, Integer) In _Items_Pop
                If k.Value > res Then
                    res = k.Value
                End If
            Next

            Return res

        End Get
    End Property

    ''' <summary>
    ''' Prefers the manual override when it is positive and otherwise falls back to the automatic
    ''' value; the Habitat and Beeintraechtigung pairs below follow the same rule.
    ''' </summary>
    Public ReadOnly Property BewertungPopulation As Integer
        Get
            If Gutachterlich_Pop > 0 Then
                Return Gutachterlich_Pop
            Else
                Return BewertungPopulationAuto
            End If
        End Get
    End Property

    Public ReadOnly Property BewertungHabitatAuto As Integer
        Get
            Dim res As Integer = 0

            If HasItems_Hab = False Then
                Return 0
            End If

            For Each k As KeyValuePair(Of String, Integer) In _Items_Hab
                If k.Value > res Then
                    res = k.Value
                End If
            Next

            Return res

        End Get
    End Property

    Public ReadOnly Property BewertungHabitat As Integer
        Get
            If Gutachterlich_Hab > 0 Then
                Return Gutachterlich_Hab
            Else
                Return BewertungHabitatAuto
            End If
        End Get
    End Property

    Public ReadOnly Property BewertungBeeintraechtigungAuto As Integer
        Get
            Dim res As Integer = 0

            If HasItems_Beein = False Then
                Return 0
            End If

            For Each k As KeyValuePair(Of String, Integer) In _Items_Beein
                If k.Value > res Then
                    res = k.Value
                End If
            Next

            Return res

        End Get
    End Property

    Public ReadOnly Property BewertungBeeintraechtigung As Integer
        Get
            If Gutachterlich_Beein > 0 Then
                Return Gutachterlich_Beein
            Else
                Return BewertungBeeintraechtigungAuto
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no group is present and the group's own unbanded rating when one is present.
    ''' Two present groups give a sum banded into 1 to 3, and three give a table lookup over all
    ''' three ratings. Combinations not covered fall through to 0.
    ''' </summary>
    Public ReadOnly Property BewertungGesamt As Integer
        Get

            ' Counts groups whose flag is set, not groups that hold stored ratings.
            Dim anzahlkriterien As Integer = 0
            If _HasItems_Beein = True Then
                anzahlkriterien = anzahlkriterien + 1
            End If
            If _HasItems_Hab = True Then
                anzahlkriterien = anzahlkriterien + 1
            End If
            If _HasItems_Pop = True Then
                anzahlkriterien = anzahlkriterien + 1
            End If

            Select Case anzahlkriterien
                Case 0
                    Return 0
                ' Exactly one flag is set, so one of these three checks returns.
                Case 1

                    If _HasItems_Beein = True Then
                        Return Me.BewertungBeeintraechtigung
                    End If
                    If _HasItems_Hab = True Then
                        Return Me.BewertungHabitat
                    End If
                    If _HasItems_Pop = True Then
                        Return Me.BewertungPopulation
                    End If

                Case 2

                    ' The counter variable is reused to hold the sum of the two present ratings.
                    anzahlkriterien = 0
                    If _HasItems_Beein = True Then
                        anzahlkriterien = anzahlkriterien + Me.BewertungBeeintraechtigung
                    End If
                    If _HasItems_Hab = True Then
                        anzahlkriterien = anzahlkriterien + Me.BewertungHabitat
                    End If
                    If _HasItems_Pop = True Then
                        anzahlkriterien = anzahlkriterien + Me.BewertungPopulation
                    End If
                    ' A present group whose rating is 0 forces 0 overall, whatever the sum.
                    If (_HasItems_Beein AndAlso Me.BewertungBeeintraechtigung = 0) OrElse (_HasItems_Hab AndAlso Me.BewertungHabitat = 0) OrElse (_HasItems_Pop AndAlso Me.BewertungPopulation = 0) Then Return 0

                    ' Bands the sum of two ratings that are each 1 to 3. For example, Population 1
                    ' and Habitat 3 give 4, hence 2. A sum above 6, which needs ratings above 3,
                    ' matches no case and ends at the final Return 0.
                    Select Case anzahlkriterien
                        Case 2, 3
                            Return 1
                        Case 4, 5
                            Return 2
                        Case 6
                            Return 3
                        Case Else


                    End Select

                ' Looks up Population, then Habitat, then Beeintraechtigung. For example, 1,1,2
                ' gives 1, 2,2,3 gives 2 and 2,3,3 gives 3; any rating outside 1 to 3 matches no
                ' case and falls through to 0.
                Case 3
                    Select Case Me.BewertungPopulation
                        Case 1
                            Select Case Me.BewertungHabitat
                                Case 1
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 1
                                        Case 3
                                            Return 2
                                        Case Else
                                    End Select
                                Case 2
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                        Case Else
                                    End Select
                                Case 3
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                            End Select


                        Case 2
                            Select Case Me.BewertungHabitat
                                Case 1
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 1
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                        Case Else
                                    End Select
                                Case 2
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 2
                                        Case Else
                                    End Select
                                Case 3
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                    End Select
                            End Select

                        Case 3
                            Select Case Me.BewertungHabitat
                                Case 1
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                        Case Else
                                    End Select
                                Case 2
                                    Select Case Me.BewertungBeeintraechtigung
                                        Case 1
                                            Return 2
                                        Case 2
                                            Return 2
                                        Case 3
                                            Return 3
                                        Case Else
                                    End Select
                                Case 3
                                    Select Case Me.BewertungBeeintraechtigung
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

            ' Reached by every combination for which no branch above returned.
            Return 0


        End Get
    End Property

    ''' <summary>
    ''' Leaves Gutachterlich_Pop, Gutachterlich_Hab and Gutachterlich_Beein untouched, so an
    ''' override survives a Clear.
    ''' </summary>
    Public Sub Clear()
        _Items_Pop.Clear()
        _Items_Hab.Clear()
        _Items_Beein.Clear()
        Me._HasItems_Beein = False
        Me._HasItems_Hab = False
        Me._HasItems_Pop = False
        Me._BewertungHasItems = False
    End Sub

    ''' <summary>
    ''' Feeds in one rating row. ID_KBSGruppe picks the group (1 Population, 2 Habitat, 3
    ''' Beeintraechtigung), and other values store nothing. Within a group, repeated IDs_Required
    ''' keys keep their lowest rating.
    ''' </summary>
    Public Sub AddBewertung(IDs_Required As String, ID_KBSGruppe As Integer, ID_DataType As Integer, Bewertung As Integer, BewertungGutachterlich As Integer)

        ' Rows with ID_DataType 6 through 22 are dropped before any group flag is set, so they do
        ' not make a group count as present either.
        Select Case ID_DataType
            Case 6 To 22
                Exit Sub
        End Select

        ' The flag is set before the zero check below, so a row without any rating still makes its
        ' group count in BewertungGesamt, which can then yield 0 for that group.
        Select Case ID_KBSGruppe
            Case 1
                _HasItems_Pop = True
            Case 2
                _HasItems_Hab = True
            Case 3
                _HasItems_Beein = True
        End Select

        ' Nothing is stored when the computed rating is 0 and no positive manual rating exists.
        If Bewertung = 0 AndAlso BewertungGutachterlich <= 0 Then Exit Sub

        Select Case ID_KBSGruppe
            Case 1
                ' A positive manual rating replaces the computed one for this row; the inequality
                ' test only skips assigning an equal value.
                If BewertungGutachterlich > 0 Then
                    If BewertungGutachterlich <> Bewertung Then
                        Bewertung = BewertungGutachterlich
                    End If
                End If
                ' Keeps the smaller value per key: adding 3 and then 1 for key "A" stores 1, and a
                ' later 2 leaves it at 1.
                If _Items_Pop.ContainsKey(IDs_Required.Trim) = True Then
                    If _Items_Pop(IDs_Required.Trim) > Bewertung Then
                        _Items_Pop(IDs_Required.Trim) = Bewertung
                    End If
                Else
                    _Items_Pop.Add(IDs_Required.Trim, Bewertung)
                End If
                _BewertungHasItems = True
            ' Same storing rule as the Population case, applied to the Habitat dictionary.
            Case 2
                If BewertungGutachterlich > 0 Then
                    If BewertungGutachterlich <> Bewertung Then
                        Bewertung = BewertungGutachterlich
                    End If
                End If
                If _Items_Hab.ContainsKey(IDs_Required.Trim) = True Then
                    If _Items_Hab(IDs_Required.Trim) > Bewertung Then
                        _Items_Hab(IDs_Required.Trim) = Bewertung
                    End If
                Else
                    _Items_Hab.Add(IDs_Required.Trim, Bewertung)
                End If
                _BewertungHasItems = True
            ' Same storing rule again, applied to the Beeintraechtigung dictionary.
            Case 3
                If BewertungGutachterlich > 0 Then
                    If BewertungGutachterlich <> Bewertung Then
                        Bewertung = BewertungGutachterlich
                    End If
                End If
                If _Items_Beein.ContainsKey(IDs_Required.Trim) = True Then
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
