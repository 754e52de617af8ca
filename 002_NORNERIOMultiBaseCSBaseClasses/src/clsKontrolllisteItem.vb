''' <summary>
''' Carries one entry of a control list as plain strings: the ring identity (centre, series, number
''' and a display text), the bird's measurements and status values, date, place and distance data,
''' find details, and the GUIDs of the linked data record and observer. It holds no logic. Every
''' property starts as an empty string, so a field that was never filled reads as "" rather than
''' Nothing, and callers can trim or concatenate it directly.
''' </summary>
Public Class clsKontrolllisteItem



    Public Property RingnummerText As String = ""
    Public Property Art_Kuerzel As String = ""
    Public Property Geschlecht As String = ""
    Public Property Alter As String = ""
    Public Property Gewicht As String = ""
    Public Property Fluegellaenge As String = ""
    Public Property Teilfederlaenge As String = ""
    Public Property BStatus_1 As String = ""

    Public Property BStatus_2 As String = ""
    Public Property BStatus_3 As String = ""
    Public Property BStatus_4 As String = ""
    Public Property Datum As String = ""
    Public Property UH As String = ""
    Public Property Art_Deutsch As String = ""
    Public Property Aktenzeichen As String = ""
    Public Property KorrekturInformationen As String = ""
    Public Property Sonderkennzeichen As String = ""
    Public Property Kreisschluessel As String = ""
    Public Property Ort As String = ""
    Public Property Entfernung As String = ""
    Public Property Richtung As String = ""
    Public Property Herkunft As String = ""
    Public Property Bemerkungen As String = ""


    Public Property Zentrale As String = ""
    Public Property Ringserie As String = ""
    Public Property Ringnummer As String = ""
    Public Property GUID_Daten As String = ""
    Public Property GUID_Beobachter As String = ""


    Public Property Koordinaten As String = ""

    Public Property Fundzustand As String = ""
    Public Property Fundursache As String = ""

End Class
