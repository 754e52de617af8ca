''' <summary>
''' Collects the observations of one ring number: a single ringing record and a list of recovery
''' records, each a clsRingnummernDataBeobachtung. Callers set the ringing with AddBeringung, append
''' recoveries with AddWiederfund, and then read year sets back as SortedLists whose key and value
''' are the same number, so repeated years collapse into one entry and keys come out in ascending
''' order. The "MitZeitraum" lists key on JahresCode, which combines year and period, while the
''' plain lists key on Jahr alone. The second class holds one observation's position, species, age,
''' sex, year and period. It turns coded values into short texts and a federal state, and turns a
''' distance into a distance class.
''' </summary>
Public Class clsRingnummernData

#Region "Felder"
  ''' <summary>
  ''' Stays Nothing until AddBeringung runs; HasBeringung and AlleJahreMitZeitraum both branch on
  ''' it.
  ''' </summary>
  Private _BeringungData As clsRingnummernDataBeobachtung = Nothing
  ''' <summary>
  ''' Created with the instance and never replaced; it is only added to, cleared or trimmed in
  ''' place.
  ''' </summary>
  Private _WiederfundData As New List(Of clsRingnummernDataBeobachtung)

#End Region


#Region "Eigenschaften"

  ''' <summary>
  ''' Hands out the internal list itself, so a caller that adds or removes items here changes this
  ''' object without going through AddWiederfund.
  ''' </summary>
  Public ReadOnly Property WiederfundData() As List(Of clsRingnummernDataBeobachtung)
    Get
      Return _WiederfundData
    End Get
  End Property
  Public ReadOnly Property BeringungData() As clsRingnummernDataBeobachtung
    Get
      Return _BeringungData
    End Get
  End Property

  Public ReadOnly Property HasBeringung() As Boolean
    Get
      If Not _BeringungData Is Nothing Then Return True
      Return False
    End Get
  End Property
  Public ReadOnly Property HasWiederfunde() As Boolean
    Get
      If _WiederfundData.Count > 0 Then Return True
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gibt alle Jahre zurück, in denen die Ringnummer inkl. Zeitraum beobachtet wurde.
  ''' </summary>
  Public ReadOnly Property AlleJahreMitZeitraum() As SortedList(Of Integer, Integer)
    Get

      Dim mSortedJahre = New SortedList(Of Integer, Integer)
      Dim Data As clsRingnummernDataBeobachtung


      ' Unlike AlleJahre, this returns Nothing rather than an empty list when no ringing is set,
      ' even if recoveries exist, so callers must check for Nothing.
      If _BeringungData Is Nothing Then
        Return Nothing
      Else
        If Not mSortedJahre.ContainsKey(_BeringungData.JahresCode) Then

          mSortedJahre.Add(_BeringungData.JahresCode, _BeringungData.JahresCode)

        End If

        For Each Data In _WiederfundData

          ' Recoveries in 2019 with periods 1 and 2 give keys 20191 and 20192 here, whereas
          ' AlleJahre would give only 2019.
          If Not mSortedJahre.ContainsKey(Data.JahresCode) Then
            mSortedJahre.Add(Data.JahresCode, Data.JahresCode)
          End If

        Next

        Return mSortedJahre

      End If

    End Get
  End Property

  ''' <summary>
  ''' Gibt alle Jahre zurück, in denen die Ringnummer inkl. Zeitraum wiedergefunden wurde.
  ''' </summary>
  Public ReadOnly Property WiederfundJahreMitZeitraum() As SortedList(Of Integer, Integer)
    Get

      Dim mSortedJahre As New SortedList(Of Integer, Integer)
      Dim Data As clsRingnummernDataBeobachtung


      ' Does not look at the ringing record; with no recoveries the result is an empty list, never
      ' Nothing.
      For Each Data In _WiederfundData
        If Not mSortedJahre.ContainsKey(Data.JahresCode) Then
          mSortedJahre.Add(Data.JahresCode, Data.JahresCode)
        End If
      Next

      Return mSortedJahre


    End Get
  End Property

  ''' <summary>
  ''' Gibt alle Jahre zurück, in denen die Ringnummer beobachtet wurde.
  ''' </summary>
  Public ReadOnly Property AlleJahre() As SortedList(Of Integer, Integer)
    Get

      Dim mSortedJahre As New SortedList(Of Integer, Integer)
      Dim Data As clsRingnummernDataBeobachtung

      ' The ringing year is added only when a ringing is set; with neither ringing nor recoveries
      ' the result is an empty list.
      If Not _BeringungData Is Nothing AndAlso Not mSortedJahre.ContainsKey(_BeringungData.Jahr) Then
        mSortedJahre.Add(_BeringungData.Jahr, _BeringungData.Jahr)
      End If

      For Each Data In _WiederfundData
        If Not mSortedJahre.ContainsKey(Data.Jahr) Then
          mSortedJahre.Add(Data.Jahr, Data.Jahr)
        End If
      Next

      Return mSortedJahre


    End Get
  End Property
  ''' <summary>
  ''' Gibt alle Jahre zurück, in denen die Ringnummer wiedergefunden wurde.
  ''' </summary>
  Public ReadOnly Property WiederfundJahre() As SortedList(Of Integer, Integer)
    Get

      Dim mSortedJahre As New SortedList(Of Integer, Integer)
      Dim Data As clsRingnummernDataBeobachtung


      For Each Data In _WiederfundData
        If Not mSortedJahre.ContainsKey(Data.Jahr) Then
          mSortedJahre.Add(Data.Jahr, Data.Jahr)
        End If
      Next

      Return mSortedJahre

    End Get
  End Property

