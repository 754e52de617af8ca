' Holds settings for XML exports in three plain classes with no logic beyond constructors and
' accessors: a year with two flags for observations and reviews, a holder that owns one
' clsHabidesXML, and a larger set of selections, texts, dates, flags and counts. Values go in only
' through property setters and come out through getters. No member reads another, so after
' construction the properties may be set in any order. The only change made to a value is trimming
' in the String setters of the last class; dates, flags, counts and lists are stored exactly as
' given.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Observations are exported by default and reviews are not. ExportYear starts at 0, and nothing
''' here checks its range.
''' </summary>
Public Class clsExport_XML_Samson_Properties

    ''' <summary>
    ''' ExportObservations and ExportReviews are independent, so both may be True or both False at
    ''' once, and nothing here requires at least one of them.
    ''' </summary>
    Public Property ExportObservations As Boolean = True
    Public Property ExportReviews As Boolean = False
    Public Property ExportYear As Integer = 0

End Class

''' <summary>
''' Each instance creates its own clsHabidesXML, so XMLData is not Nothing unless a caller replaces
''' it.
''' </summary>
Public Class clsExport_XML_Habides_Properties

    ''' <summary>
    ''' Creating the clsHabidesXML here gives every properties object its own instance. Two objects
    ''' share one instance only if a caller assigns the same instance to both.
    ''' </summary>
    Public Sub New()

        ' No base class is declared, so MyBase.New runs the Object constructor, which Visual Basic
        ' would also call implicitly.
        MyBase.New

        XMLData = New clsHabidesXML

    End Sub

    ''' <summary>
    ''' The setter is public, so assigning a different clsHabidesXML replaces the instance created
    ''' in the constructor rather than changing it.
    ''' </summary>
    Public Property XMLData As clsHabidesXML

End Class

