''' <summary>
''' Carries the settings for a cloud import: login text, an optional start and end, one Changed flag
''' per data area, and an item limit. The constructor sets every property, so the strings start
''' empty rather than Nothing.
''' </summary>
Public Class clsImport_Cloud_Properties

    Public Sub New()

        MyBase.New()

        Username = ""
        Password = ""

        ' Assigning Nothing leaves the Nullable(Of Date) without a value instead of giving it the
        ' minimum Date.
        StartDatum = Nothing
        EndDatum = Nothing

        ChangedRegionen = False
        ChangedAufnahmen = False
        ChangedAtlas = False
        ChangedBeobachter = False
        ChangedBeobachtungen = False
        ChangedHerkunft = False
        ChangedLiteratur = False
        ChangedOrte = False
        ChangedSammlung = False

        MaxItems = 0

    End Sub

    Public Property Username As String
    Public Property Password As String

    Public Property StartDatum As Nullable(Of Date)
    Public Property EndDatum As Nullable(Of Date)

    Public Property ChangedRegionen As Boolean
    Public Property ChangedAufnahmen As Boolean
    Public Property ChangedAtlas As Boolean
    Public Property ChangedBeobachter As Boolean
    Public Property ChangedBeobachtungen As Boolean
    Public Property ChangedHerkunft As Boolean
    Public Property ChangedLiteratur As Boolean
    Public Property ChangedOrte As Boolean
    Public Property ChangedSammlung As Boolean

    Public Property MaxItems As Integer

End Class