#End Region

#Region "Methoden"

  Sub New()

  End Sub


  Public Function AddBeringung(ByVal Data As clsRingnummernDataBeobachtung) As Boolean

    ' Replaces any earlier ringing; passing Nothing makes HasBeringung False again. The result is
    ' always True.
    _BeringungData = Data

    Return True


  End Function
  ''' <summary>
  ''' Appends without any duplicate check, so the same object can be added twice; the year lists
  ''' still collapse repeated years.
  ''' </summary>
  Public Function AddWiederfund(ByVal Data As clsRingnummernDataBeobachtung) As Boolean

    ' Objekt zur Sammlung hinzufügen

    _WiederfundData.Add(Data)

    Return True

  End Function

  Public Function ClearWiederfunde() As Boolean

    _WiederfundData.Clear()

    Return True

  End Function

  ''' <summary>
  ''' Removes every recovery whose Zeitraum equals the integer value of the given enum member;
  ''' always returns True, including when there is nothing to remove.
  ''' </summary>
  Public Function RemoveWiederfundZeitraum(ByVal Zeitraum As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseZeitraum) As Boolean
    If Not HasWiederfunde Then
      Return True
    Else

      ' Löschen jedes Objektes die dem angegebene Zeitraum entspricht
      For i As Integer = _WiederfundData.Count - 1 To 0 Step -1
        ' The loop runs from the last index down, so RemoveAt only shifts items that have already
        ' been visited and no item is skipped.
        If Me._WiederfundData(i).Zeitraum = CInt(Zeitraum) Then _WiederfundData.RemoveAt(i)
      Next


      Return True

    End If
  End Function

#End Region


End Class

Public Class clsRingnummernDataBeobachtung