''' <summary>
''' Settings for one derogation report. Every String property trims in its setter, so assigning
''' Nothing throws a NullReferenceException instead of storing Nothing.
''' </summary>
Public Class clsExport_XML_Habides_Plus_Properties

    ''' <summary>
    ''' Each assignment below touches only its own backing field, so their order does not matter.
    ''' Afterwards every String property holds "", every count is 0, every flag is False and both
    ''' dates are Nothing.
    ''' </summary>
    Public Sub New()

        MyBase.New

        ' The ID lists start empty rather than Nothing, so callers can add to them or loop over
        ' them without a null check. An empty list simply holds no selections.
        IDs_Art = New List(Of Integer)
        ' Every list is a separate instance, so adding an ID to IDs_Art leaves IDs_Regionen and
        ' the others unchanged.
        IDs_Regionen = New List(Of Integer)

        IDs_Grund = New List(Of Integer)
        IDs_WeitereTaetigkeit = New List(Of Integer)
        IDs_Methoden = New List(Of Integer)
        IDs_Befoerderungsmittel = New List(Of Integer)

        IDs_Begruendung = New List(Of Integer)

        IDs_Taetigkeit = New List(Of Integer)

        ' These assignments run through the trimming setters. The backing fields already start as
        ' "", so the result is the same.
        Referenznummer = ""
        ReferenznummerUser = ""
        Behoerde = ""

        ' UserID is text, not a number, so " 42 " is stored as "42" and is never parsed.
        UserID = ""

        Lagebeschreibung = ""
        RechtlicheBegruendung = ""

        ' Nothing here keeps GueltigVon before GueltigBis, and either may stay Nothing.
        GueltigVon = Nothing
        GueltigBis = Nothing

        AllBirdSpecies = False
        IsSensible = False

        AnforderungGeringeBegrenzteAnzahl = ""
        AnforderungAnwendungSelektiv = ""
        AnforderungUeberwachteBedingungen = ""

        TaetigkeitWeitereAngaben = ""

        MethodeWeiteres = ""


        ' The Real and Max groups mirror each other field for field. Nothing links a NoValues flag
        ' to its counts, so a count may be nonzero while its NoValues flag is True.
        AnzahlRealAndere = ""
        AnzahlRealNoValues = False
        AnzahlRealBegruendung = ""
        ' The counts accept any Integer, including negatives, because no range check is made here.
        AnzahlRealBrutstaetten = 0
        AnzahlRealEier = 0
        AnzahlRealIndividuen = 0
        AnzahlRealNester = 0
        AnzahlRealRastplaetze = 0

        AnzahlMaxAndere = ""
        AnzahlMaxNoValues = False
        AnzahlMaxBegruendung = ""
        ' No rule ties a Max count to its Real count, so AnzahlRealEier = 5 together with
        ' AnzahlMaxEier = 0 is accepted.
        AnzahlMaxBrutstaetten = 0
        AnzahlMaxEier = 0
        AnzahlMaxIndividuen = 0
        AnzahlMaxNester = 0
        AnzahlMaxRastplaetze = 0

        ' ChecksNichtSchaedlich and ChecksAlternativen hold text, while the other three checks are
        ' Boolean.
        ChecksBernerAbkommen = False
        ChecksVSRL = False
        ChecksKeineAlternative = False
        ChecksNichtSchaedlich = ""
        ChecksAlternativen = ""

        Bemerkungen = ""
        Kontrollen = ""

    End Sub

    ''' <summary>
    ''' A caller may replace a list with Nothing, and the empty list from the constructor is then
    ''' lost.
    ''' </summary>
    Public Property IDs_Art As List(Of Integer)
    ''' <summary>
    ''' Like IDs_Art, these lists are auto-properties without validation, so duplicates are kept.
    ''' Adding 7 twice to IDs_Regionen leaves two entries and a Count of 2.
    ''' </summary>
    Public Property IDs_Regionen As List(Of Integer)

    Public Property IDs_Grund As List(Of Integer)
    Public Property IDs_WeitereTaetigkeit As List(Of Integer)
    Public Property IDs_Methoden As List(Of Integer)
    Public Property IDs_Befoerderungsmittel As List(Of Integer)

    Public Property IDs_Begruendung As List(Of Integer)

    Public Property IDs_Taetigkeit As List(Of Integer)

    Public Property Referenznummer As String
        Get

            ' The getter never returns Nothing, because the field starts as "" and the setter
            ' either stores a trimmed String or throws before storing.
            Return _Referenznummer

        End Get
        Set(value As String)

            ' For example, "  AZ 12 " is stored as "AZ 12". Trim removes only leading and trailing
            ' white space, never inner spaces.
            _Referenznummer = value.Trim

        End Set
    End Property : Private _Referenznummer As String = ""

    ''' <summary>
    ''' ReferenznummerUser has its own backing field, so setting it never changes Referenznummer,
    ''' and the reverse holds too.
    ''' </summary>
    Public Property ReferenznummerUser As String
        Get

            Return _ReferenznummerUser

        End Get
        Set(value As String)

            ' String.Trim removes all leading and trailing white space, including tabs and line
            ' breaks, so a tab followed by "X" and a line break becomes "X".
            _ReferenznummerUser = value.Trim

        End Set
    End Property : Private _ReferenznummerUser As String = ""

    Public Property Behoerde As String
        Get

            Return _Behoerde

        End Get
        Set(value As String)

            ' A value of only spaces, such as "   ", trims to "", which is the same as the
            ' constructor's unset value.
            _Behoerde = value.Trim

        End Set
    End Property : Private _Behoerde As String = ""

    ''' <summary>
    ''' The date and Boolean setters store the value unchanged, unlike the trimmed text properties.
    ''' </summary>
    Public Property GueltigVon As Nullable(Of Date)
        Get

            ' The field stays Nothing until a date is assigned, so a caller should test HasValue
            ' before reading Value.
            Return _GueltigVon

        End Get
        Set(value As Nullable(Of Date))

            ' The Date keeps any time of day it carries, because nothing here cuts it down to the
            ' date part.
            _GueltigVon = value

        End Set
    End Property : Private _GueltigVon As Nullable(Of Date) = Nothing

    Public Property GueltigBis As Nullable(Of Date)
        Get

            Return _GueltigBis

        End Get
        Set(value As Nullable(Of Date))

            ' Unlike the String properties, assigning Nothing here succeeds and clears the date.
            _GueltigBis = value

        End Set
    End Property : Private _GueltigBis As Nullable(Of Date) = Nothing

    Public Property UserID As String
        Get

            Return _UserID

        End Get
        Set(value As String)

            _UserID = value.Trim

        End Set
    End Property : Private _UserID As String = ""

    ''' <summary>
    ''' AllBirdSpecies is stored as given, and setting it neither clears nor fills IDs_Art.
    ''' </summary>
    Public Property AllBirdSpecies As Boolean
        Get

            Return _AllBirdSpecies

        End Get
        Set(value As Boolean)

            _AllBirdSpecies = value

        End Set
    End Property : Private _AllBirdSpecies As Boolean = False

    Public Property IsSensible As Boolean
        Get

            Return _IsSensible

        End Get
        Set(value As Boolean)

            ' IsSensible is only stored, and no other property reads it or changes with it.
            _IsSensible = value

        End Set
    End Property : Private _IsSensible As Boolean = False

    Public Property Lagebeschreibung As String
        Get

            Return _Lagebeschreibung

        End Get
        Set(value As String)

            ' Inner line breaks survive trimming, so "Line one" & vbCrLf & "Line two" & vbCrLf
            ' keeps its first break and loses only the final one.
            _Lagebeschreibung = value.Trim

        End Set
    End Property : Private _Lagebeschreibung As String = ""

    Public Property RechtlicheBegruendung As String
        Get

            Return _RechtlicheBegruendung

        End Get
        Set(value As String)

            _RechtlicheBegruendung = value.Trim

        End Set
    End Property : Private _RechtlicheBegruendung As String = ""

    ''' <summary>
    ''' The three Anforderung texts are independent. Their unset value is "", and input made only of
    ''' white space also ends up as "".
    ''' </summary>
    Public Property AnforderungGeringeBegrenzteAnzahl As String
        Get

            Return _AnforderungGeringeBegrenzteAnzahl

        End Get
        Set(value As String)

            _AnforderungGeringeBegrenzteAnzahl = value.Trim

        End Set
    End Property : Private _AnforderungGeringeBegrenzteAnzahl As String = ""

    Public Property AnforderungAnwendungSelektiv As String
        Get

            Return _AnforderungAnwendungSelektiv

        End Get
        Set(value As String)

            _AnforderungAnwendungSelektiv = value.Trim

        End Set
    End Property : Private _AnforderungAnwendungSelektiv As String = ""

    Public Property AnforderungUeberwachteBedingungen As String
        Get

            Return _AnforderungUeberwachteBedingungen

        End Get
        Set(value As String)

            _AnforderungUeberwachteBedingungen = value.Trim

        End Set
    End Property : Private _AnforderungUeberwachteBedingungen As String = ""

    ''' <summary>
    ''' TaetigkeitWeitereAngaben is free text kept apart from IDs_Taetigkeit, so filling one does
    ''' not change the other.
    ''' </summary>
    Public Property TaetigkeitWeitereAngaben As String
        Get

            Return _TaetigkeitWeitereAngaben

        End Get
        Set(value As String)

            _TaetigkeitWeitereAngaben = value.Trim

        End Set
    End Property : Private _TaetigkeitWeitereAngaben As String = ""

    Public Property MethodeWeiteres As String
        Get

            Return _MethodeWeiteres

        End Get
        Set(value As String)

            _MethodeWeiteres = value.Trim

        End Set
    End Property : Private _MethodeWeiteres As String = ""

    ''' <summary>
    ''' AnzahlRealAndere is text rather than a count, so " about 20 " is stored as "about 20" and no
    ''' numeric check is made.
    ''' </summary>
    Public Property AnzahlRealAndere As String
        Get

            Return _AnzahlRealAndere

        End Get
        Set(value As String)

            _AnzahlRealAndere = value.Trim

        End Set
    End Property : Private _AnzahlRealAndere As String = ""

    ''' <summary>
    ''' AnzahlRealNoValues is stored on its own, so setting it True leaves the five Real counts and
    ''' AnzahlRealAndere as they were.
    ''' </summary>
    Public Property AnzahlRealNoValues As Boolean
        Get

            Return _AnzahlRealNoValues

        End Get
        Set(value As Boolean)

            _AnzahlRealNoValues = value

        End Set
    End Property : Private _AnzahlRealNoValues As Boolean = False

    Public Property AnzahlRealBegruendung As String
        Get

            Return _AnzahlRealBegruendung

        End Get
        Set(value As String)

            _AnzahlRealBegruendung = value.Trim

        End Set
    End Property : Private _AnzahlRealBegruendung As String = ""

    Public Property AnzahlRealBrutstaetten As Integer
        Get

            Return _AnzahlRealBrutstaetten

        End Get
        Set(value As Integer)

            ' Any Integer from Integer.MinValue to Integer.MaxValue is stored, so a count of 0
            ' cannot be told apart from a count that was never set.
            _AnzahlRealBrutstaetten = value

        End Set
    End Property : Private _AnzahlRealBrutstaetten As Integer = 0

    Public Property AnzahlRealEier As Integer
        Get

            Return _AnzahlRealEier

        End Get
        Set(value As Integer)

            _AnzahlRealEier = value

        End Set
    End Property : Private _AnzahlRealEier As Integer = 0

    Public Property AnzahlRealIndividuen As Integer
        Get

            Return _AnzahlRealIndividuen

        End Get
        Set(value As Integer)

            _AnzahlRealIndividuen = value

        End Set
    End Property : Private _AnzahlRealIndividuen As Integer = 0

    Public Property AnzahlRealNester As Integer
        Get

            Return _AnzahlRealNester

        End Get
        Set(value As Integer)

            _AnzahlRealNester = value

        End Set
    End Property : Private _AnzahlRealNester As Integer = 0

    Public Property AnzahlRealRastplaetze As Integer
        Get

            Return _AnzahlRealRastplaetze

        End Get
        Set(value As Integer)

            _AnzahlRealRastplaetze = value

        End Set
    End Property : Private _AnzahlRealRastplaetze As Integer = 0

    ''' <summary>
    ''' The Max group starts here and repeats the Real group: one text, one flag, one reason text
    ''' and five Integer counts, each with its own field.
    ''' </summary>
    Public Property AnzahlMaxAndere As String
        Get

            Return _AnzahlMaxAndere

        End Get
        Set(value As String)

            _AnzahlMaxAndere = value.Trim

        End Set
    End Property : Private _AnzahlMaxAndere As String = ""

    Public Property AnzahlMaxNoValues As Boolean
        Get

            Return _AnzahlMaxNoValues

        End Get
        Set(value As Boolean)

            ' AnzahlMaxNoValues is independent of AnzahlRealNoValues, so one may be True while the
            ' other is False.
            _AnzahlMaxNoValues = value

        End Set
    End Property : Private _AnzahlMaxNoValues As Boolean = False

    Public Property AnzahlMaxBegruendung As String
        Get

            Return _AnzahlMaxBegruendung

        End Get
        Set(value As String)

            _AnzahlMaxBegruendung = value.Trim

        End Set
    End Property : Private _AnzahlMaxBegruendung As String = ""

    Public Property AnzahlMaxBrutstaetten As Integer
        Get

            Return _AnzahlMaxBrutstaetten

        End Get
        Set(value As Integer)

            _AnzahlMaxBrutstaetten = value

        End Set
    End Property : Private _AnzahlMaxBrutstaetten As Integer = 0

    Public Property AnzahlMaxEier As Integer
        Get

            Return _AnzahlMaxEier

        End Get
        Set(value As Integer)

            _AnzahlMaxEier = value

        End Set
    End Property : Private _AnzahlMaxEier As Integer = 0

    Public Property AnzahlMaxIndividuen As Integer
        Get

            Return _AnzahlMaxIndividuen

        End Get
        Set(value As Integer)

            _AnzahlMaxIndividuen = value

        End Set
    End Property : Private _AnzahlMaxIndividuen As Integer = 0

    Public Property AnzahlMaxNester As Integer
        Get

            Return _AnzahlMaxNester

        End Get
        Set(value As Integer)

            _AnzahlMaxNester = value

        End Set
    End Property : Private _AnzahlMaxNester As Integer = 0

    Public Property AnzahlMaxRastplaetze As Integer
        Get

            Return _AnzahlMaxRastplaetze

        End Get
        Set(value As Integer)

            _AnzahlMaxRastplaetze = value

        End Set
    End Property : Private _AnzahlMaxRastplaetze As Integer = 0

    ''' <summary>
    ''' The three Boolean checks are stored as given, and none of them is tied to the text checks
    ''' below.
    ''' </summary>
    Public Property ChecksBernerAbkommen As Boolean
        Get

            Return _ChecksBernerAbkommen

        End Get
        Set(value As Boolean)

            _ChecksBernerAbkommen = value

        End Set
    End Property : Private _ChecksBernerAbkommen As Boolean = False

    Public Property ChecksVSRL As Boolean
        Get

            Return _ChecksVSRL

        End Get
        Set(value As Boolean)

            _ChecksVSRL = value

        End Set
    End Property : Private _ChecksVSRL As Boolean = False

    Public Property ChecksKeineAlternative As Boolean
        Get

            Return _ChecksKeineAlternative

        End Get
        Set(value As Boolean)

            _ChecksKeineAlternative = value

        End Set
    End Property : Private _ChecksKeineAlternative As Boolean = False

    ''' <summary>
    ''' ChecksNichtSchaedlich holds an answer as a trimmed String, and "" means no answer was given.
    ''' </summary>
    Public Property ChecksNichtSchaedlich As String
        Get

            Return _ChecksNichtSchaedlich

        End Get
        Set(value As String)

            _ChecksNichtSchaedlich = value.Trim

        End Set
    End Property : Private _ChecksNichtSchaedlich As String = ""

    ''' <summary>
    ''' ChecksAlternativen is separate from ChecksKeineAlternative, so setting
    ''' ChecksKeineAlternative True does not clear this text.
    ''' </summary>
    Public Property ChecksAlternativen As String
        Get

            Return _ChecksAlternativen

        End Get
        Set(value As String)

            _ChecksAlternativen = value.Trim

        End Set
    End Property : Private _ChecksAlternativen As String = ""

    ''' <summary>
    ''' Bemerkungen, like Kontrollen below, keeps its inner line breaks and loses only the white
    ''' space at its ends.
    ''' </summary>
    Public Property Bemerkungen As String
        Get

            Return _Bemerkungen

        End Get
        Set(value As String)

            _Bemerkungen = value.Trim

        End Set
    End Property : Private _Bemerkungen As String = ""

    Public Property Kontrollen As String
        Get

            Return _Kontrollen

        End Get
        Set(value As String)

            ' Assigning Nothing throws at Trim before the field is assigned, so the previous text
            ' stays in place.
            _Kontrollen = value.Trim

        End Set
    End Property : Private _Kontrollen As String = ""

End Class
