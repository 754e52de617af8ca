''' <summary>
''' Eingabefeld (Text, Dropdown, Liste, Datum, Kennwort, Datei) der Standard-Steuerelemente: die Arbeit macht
''' DevEx.Eingabe (die vollständigste Fassung), unter diesem Namen rufen die Formulare es auf.
''' </summary>
Public Class Eingabe
    Inherits DevEx.Eingabe
End Class
