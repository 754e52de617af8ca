''' <summary>
''' Eingabefeld (Text, Dropdown, Liste, Datum, Kennwort, Datei) der Standard-Steuerelemente: die Arbeit macht
''' DevEx.Eingabe (die vollständigste Fassung), unter diesem Namen rufen die Formulare es auf.
''' </summary>
Public Class Eingabe
    Inherits DevEx.Eingabe
End Class

''' <summary>Einzeiliges Textfeld unter dem Namen ohne DevEx (so erstellt es frmInput): dasselbe wie DevEx.EingabeText.</summary>
Public Class EingabeText
    Inherits DevEx.EingabeText
End Class

''' <summary>Auswahlfeld mit Liste unter dem Namen ohne DevEx: dasselbe wie DevEx.EingabeComboListBox.</summary>
Public Class EingabeComboListBox
    Inherits DevEx.EingabeComboListBox
End Class

''' <summary>Mehrzeiliges Textfeld unter dem Namen ohne DevEx: dasselbe wie DevEx.EingabeTextMemo.</summary>
Public Class EingabeTextMemo
    Inherits DevEx.EingabeTextMemo
End Class