#Region "Felder"

  ''' <summary>
  ''' Filled through the GUID_Beobachter setter, which stores the formatted value; the initial value
  ''' does not pass through that formatting.
  ''' </summary>
  Private _GUID_Beobachter As String = ""
  Public Property X As Double = 0
  Public Property Y As Double = 0
  Public Property Region As String = ""
  Public Property ID_Art As Integer = 0
  Public Property ID_Alter As Integer = 0
  Public Property ID_Geschlecht As Integer = 0

  ''' <summary>
  ''' Jahr and Zeitraum together feed JahresCode.
  ''' </summary>
  Public Property Jahr As Integer = 0
  Public Property Zeitraum As Integer = 0

  ''' <summary>
  ''' Starts at Entfernung_0, which the enum reserves for ringing-to-recovery links, until
  ''' SetEntfernungsgruppe assigns a class.
  ''' </summary>
  Public Property Entfernungsgruppe As eEntfernungsgruppe = eEntfernungsgruppe.Entfernung_0
  Public Property Zugweg As eZugweg = eZugweg.Sonstige
  Public Property Zugrichtung As String = ""
  Public Property Ansprechberinger As String = ""


#End Region

#Region "Eigenschaften"


  Public ReadOnly Property Zugweg_Text As String
    Get
      ' WiSo and SoWi get their own texts; Sonstige and any undefined value fall to the generic
      ' text.
      Select Case Zugweg
        Case eZugweg.SoWi : Return "Wanderung SommerQ ins WinterQ"
        Case eZugweg.WiSo : Return "Wanderung WinterQ ins SommerQ"
        Case Else
          Return "Sonstige Wanderung"
      End Select

    End Get
  End Property

  Public ReadOnly Property Entfernungsgruppe_Text As String
    Get
      ' Entfernung_0 and any undefined value fall to Case Else and yield an empty text.
      Select Case Entfernungsgruppe
        Case eEntfernungsgruppe.Entfernung_500_x : Return "500 - X"
        Case eEntfernungsgruppe.Entfernung_250_500 : Return "250 - 500"
        Case eEntfernungsgruppe.Entfernung_100_250 : Return "100 - 250"
        Case eEntfernungsgruppe.Entfernung_50_100 : Return "50 - 100"
        Case eEntfernungsgruppe.Entfernung_25_50 : Return "25 - 50"
        Case eEntfernungsgruppe.Entfernung_10_25 : Return "10 - 25"
        Case eEntfernungsgruppe.Entfernung_1_10 : Return "1 - 10"
        Case Else
          Return ""
      End Select

    End Get
  End Property


#End Region

#Region "Methoden"

  Public Property GUID_Beobachter() As String
    Get
      Return _GUID_Beobachter
    End Get
    Set(ByVal value As String)

      ' The raw value is never stored; only the result of FormatGUID_Std is kept.
      _GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)

    End Set
  End Property

  Public ReadOnly Property JahresCode() As Integer
    Get
      ' The period takes the last decimal digit, for example Jahr 2021 and Zeitraum 3 give 20213,
      ' so for a Zeitraum from 0 to 9 codes sort by year first and then by period.
      Return Jahr * 10 + Zeitraum
    End Get
  End Property

  Public ReadOnly Property Alterstufe() As String
    Get
      ' Gibt die Alterstufe (Jungtier, Adulttier) anhand der ID_Alter-Zahl zurück
      Select Case ID_Alter
        ' For example, ID_Alter 7 gives "DJ", while 0, the default, or 13 gives "?".
        Case 1 To 5, 9, 10
          Return "AD"
        Case 6 To 8, 11, 12
          Return "DJ"
        Case Else
          Return "?"
      End Select

    End Get
  End Property

  Public ReadOnly Property Geschlecht() As String
    Get
      ' The default ID_Geschlecht of 0 yields "?".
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

  Public ReadOnly Property BundeslandFromRegion() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
    Get
      ' Removes the "(Deutschland)" suffix, trims and lowercases, so "Sachsen (Deutschland)"
      ' compares as "sachsen". Matching is by full equality, so "Sachsen-Anhalt" is not caught by
      ' the Sachsen test.
      Dim VglTxt As String = Me.Region.Replace("(Deutschland)", "").Trim.ToLower
      If VglTxt = "Sachsen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Sachsen
      If VglTxt = "Mecklenburg-Vorpommern".Trim.ToLower OrElse VglTxt = "Mecklenburg Vorpommern".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern

      If VglTxt = "Sachsen-Anhalt".Trim.ToLower OrElse VglTxt = "Sachsen Anhalt".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
      If VglTxt = "Berlin".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Berlin
      If VglTxt = "Thüringen".Trim.ToLower OrElse VglTxt = "Thueringen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Thüringen
      If VglTxt = "Brandenburg".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Brandenburg


      ' Accepts hyphen or space and either "ü" or "ue"; other states accept only the spellings
      ' listed for them.
      If VglTxt = "Baden-Wuerttemberg".Trim.ToLower OrElse VglTxt = "Baden Wuerttemberg".Trim.ToLower OrElse VglTxt = "Baden-Württemberg".Trim.ToLower OrElse VglTxt = "Baden Württemberg".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg
      If VglTxt = "Bayern".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Bayern
      If VglTxt = "Bremen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Bremen
      If VglTxt = "Hamburg".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Hamburg
      If VglTxt = "Hessen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Hessen
      If VglTxt = "Niedersachsen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
      If VglTxt = "Nordrhein Westfalen".Trim.ToLower OrElse VglTxt = "Nordrhein-Westfalen".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
      If VglTxt = "Rheinland Pfalz".Trim.ToLower OrElse VglTxt = "Rheinland-Pfalz".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz
      If VglTxt = "Saarland".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Saarland
      If VglTxt = "Schleswig Holstein".Trim.ToLower OrElse VglTxt = "Schleswig-Holstein".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein

      If VglTxt = "Deutschland".Trim.ToLower Then Return Standard.BaseClasses.Enums.eBundeslaender.Deutschland

      ' Any text that matches none of the spellings above yields None.
      Return Standard.BaseClasses.Enums.eBundeslaender.None

    End Get
  End Property

  ''' <summary>
  ''' Each bound is exclusive from below: 500 falls into Entfernung_250_500, 500.1 into
  ''' Entfernung_500_x, 10 into Entfernung_1_10, and 0 or a negative distance into Entfernung_0.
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


#End Region

#Region "Enums"

  ''' <summary>
  ''' The values rise with distance from 1 to 7; Entfernung_0 is declared last but has the value 0.
  ''' </summary>
  Enum eEntfernungsgruppe As Integer
    Entfernung_1_10 = 1
    Entfernung_10_25 = 2
    Entfernung_25_50 = 3
    Entfernung_50_100 = 4
    Entfernung_100_250 = 5
    Entfernung_250_500 = 6
    Entfernung_500_x = 7

    ' Eigenschaften nur für Verbindungen Beringung zu Wiederfund
    Entfernung_0 = 0
  End Enum

  ''' <summary>
  ''' Zugweg_Text maps WiSo and SoWi to their texts; Sonstige is the default for new observations.
  ''' </summary>
  Enum eZugweg As Integer
    WiSo = 1
    SoWi = 2
    Sonstige = 3
  End Enum

#End Region

End Class
