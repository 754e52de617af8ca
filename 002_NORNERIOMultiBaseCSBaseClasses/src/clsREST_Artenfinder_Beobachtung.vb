''' <summary>
''' One sighting. Only the latest quality check is kept, flattened into the qs_* fields. Strings
''' start as "" and IDs as 0 until filled.
''' </summary>
Public Class clsREST_Artenfinder_Beobachtung

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Service identifier
    ''' </summary>
    Public Property guid As String = ""

    ''' <summary>
    ''' Record ID
    ''' </summary>
    Public Property id As Integer = 0               ' Record ID

    ''' <summary>
    ''' Art, zu der die Beobachtung gehörte
    ''' </summary>
    Public Property art As Integer = 0

    ''' <summary>
    ''' Zustandsangaben zur Art
    ''' </summary>
    Public Property status As String = ""

    ''' <summary>
    ''' Lebensphase (Funktionale Gruppe)
    ''' </summary>
    Public Property stadium As String = ""

    ''' <summary>
    ''' Verhalten / Aktivität
    ''' </summary>
    Public Property aktivitaet As String = ""

    ''' <summary>
    ''' ID der Lebensphase (Funktionale gruppe)
    ''' </summary>
    Public Property id_stadium As Integer = 0

    ''' <summary>
    ''' ID des Verhaltens / Aktivität
    ''' </summary>
    Public Property id_aktivitaet As Integer = 0

    Public Property bereich As String = ""

    Public Property phaenogramm As Boolean = False

    Public Property erfasser As String = ""

    ''' <summary>
    ''' Unlike the Integer expert UIDs, this UID is a String, so convert before comparing them.
    ''' </summary>
    Public Property erfasser_uid As String = ""

    ''' <summary>
    ''' The count is free text and need not be numeric, so parse it before calculating.
    ''' </summary>
    Public Property anzahl As String = ""

    ''' <summary>
    ''' Both default to 0.00, which is also a real position, so an unset pair reads as 0/0.
    ''' </summary>
    Public Property lat As Double = 0.00                        ' Breitengrad
    Public Property lon As Double = 0.00                        ' Längengrad

    Public Property is_rasterized As Boolean = False

    Public Property sensibel As Boolean = False

    ''' <summary>
    ''' Nothing means no date was supplied, as with qs_geprueft_am.
    ''' </summary>
    Public Property datum As DateTime? = Nothing

    Public Property titel_deutsch As String = ""                ' Artname deutsch
    Public Property titel_wissenschaftlich As String = ""       ' Artname wissenschaftlich

    ''' <summary>
    ''' Bemerkung
    ''' </summary>
    Public Property bemerkung As String = ""

    ''' <summary>
    ''' Bemerkung des Experten (bei QS)
    ''' </summary>
    Public Property bemerkung_experte As String = ""

    ''' <summary>
    ''' Name des Experten
    ''' </summary>
    Public Property experte As String = ""

    Public Property foto As String = ""
    Public Property foto_2 As String = ""

    Public Property foto_3 As String = ""

    Public Property biotopfoto As String = ""

    Public Property audio As String = ""

    ''' <summary>
    ''' (letzter) Datum bei dem eine QS stattgefunden hat
    ''' </summary>
    Public Property qs_geprueft_am As DateTime? = Nothing


    ''' <summary>
    ''' Status der Beobachtung (nach QS)
    ''' </summary>
    Public Property qs_status As String = ""

    ''' <summary>
    ''' Name des Experten, der die QS ausgeführt hat
    ''' </summary>
    Public Property qs_experte As String = ""


    ''' <summary>
    ''' Eindeutige ID des Experten, der die letzte QS ausgeführt hat
    ''' </summary>
    Public Property qs_experte_uid As Integer = 0

End Class
