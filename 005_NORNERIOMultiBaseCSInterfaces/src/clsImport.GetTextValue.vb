' Turns raw import field names and stored values into readable text for display. GetTextValue
' resolves a stored value through the in-memory lookup tables under Application.NetObjects, or
' through ArtData for ID_Art. GetFieldTextValue supplies the caption for the same field names.
' Both match field names trimmed and case-insensitively, and both return their input unchanged for
' names they don't list, so any field can be passed through them. The two methods share no state
' and need no particular call order.
Partial Public Class clsImport

#Region "Functions"


       ''' <summary>
       ''' Returns the display text for one field value, picking the lookup category from the field
       ''' name. FieldName must not be Nothing, because it is trimmed and lowered before any match.
       ''' </summary>
       Private Function GetTextValue(FieldName As String, _
                                 FieldValue As String) As String
           Dim myTextValue As String

           ' Each label is lowered and the input is trimmed and lowered before comparing, so "
           ' id_art " matches the ID_Art case.
           Select Case FieldName.Trim.ToLower
               Case "ID_Nachweistyp".ToLower
                   ' For ID_ fields the lookup result is returned as is, with no fallback to the
                   ' raw value, unlike the GUID_ cases further down.
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Nachweistyp, FieldValue)
               Case "ID_Toleranz".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Toleranz, FieldValue)
               Case "ID_Einheit".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Einheit, FieldValue)
               Case "ID_Art".ToLower
                   ' ID_Art is resolved through ArtData rather than MemoryData. If IsNumber
                   ' rejects the trimmed value, an empty string is returned before CInt is
                   ' reached.
                   If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FieldValue.Trim) = False Then Return ""
                   Return Application.NetObjects.ArtData.ArtData(CInt(FieldValue.Trim)).DisplayText
               Case "ID_Qualitaet".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Qualitaet, FieldValue)
               Case "ID_Verhalten".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Verhalten, FieldValue)
               Case "ID_Reproduktion".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Reproduktion, FieldValue)
               Case "ID_Alter".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Alter, FieldValue)
               Case "ID_FundTyp".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.FundTyp, FieldValue)
               Case "ID_GenauigkeitDatum".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.GenauigkeitDatum, FieldValue)
               Case "ID_GenauigkeitAnzahl".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, FieldValue)
               Case "ID_Nachweissicherheit".ToLower
                   Return Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.NachweisSicherheit, FieldValue)
               ' All seven person-related GUID fields resolve through the same Beobachter lookup
               ' category.
               Case "GUID_Beobachter".ToLower, _
                    "GUID_Bestimmer".ToLower, _
                    "GUID_Paechter".ToLower, _
                    "GUID_Eigentuemer".ToLower, _
                    "GUID_Betreuer".ToLower, _
                    "GUID_Bearbeiter".ToLower, _
                    "GUID_GeprueftVon".ToLower
                   myTextValue = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Beobachter, FieldValue)
                   ' If the lookup yields blank text, the raw GUID is shown instead. For example,
                   ' GetTextValue("GUID_Atlas", "abc") with no matching entry returns "abc".
                   If myTextValue.Trim = "" Then myTextValue = FieldValue
                   Return myTextValue

               Case "GUID_Atlas".ToLower
                   myTextValue = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Atlas, FieldValue)
                   If myTextValue.Trim = "" Then myTextValue = FieldValue
                   Return myTextValue

               Case "GUID_Sammlung".ToLower
                   myTextValue = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Sammlung, FieldValue)
                   If myTextValue.Trim = "" Then myTextValue = FieldValue
                   Return myTextValue

               Case "GUID_Herkunft".ToLower
                   myTextValue = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Herkunft, FieldValue)
                   If myTextValue.Trim = "" Then myTextValue = FieldValue
                   Return myTextValue


               ' Field names not listed here get their value back unchanged, so passing an unknown
               ' field is harmless.
               Case Else
                   Return FieldValue
           End Select


       End Function

       ''' <summary>
       ''' Maps a field name to its column caption. It lists more names than GetTextValue, so a
       ''' field can get a caption here while its value still passes through unchanged.
       ''' </summary>
       Private Function GetFieldTextValue(FieldName As String) As String
           Select Case FieldName.Trim.ToLower
               Case "ID_Nachweistyp".ToLower : Return "Nachweistyp"
               Case "ID_Toleranz".ToLower : Return "Toleranz"
               Case "ID_Einheit".ToLower : Return "Einheit"
               Case "ID_Art".ToLower : Return "Art"
               Case "ID_Qualitaet".ToLower : Return "Qualitaet"
               Case "ID_Verhalten".ToLower : Return "Verhalten"
               Case "ID_Reproduktion".ToLower : Return "Reproduktion"
               ' ID_Verwendung and ID_Herausgabegenauigkeit get captions but have no value lookup
               ' in GetTextValue, so their raw values are displayed.
               Case "ID_Verwendung".ToLower : Return "Verwendung"
               Case "ID_Herausgabegenauigkeit".ToLower : Return "Herausgabegenauigkeit"
               Case "ID_Alter".ToLower : Return "Alter"
               Case "ID_FundTyp".ToLower : Return "FundTyp"
               Case "ID_GenauigkeitDatum".ToLower : Return "Genauigkeit (Datum)"
               Case "ID_GenauigkeitAnzahl".ToLower : Return "Genauigkeit (Anzahl)"
               Case "ID_Nachweissicherheit".ToLower : Return "Nachweissicherheit"
               Case "GUID_Beobachter".ToLower : Return "Beobachter"
               Case "GUID_Bestimmer".ToLower : Return "Bestimmer"
               Case "GUID_GeprueftVon".ToLower : Return "Geprüft von"
               Case "GUID_Atlas".ToLower : Return "Atlas"
               Case "GUID_Sammlung".ToLower : Return "Sammlung"
               Case "GUID_Herkunft".ToLower : Return "Herkunft"
               Case "GUID_Paechter".ToLower : Return "Pächter"
               Case "GUID_Eigentuemer".ToLower : Return "Eigentümer"
               Case "GUID_Bearbeiter".ToLower : Return "Bearbeiter"
               Case "GUID_Betreuer".ToLower : Return "Betreuer"
               Case "WKB".ToLower : Return "Geometrie"
               ' Flag_Beringung and Anzahl are labelled "(veraltet)". Anzahl_Min takes over the
               ' plain "Anzahl" caption, and Anzahl_Max is labelled as the maximum.
               Case "Flag_Beringung".ToLower : Return "Flag_Beringung (veraltet)"
               Case "Anzahl".ToLower : Return "Anzahl (veraltet)"
               Case "Anzahl_Min".ToLower : Return "Anzahl"
               Case "Anzahl_Max".ToLower : Return "Anzahl (Maximum)"
               ' Returns the name exactly as passed in, untrimmed and in its original case, not
               ' the lowered form used for matching.
               Case Else : Return FieldName
           End Select
       End Function
#End Region

   End Class
