' Collects, per ring number, one Beringung observation and any number of Wiederfund observations
' in clsRingnummernData, and derives sorted year lists from them. Each
' clsRingnummernDataBeobachtung carries coordinates, species, age and sex codes, a year and a
' Zeitraum, and turns its codes into short display texts, a distance group and a Bundesland.
' Callers fill the container through AddBeringung and AddWiederfund and may prune it by Zeitraum.
' The Jahre properties are then rebuilt on every read. clsBatBaseOrtsData is a plain holder of
' per-place counts and WGS84 coordinates.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components

Public Module mdlImportLogs

    ''' <summary>
    ''' Holds at most one Beringung, which each AddBeringung replaces, and an ordered list of
    ''' Wiederfunde that may contain duplicates; all year properties are recomputed from these two
    ''' fields on every access.
    ''' </summary>
    Public Class clsRingnummernData

        Private _BeringungData As clsRingnummernDataBeobachtung = Nothing
        ''' <summary>
        ''' Created empty with the instance, so HasWiederfunde and the loops below never meet
        ''' Nothing here.
        ''' </summary>
        Private _WiederfundData As New List(Of clsRingnummernDataBeobachtung)

        ''' <summary>
        ''' Returns the live list, so changes made through it bypass AddWiederfund and show up in
        ''' every later read.
        ''' </summary>
        Public ReadOnly Property WiederfundData As List(Of clsRingnummernDataBeobachtung)
            Get
                Return _WiederfundData
            End Get
        End Property

        Public ReadOnly Property BeringungData As clsRingnummernDataBeobachtung
            Get
                Return _BeringungData
            End Get
        End Property

        Public ReadOnly Property HasBeringung() As Boolean
            Get
                If _BeringungData IsNot Nothing Then Return True Else Return False
            End Get
        End Property

        Public ReadOnly Property HasWiederfunde() As Boolean
            Get
                If _WiederfundData.Count > 0 Then Return True Else Return False
            End Get
        End Property


        ''' <summary>
        ''' Keys are JahresCode values, so two observations in 2015 with Zeitraum 1 and 3 give
        ''' separate entries 20151 and 20153; key and value are identical and the SortedList keeps
        ''' them ascending. Unlike AlleJahre, this reads _BeringungData without a Nothing check, so
        ''' AddBeringung must have been called first.
        ''' </summary>
        Public ReadOnly Property AlleJahreMitZeitraum As SortedList(Of Integer, Integer)
            Get
                Dim lTemp As New SortedList(Of Integer, Integer)
                If Not lTemp.ContainsKey(_BeringungData.JahresCode) Then lTemp.Add(_BeringungData.JahresCode, _BeringungData.JahresCode)
                For Each clsTemp As clsRingnummernDataBeobachtung In _WiederfundData
                    If Not lTemp.ContainsKey(clsTemp.JahresCode) Then lTemp.Add(clsTemp.JahresCode, clsTemp.JahresCode)
                Next
                Return lTemp
            End Get
        End Property

        ''' <summary>
        ''' Same JahresCode keys as above but taken only from the Wiederfunde; an empty list gives
        ''' an empty SortedList.
        ''' </summary>
        Public ReadOnly Property WiederfundJahreMitZeitraum() As SortedList(Of Integer, Integer)
            Get
                Dim lTemp As New SortedList(Of Integer, Integer)
                For Each clsTemp As clsRingnummernDataBeobachtung In _WiederfundData
                    If Not lTemp.ContainsKey(clsTemp.JahresCode) Then lTemp.Add(clsTemp.JahresCode, clsTemp.JahresCode)
                Next
                Return lTemp
            End Get
        End Property

        ''' <summary>
        ''' Without BeringungData only the recovery years are listed. Years from several periods
        ''' of the same year collapse into one entry.
        ''' </summary>
        Public ReadOnly Property AlleJahre As SortedList(Of Integer, Integer)
            Get
                Dim lTemp As New SortedList(Of Integer, Integer)
                If _BeringungData IsNot Nothing AndAlso Not lTemp.ContainsKey(_BeringungData.Jahr) Then lTemp.Add(_BeringungData.Jahr, _BeringungData.Jahr)
                For Each clsTemp As clsRingnummernDataBeobachtung In _WiederfundData
                    If Not lTemp.ContainsKey(clsTemp.Jahr) Then lTemp.Add(clsTemp.Jahr, clsTemp.Jahr)
                Next
                Return lTemp
            End Get
        End Property

        ''' <summary>
        ''' Plain Jahr keys from the Wiederfunde only, so 20151 and 20153 both collapse to 2015.
        ''' </summary>
        Public ReadOnly Property WiederfundJahre() As SortedList(Of Integer, Integer)
            Get
                Dim lTemp As New SortedList(Of Integer, Integer)
                For Each clsTemp As clsRingnummernDataBeobachtung In _WiederfundData
                    If Not lTemp.ContainsKey(clsTemp.Jahr) Then lTemp.Add(clsTemp.Jahr, clsTemp.Jahr)
                Next
                Return lTemp
            End Get
        End Property

        ''' <summary>
        ''' Overwrites any earlier Beringung rather than adding a second one; passing Nothing makes
        ''' HasBeringung False again. Always returns True.
        ''' </summary>
        Public Function AddBeringung(ByVal Data As clsRingnummernDataBeobachtung) As Boolean
            _BeringungData = Data
            Return True
        End Function

        ''' <summary>
        ''' Appends without checking for duplicates or Nothing; the Boolean result is always True.
        ''' </summary>
        Public Function AddWiederfund(ByVal Data As clsRingnummernDataBeobachtung) As Boolean
            _WiederfundData.Add(Data)
            Return True
        End Function

        Public Function ClearWiederfunde() As Boolean
            _WiederfundData.Clear()
            Return True
        End Function

        ''' <summary>
        ''' Removes every Wiederfund whose Integer Zeitraum equals the enum value passed in, and
        ''' returns True even when nothing matched or the list was empty.
        ''' </summary>
        Public Function RemoveWiederfundZeitraum(ByVal Zeitraum As eBatBaseZeitraum) As Boolean
            If Not HasWiederfunde Then
                Return True
            Else
                ' Walks from the end so that RemoveAt does not shift the indices still to be
                ' visited; a forward loop would skip the element after each removed one.
                For n As Integer = _WiederfundData.Count - 1 To 0 Step -1
                    If _WiederfundData(n).Zeitraum = Zeitraum Then _WiederfundData.RemoveAt(n)
                Next
                Return True
            End If
        End Function

    End Class

    ''' <summary>
    ''' One observation: the numeric codes and free-text Region are kept as set, and the read-only
    ''' properties translate them on each read without caching.
    ''' </summary>
    Public Class clsRingnummernDataBeobachtung

        Public Enum eZugweg
            WiSo = 1
            SoWi = 2
            Sonstige = 3
        End Enum

        Public Enum eEntfernungsgruppe
            Entfernung_1_10 = 1
            Entfernung_10_25 = 2
            Entfernung_25_50 = 3
            Entfernung_50_100 = 4
            Entfernung_100_250 = 5
            Entfernung_250_500 = 6
            Entfernung_500_x = 7
            ''' <summary>
            ''' Listed last but numbered 0; SetEntfernungsgruppe picks it for zero, negative or NaN
            ''' distances.
            ''' </summary>
            Entfernung_0 = 0
        End Enum

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Backing field for GUID_Beobachter; its initial empty string is set directly and so is
        ''' not passed through FormatGUID_Std.
        ''' </summary>
        Private _GUID_Beobachter As String = ""
        Public Property X As Double = 0
        Public Property Y As Double = 0
        Public Property Region As String = ""
        Public Property ID_Art As Integer = 0
        Public Property ID_Alter As Integer = 0
        Public Property ID_Geschlecht As Integer = 0
        Public Property Jahr As Integer = 0
        ''' <summary>
        ''' Combined with Jahr into JahresCode and compared with eBatBaseZeitraum values in
        ''' RemoveWiederfundZeitraum.
        ''' </summary>
        Public Property Zeitraum As Integer = 0
        Public Property Entfernungsgruppe As eEntfernungsgruppe = eEntfernungsgruppe.Entfernung_0
        Public Property Zugweg As eZugweg = eZugweg.Sonstige
        Public Property Zugrichtung As String = ""

        Public ReadOnly Property Zugweg_Text As String
            Get
                ' WiSo and SoWi get their own texts; everything else, including values outside the
                ' enum, gets the Sonstige text.
                Select Case Zugweg
                    Case eZugweg.SoWi
                        Return "Wanderung SommerQ ins WinterQ"
                    Case eZugweg.WiSo
                        Return "Wanderung WinterQ ins SommerQ"
                    Case Else
                        Return "Sonstige Wanderung"
                End Select
            End Get
        End Property

        Public ReadOnly Property Entfernungsgruppe_Text As String
            Get
                ' Entfernung_0 and any undefined value give an empty string rather than a range
                ' label.
                Select Case Entfernungsgruppe
                    Case eEntfernungsgruppe.Entfernung_500_x
                        Return "500 - X"
                    Case eEntfernungsgruppe.Entfernung_250_500
                        Return "250 - 500"
                    Case eEntfernungsgruppe.Entfernung_100_250
                        Return "100 - 250"
                    Case eEntfernungsgruppe.Entfernung_50_100
                        Return "50 - 100"
                    Case eEntfernungsgruppe.Entfernung_25_50
                        Return "25 - 50"
                    Case eEntfernungsgruppe.Entfernung_10_25
                        Return "10 - 25"
                    Case eEntfernungsgruppe.Entfernung_1_10
                        Return "1 - 10"
                    Case Else
                        Return ""
                End Select
            End Get
        End Property

        Public Property GUID_Beobachter As String
            Get
                Return _GUID_Beobachter
            End Get
            Set(value As String)
                ' Every assigned value goes through clsGlobalFunctions.FormatGUID_Std, so the
                ' getter returns that formatted form, not the raw input.
                _GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(value)
            End Set
        End Property

        Public ReadOnly Property JahresCode As Integer
            Get
                ' Packs year and Zeitraum into one sortable number: Jahr 2015 with Zeitraum 3
                ' gives 2015 * 10 + 3 = 20153.
                Return Jahr * 10 + Zeitraum
            End Get
        End Property

        Public ReadOnly Property Alterstufe As String
            Get
                ' Codes 1–5, 9 and 10 give "AD"; codes 6–8, 11 and 12 give "DJ"; the default 0 and
                ' any other code give "?".
                Select Case ID_Alter
                    Case 1, 2, 3, 4, 5, 9, 10
                        Return "AD"
                    Case 6, 7, 8, 11, 12
                        Return "DJ"
                    Case Else
                        Return "?"
                End Select
            End Get
        End Property

        Public ReadOnly Property Geschlecht As String
            Get
                ' Only codes 1 and 2 are named; the default 0 yields "?".
                Select Case ID_Geschlecht
                    Case 1
                        Return "M"
                    Case 2
                        Return "F"
                    Case Else
                        Return "?"
                End Select
            End Get
        End Property


        Public ReadOnly Property BundeslandFromRegion As eBundeslaender
            Get
                ' The "(Deutschland)" suffix is removed case-sensitively before trimming, so
                ' "Sachsen-Anhalt (Deutschland)" becomes "Sachsen-Anhalt".
                Dim sRegion As String = Region.Replace("(Deutschland)", "").Trim
                ' Matching is exact after lowering, with hyphen/space and umlaut/ue spellings
                ' listed as alternatives. "Sachsen" therefore cannot match "Sachsen-Anhalt", and
                ' an empty or unknown Region gives eBundeslaender.None.
                Select Case sRegion.ToLower
                    Case "Sachsen".Trim.ToLower
                        Return eBundeslaender.Sachsen
                    Case "Mecklenburg-Vorpommern".Trim.ToLower, "Mecklenburg Vorpommern".Trim.ToLower
                        Return eBundeslaender.Mecklenburg_Vorpommern
                    Case "Sachsen-Anhalt".Trim.ToLower, "Sachsen Anhalt".Trim.ToLower
                        Return eBundeslaender.Sachsen_Anhalt
                    Case "Berlin".Trim.ToLower
                        Return eBundeslaender.Berlin
                    Case "Thüringen".Trim.ToLower, "Thueringen".Trim.ToLower
                        Return eBundeslaender.Thüringen
                    Case "Brandenburg".Trim.ToLower
                        Return eBundeslaender.Brandenburg
                    Case "Baden-Wuerttemberg".Trim.ToLower, "Baden Wuerttemberg".Trim.ToLower, "Baden-Württemberg".Trim.ToLower, "Baden Württemberg".Trim.ToLower
                        Return eBundeslaender.Baden_Wuerttemberg
                    Case "Bayern".Trim.ToLower
                        Return eBundeslaender.Bayern
                    Case "Bremen".Trim.ToLower
                        Return eBundeslaender.Bremen
                    Case "Hamburg".Trim.ToLower
                        Return eBundeslaender.Hamburg
                    Case "Hessen".Trim.ToLower
                        Return eBundeslaender.Hessen
                    Case "Niedersachsen".Trim.ToLower
                        Return eBundeslaender.Niedersachsen
                    Case "Nordrhein Westfalen".Trim.ToLower, "Nordrhein-Westfalen".Trim.ToLower
                        Return eBundeslaender.Nordrhein_Westfalen
                    Case "Rheinland Pfalz".Trim.ToLower, "Rheinland-Pfalz".Trim.ToLower
                        Return eBundeslaender.Rheinland_Pfalz
                    Case "Saarland".Trim.ToLower
                        Return eBundeslaender.Saarland
                    Case "Schleswig Holstein".Trim.ToLower, "Schleswig-Holstein".Trim.ToLower
                        Return eBundeslaender.Schleswig_Holstein
                    Case "Deutschland".Trim.ToLower
                        Return eBundeslaender.Deutschland
                    Case Else
                        Return eBundeslaender.None
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Each bound belongs to the lower group because the tests use &gt;: 10 gives
        ''' Entfernung_1_10 while 10.5 gives Entfernung_10_25, and 500 gives Entfernung_250_500. Any
        ''' value not above 0, including negatives and NaN, falls to Entfernung_0.
        ''' </summary>
        Public Sub SetEntfernungsgruppe(ByVal dEntfernung As Double)

            If dEntfernung > 500 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_500_x
            ElseIf dEntfernung > 250 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_250_500
            ElseIf dEntfernung > 100 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_100_250
            ElseIf dEntfernung > 50 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_50_100
            ElseIf dEntfernung > 25 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_25_50
            ElseIf dEntfernung > 10 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_10_25
            ElseIf dEntfernung > 0 Then
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_1_10
            Else
                Entfernungsgruppe = eEntfernungsgruppe.Entfernung_0
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Plain data holder; GUID_Ort and Ortsbezeichnung start as Nothing, while the counts and WGS84
    ''' coordinates start at 0.
    ''' </summary>
    Public Class clsBatBaseOrtsData
        Public Sub New()
        End Sub
        Public Property GUID_Ort As String
        Public Property Ortsbezeichnung As String
        Public Property Beringungen As Integer = 0
        Public Property Wiederfunde As Integer = 0
        Public Property xWGS84 As Double = 0
        Public Property yWGS84 As Double = 0
    End Class

End Module
